' Writes a script fragment of aI calls, each adding one menu entry with a text and a url for the
' remote area. Before writing, if the session holds a positive numeric company number, it reads
' that company's Definible1 label from TEmpresas into Session("Kilometraje"), and that value
' becomes the text of the last entry. FrameworkInitialize builds the control tree, which installs
' __Render__control1 as the render delegate, so all page output comes from that one method. Each
' written segment is wrapped in Page Inspector tracing calls, which do nothing when the tracing
' helper type cannot be loaded.
Imports System.Data.SqlClient

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Partial Public Class remoto_comunesremoto_menu_arriba_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared, so only the first instance constructed builds the dependency list that later
    ''' instances reuse.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object
    ''' <summary>
    ''' Resolved once when the type initializes; it stays Nothing when the tracing assembly is
    ''' absent, which turns the tracing wrappers into no-ops.
    ''' </summary>
    Private Shared __PageInspector_BeginRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("BeginRenderTracing")
    Private Shared __PageInspector_EndRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("EndRenderTracing")

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/remoto/comunesremoto/menu_arriba.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencias(0) As String
            dependencias(0) = "~/remoto/comunesremoto/menu_arriba.aspx"
            __fileDependencies = GetWrappedFileDependencies(dependencias)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds and is set again on every instance.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' False stops ASP.NET from wiring Page_Load-style handlers by their names.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As remoto_comunesremoto_menu_arriba_aspx)
        InitializeCulture()
        ' The delegate replaces normal child rendering, so the page writes only what
        ' __Render__control1 emits.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        Dim comando As SqlCommand
        Dim conexion As SqlConnection
        Dim lector As SqlDataReader
        Dim consulta As String
        Dim cadenaConexion As String

        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/remoto/comunesremoto/menu_arriba.aspx", 0, 931, False})
        ' AndAlso skips the numeric comparison for non-numeric values. For example, "abc" or "0"
        ' skips the lookup, and Session("Kilometraje") keeps any earlier value, or writes as empty
        ' when it was never set.
        If IsNumeric(Session("Empresa_Remoto")) AndAlso Session("Empresa_Remoto") > 0 Then
            conexion = Nothing
            comando = New SqlCommand()
            lector = Nothing
            cadenaConexion = Application("Conexion")
            consulta = ""
            conexion = New SqlConnection(cadenaConexion)
            Try
            conexion.Open()
            comando.Connection = conexion
            ' isnull runs in SQL, so a null column comes back as 'Kilometraje', while the company
            ' number goes in as a parameter.
            consulta = "Select Definible1 = isnull(Definible1, 'Kilometraje') from TEmpresas Where NumEmpresa = @NumEmpresa"
            comando.CommandText = consulta
            comando.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
            lector = comando.ExecuteReader()
            ' Only the first row is used. When no row matches, the session value is left
            ' unchanged.
            If lector.Read() Then
                Session("Kilometraje") = lector("Definible1")
            End If
            Finally
                ' This runs even when Open or the query throws. The reader is closed before the
                ' connection, and the exception still propagates.
                If lector IsNot Nothing Then lector.Close()
                conexion.Close()
            End Try
        End If
        Me.__PageInspector_EndRenderTracing(New Object() {__w})

        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/remoto/comunesremoto/menu_arriba.aspx", 931, 1408, True})
        ' The literal ends just after text=, so the next two writes must follow in this order to
        ' finish the entry's text and then close the call.
        __w.Write(vbCrLf & "aI(""text=Consulta de Empresa;url=/privivan/remoto/empresasremoto/consulta_empresa_remoto.aspx;"");" & vbCrLf & "aI(""text=Reportes;url=/privivan/remoto/reportesremoto/reportes_remoto.aspx;"");" & vbCrLf & "aI(""text=Presupuesto de Vehiculos;url=/privivan/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx;"");" & vbCrLf & "aI(""text=")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})

        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/remoto/comunesremoto/menu_arriba.aspx", 2339, 27, False})
        ' Written as-is inside the script string literal, with no encoding.
        __w.Write(Session("Kilometraje"))
        Me.__PageInspector_EndRenderTracing(New Object() {__w})

        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/remoto/comunesremoto/menu_arriba.aspx", 2366, 2337, True})
        __w.Write(";url=/privivan/remoto/kilometrajeremoto/kilometraje_remoto.aspx;"");" & vbCrLf)
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
    End Sub

    Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
        ' The first False returns Nothing instead of throwing when the type is missing, and the
        ' second keeps the name match case-sensitive.
        Dim tipoAyudante As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
        If tipoAyudante IsNot Nothing Then
            Return tipoAyudante.GetMethod(helperName)
        Else
            Return Nothing
        End If
    End Function

    Private Sub __PageInspector_BeginRenderTracing(ByVal parameters As Object())
        If __PageInspector_BeginRenderTracingMethod IsNot Nothing Then
            ' The target is Nothing because the tracing helpers are invoked as static methods.
            __PageInspector_BeginRenderTracingMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    Private Sub __PageInspector_EndRenderTracing(ByVal parameters As Object())
        If __PageInspector_EndRenderTracingMethod IsNot Nothing Then
            __PageInspector_EndRenderTracingMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for later reads of the form, query string and cookies.
        Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 909526700
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
