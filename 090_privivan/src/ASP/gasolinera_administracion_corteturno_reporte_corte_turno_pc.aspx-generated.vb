Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls


Namespace Global.ASP
''' <summary>
'''reporte_corte_turno_pc_aspx class.
''' </summary>
''' <remarks>
'''Class generated from aspx source
''' </remarks>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx
    Inherits privivan.reporte_corte_turno_pc
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared by all instances. It is set once by the first constructor, so later instances skip
    ''' rebuilding the dependency list.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' It is never given a value other than Nothing. FrameworkInitialize passes it to
    ''' SetStringResourcePointer.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Holds the wrapped form of the markup and code-behind paths, built once in the constructor.
    ''' FrameworkInitialize then attaches it to every instance.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Resolved once, when the class is first used. It is Nothing when the Page Inspector tracing
    ''' type cannot be found, and then every trace call does nothing.
    ''' </summary>
    Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

    ''' <summary>
    ''' Each request builds a new instance of this page. The constructor sets the page's virtual
    ''' path first. Only the first instance in the application domain fills the shared dependency
    ''' list.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/gasolinera/administracion/corteturno/reporte_corte_turno_pc.aspx"
        If (gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx.__initialized = False) Then
            gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx.__stringResource = Nothing
            ' An upper bound of 1 gives two slots: the markup file and its code-behind.
            Dim dependencies(1) As String
            dependencies(0) = "~/gasolinera/administracion/corteturno/reporte_corte_turno_pc.aspx"
            dependencies(1) = "~/gasolinera/administracion/corteturno/reporte_corte_turno_pc.aspx.vb"
            gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx.__initialized = True
        End If
        ' ScriptTimeout is measured in seconds. This large value lifts the execution limit for the
        ' request, which leaves room for the report export run by the base class's Page_Load.
        Me.Server.ScriptTimeout = 30000000
    End Sub

#Region "Helper Functions"

    ''' <summary>
    ''' False stops the runtime from wiring page events by method name. The base class connects
    ''' Page_Init and Page_Load through Handles clauses instead.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds one literal holding all static markup before the form: the doctype, the head with its
    ''' title, and the opening body tag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control2() As System.Web.UI.LiteralControl

        Dim __ctrl As System.Web.UI.LiteralControl

        __ctrl = New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<html>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <head>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    <title>Reporte Corte Turno</title>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    <meta name=""GENERATOR"" content=""Microsoft Visual Studio.NET 7.0"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    <meta name=""CODE_LANGUAGE"" content=""Visual Basic 7.0"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    <meta name=vs_defaultClientScript content=""JavaScript"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    <meta name=vs_targetSchema content=""http://schemas.microsoft.com/intellisense/ie5"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  </head>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <body>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ")
        Me.__PageInspector_SetTraceData(__ctrl, Nothing, 307, 432, True)
        Return __ctrl

    End Function

    ''' <summary>
    ''' Type.GetType is called with throwOnError False, so an unavailable assembly returns Nothing
    ''' instead of throwing. GetMethod also returns Nothing when no public method has that name.
    ''' </summary>
    Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
        Dim helperType As Type = Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)

        If (Not (helperType) Is Nothing) Then
            Return helperType.GetMethod(helperName)
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Every control builder calls this. The arguments are forwarded unchanged to the shared helper
    ''' method, which is invoked as a static method with a Nothing target.
    ''' </summary>
    Private Sub __PageInspector_SetTraceData(ByVal ParamArray parameters() As Object)
        If (Not (__PageInspector_SetTraceDataMethod) Is Nothing) Then
            __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
        End If

    End Sub

    ''' <summary>
    ''' Whitespace literal placed before the label inside the form, keeping the markup's line break
    ''' and indentation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control3() As System.Web.UI.LiteralControl

        Dim __ctrl As System.Web.UI.LiteralControl

        __ctrl = New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ")
        Me.__PageInspector_SetTraceData(__ctrl, Nothing, 785, 6, True)
        Return __ctrl

    End Function

    ''' <summary>
    ''' Builds the page's only server label. Storing it in lblEjecutar gives DirectoPDF in the base
    ''' class a reference to fill with either a redirect script or an error message.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblEjecutar() As System.Web.UI.WebControls.Label

        Dim __ctrl As System.Web.UI.WebControls.Label

        __ctrl = New System.Web.UI.WebControls.Label

        Me.lblEjecutar = __ctrl
        ' The theme skin, if any, is applied before the ID is set.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblEjecutar"
        Me.__PageInspector_SetTraceData(__ctrl, Nothing, 791, 55, False)
        Return __ctrl

    End Function

    ''' <summary>
    ''' Whitespace literal placed after the label, before the form closes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control4() As System.Web.UI.LiteralControl

        Dim __ctrl As System.Web.UI.LiteralControl

        __ctrl = New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ")
        Me.__PageInspector_SetTraceData(__ctrl, Nothing, 846, 6, True)
        Return __ctrl

    End Function

    ''' <summary>
    ''' Builds the post-back form and its children. The order of the AddParsedSubObject calls is the
    ''' render order: whitespace, label, whitespace.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlForm1() As System.Web.UI.HtmlControls.HtmlForm

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm

        __ctrl = New System.Web.UI.HtmlControls.HtmlForm

        Me.Form1 = __ctrl
        __ctrl.ID = "Form1"
        ' The form posts back to the page with method "post".
        __ctrl.Method = "post"
        Dim __ctrl1 As System.Web.UI.LiteralControl
        Dim __ctrl2 As System.Web.UI.WebControls.Label
        Dim __ctrl3 As System.Web.UI.LiteralControl
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
        __ctrl1 = Me.__BuildControl__control3
        __parser.AddParsedSubObject(__ctrl1)
        __ctrl2 = Me.__BuildControllblEjecutar
        __parser.AddParsedSubObject(__ctrl2)
        __ctrl3 = Me.__BuildControl__control4
        __parser.AddParsedSubObject(__ctrl3)
        Me.__PageInspector_SetTraceData(__ctrl, Nothing, 739, 120, False)
        Return __ctrl

    End Function

    ''' <summary>
    ''' Closing literal with the body and html end tags, rendered after the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control5() As System.Web.UI.LiteralControl

        Dim __ctrl As System.Web.UI.LiteralControl

        __ctrl = New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  </body>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</html>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.__PageInspector_SetTraceData(__ctrl, Nothing, 859, 24, True)
        Return __ctrl

    End Function

    ''' <summary>
    ''' Assembles the three top-level children in order: head literal, form, closing literal.
    ''' InitializeCulture runs first, so the culture is set before any control is created.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx)
        Me.InitializeCulture()
        Dim __ctrl1 As System.Web.UI.LiteralControl
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlForm
        Dim __ctrl3 As System.Web.UI.LiteralControl
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
        __ctrl1 = Me.__BuildControl__control2
        __parser.AddParsedSubObject(__ctrl1)
        __ctrl2 = Me.__BuildControlForm1
        __parser.AddParsedSubObject(__ctrl2)
        __ctrl3 = Me.__BuildControl__control5
        __parser.AddParsedSubObject(__ctrl3)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Points the page at the shared string resource (Nothing here), starting at offset 0.
        Me.SetStringResourcePointer(gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx.__stringResource, 0)
        ' The tree is built here, before Init. That is why lblEjecutar is already set when
        ' Page_Load in the base class calls DirectoPDF.
        Me.__BuildControlTree(Me)
        ' Registers both source paths, so a change to either file invalidates the compiled page.
        Me.AddWrappedFileDependencies(gasolinera_administracion_corteturno_reporte_corte_turno_pc_aspx.__fileDependencies)
        ' Turns on request validation for this page. Form, query-string and cookie values are
        ' checked for markup-like input when read, including the Request.Item reads in DirectoPDF.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1380375646
    End Function

    ''' <summary>
    ''' Hands the request straight to the base page pipeline, which runs Init, Load (and with it the
    ''' PDF export) and Render.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

#End Region

End Class
End Namespace
