Imports privivan
Namespace Global.ASP
    ''' <summary>
    ''' Page class served for Cancelar_Factura.aspx. It inherits all request handling from
    ''' privivan.Cancelar_Factura and adds the control tree and the file dependencies. Implementing
    ''' IRequiresSessionState gives it read-write session access, which the base Page_Load needs for
    ''' its many Session reads and writes.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class facturacion_mantenimiento_facturas_cancelar_factura_aspx
        Inherits Global.privivan.Cancelar_Factura
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance in the application domain. It becomes True after the first
        ''' constructor builds the dependency list, so later instances skip rebuilding it.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Shared string-resource handle that FrameworkInitialize hands to
        ''' SetStringResourcePointer. The constructor sets it to Nothing.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list that is built once in the constructor and attached to each
        ''' instance in FrameworkInitialize. It lets ASP.NET track edits to the listed markup,
        ''' code-behind and included files for this page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/facturacion/mantenimiento_facturas/Cancelar_Factura.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                ' Nine entries, indexes 0 through 8, because a VB array bound is the upper index.
                ' They cover this page's markup and code-behind plus the factura, menu, sql and
                ' ident files it includes.
                Dim dependencies(8) As String
                dependencies(0) = "~/facturacion/mantenimiento_facturas/factura.aspx.vb"
                dependencies(1) = "~/facturacion/mantenimiento_facturas/factura.aspx"
                dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
                dependencies(3) = "~/facturacion/mantenimiento_facturas/Cancelar_Factura.aspx.vb"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/facturacion/mantenimiento_facturas/Cancelar_Factura.aspx"
                dependencies(6) = "~/comunes/sql.aspx"
                dependencies(7) = "~/comunes/sql.aspx.vb"
                dependencies(8) = "~/comunes/idents.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so the request may run for a very long time before
            ' ASP.NET stops it.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' With automatic event wiring off, Page_Init and Page_Load run only through their
                ' Handles clauses in the base class.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.idenvalidar = control
            ' Setting the type through IAttributeAccessor makes the rendered tag carry type=hidden
            ' as an explicit attribute.
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "idenvalidar"
            control.Name = "idenvalidar"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar2() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.idenvalidar2 = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "idenvalidar2"
            control.Name = "idenvalidar2"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControladaptador() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            ' Page_Load copies the session adaptador value into this field.
            Me.adaptador = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "adaptador"
            control.Name = "adaptador"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlopcion() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.opcion = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "opcion"
            control.Name = "opcion"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            Me.forma = form
            form.ID = "forma"
            form.Name = "forma"
            Dim hiddenIden, hiddenIden2, hiddenAdaptador, hiddenOpcion As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            hiddenIden = __BuildControlidenvalidar()
            parser.AddParsedSubObject(hiddenIden)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            hiddenIden2 = __BuildControlidenvalidar2()
            parser.AddParsedSubObject(hiddenIden2)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            hiddenAdaptador = __BuildControladaptador()
            parser.AddParsedSubObject(hiddenAdaptador)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            hiddenOpcion = __BuildControlopcion()
            parser.AddParsedSubObject(hiddenOpcion)
            ' Creates a literal read from the string resource, starting at offset 0 and running
            ' for 1003 characters. The True flag marks it as ASCII-only text.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As facturacion_mantenimiento_facturas_cancelar_factura_aspx)
            ' Culture is set before any control is created, so every control built below sees it.
            Me.InitializeCulture()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<html>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab))
            form = __BuildControlforma()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the tree is built, because the form's last
            ' literal is read from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Attaches the shared dependency list that the constructor built.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns request validation on, so form or query values with markup-like content raise
            ' an error when Page_Load first reads them.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 2036818460
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
