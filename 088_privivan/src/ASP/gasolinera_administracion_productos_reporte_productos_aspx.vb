' Serves the products report page as a post form holding one absolutely positioned label and four
' hidden inputs, wrapped in markup read from the page's string resource. Shared fields hold the
' dependency list and resource pointer, so that setup runs only for the first instance in the
' application domain. FrameworkInitialize sets the order: resource pointer, control tree,
' dependencies, then input validation. The inherited Page_Load then fills the adaptador hidden
' input from session and redirects to the gasolinera report, so the built markup is normally
' replaced by a redirect.
Imports privivan
Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_administracion_productos_reporte_productos_aspx
        Inherits Global.privivan.reporte_productos
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set once the first constructor has filled fileDependencies and stringResource, so later
        ''' instances skip that block.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/administracion/productos/reporte_productos.aspx"
            If Not initialized Then
                stringResource = Nothing
                ' New String(4) gives five slots, indices 0 through 4, one for each assignment
                ' below; adding a dependency means raising this bound.
                Dim dependencies As String() = New String(4) {}
                dependencies(0) = "~/gasolinera/administracion/productos/reporte_productos.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/administracion/productos/reporte_productos.aspx.vb"
                dependencies(4) = "~/comunes/idents.asp"
                ' A change to any listed file (the page markup, its code file, the shared sql page
                ' or the idents include) invalidates the cached page build.
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is in seconds and is ignored in debug mode; 30,000,000 seconds is
            ' about 347 days, so a slow request is effectively never cut off.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' With automatic event wiring off, handlers run only through explicit Handles
                ' clauses, which the base class Page_Init and Page_Load use.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildControlLabel1() As System.Web.UI.WebControls.Label
            Dim control As New System.Web.UI.WebControls.Label()
            ' Assigning the inherited field before returning lets Page_Load and other base class
            ' code reach the control by name.
            Label1 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Label1"
            ' The inline style places the label 245 px from the top and 311 px from the left.
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 101; POSITION: absolute; TOP: 245px; LEFT: 311px")
            Dim parser As System.Web.UI.IParserAccessor = control
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Label"))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildControlidenvalidar() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            idenvalidar = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "idenvalidar"
            ' Name matches ID so the posted form field carries the same key as the server-side id.
            control.Name = "idenvalidar"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildControlidenvalidar2() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            idenvalidar2 = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "idenvalidar2"
            control.Name = "idenvalidar2"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildControladaptador() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            ' Page_Load later writes Session("adaptador") into this field's Value.
            adaptador = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "adaptador"
            control.Name = "adaptador"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildControlopcion() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim control As New System.Web.UI.HtmlControls.HtmlInputHidden()
            opcion = control
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "opcion"
            control.Name = "opcion"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildControlForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            Form1 = form
            form.ID = "Form1"
            form.Method = "post"
            Dim labelControl As System.Web.UI.WebControls.Label
            Dim idenvalidarControl, idenvalidar2Control, adaptadorControl, opcionControl As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The whitespace literals reproduce the markup's line breaks and tabs, and the order
            ' of children here is their render order.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            labelControl = BuildControlLabel1()
            parser.AddParsedSubObject(labelControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            idenvalidarControl = BuildControlidenvalidar()
            parser.AddParsedSubObject(idenvalidarControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            idenvalidar2Control = BuildControlidenvalidar2()
            parser.AddParsedSubObject(idenvalidar2Control)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            adaptadorControl = BuildControladaptador()
            parser.AddParsedSubObject(adaptadorControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            opcionControl = BuildControlopcion()
            parser.AddParsedSubObject(opcionControl)
            ' The form's remaining markup comes from the string resource by offset and length, not
            ' from an inline literal.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14614, 1003, True))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As gasolinera_administracion_productos_reporte_productos_aspx)
            InitializeCulture()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The markup before the form also comes from the string resource, which needs
            ' SetStringResourcePointer to have run already.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15617, 417, True))
            form = BuildControlForm1()
            parser.AddParsedSubObject(form)
            ' The closing body and html tags are added last so they render after the form.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must precede BuildControlTree, because the resource-based literals read through
            ' this pointer.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation: form, query string and cookie values are checked for
            ' dangerous content when first read, and an exception is raised instead.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A constant hash identifies this page type when ASP.NET validates view state, so it
            ' must stay the same across requests.
            Return -1306835353
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The base Page pipeline calls FrameworkInitialize and then raises Init and Load.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
