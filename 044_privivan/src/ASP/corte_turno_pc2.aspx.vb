' Builds and renders the ASP.NET page titled "Emision de Corte de Turno", supplying the controls
' that the base class privivan.corte_turno_pc2 works with through its fields. FrameworkInitialize
' attaches the string resource, then __BuildControlTree creates a message box, a title label and a
' form. Each __BuildControl function creates one control, stores it in its base-class field and
' returns it so the caller can attach it in markup order. __Render__control1 then writes the
' surrounding HTML and renders the page's three children by index. The three shared fields are
' filled once and reused by every later instance.
Imports privivan
Namespace Global.ASP
    ''' <summary>
    ''' Session state is available to the base-class logic through IRequiresSessionState, and
    ''' requests run through the page's asynchronous pipeline via IHttpAsyncHandler.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_administracion_corteturno_corte_turno_pc2_aspx
        Inherits privivan.corte_turno_pc2
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared flag for the whole AppDomain, so the dependency list below is built by the first
        ''' instance only.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Stays Nothing and is passed to SetStringResourcePointer in FrameworkInitialize before
        ''' any resource-based literal is created.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped dependency list, built once and added to every instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/administracion/corteturno/corte_turno_pc2.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                ' An upper bound of 2 gives three slots, indexes 0 to 1 to 2, one for each
                ' dependency that follows.
                Dim dependencies() As String = New String(2) {}
                dependencies(0) = "~/gasolinera/administracion/corteturno/corte_turno_pc2.aspx"
                dependencies(1) = "~/gasolinera/administracion/corteturno/corte_turno_pc2.aspx.vb"
                ' The included header file is tracked as well, so ASP.NET also treats a change to
                ' it as a change to this page.
                dependencies(2) = "~/comunes/arriba.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' The value is in seconds, so 30,000,000 seconds comes to about 347 days. It is set
            ' again on every instance, not just the first.
            Me.Server.ScriptTimeout = 30000000
            ' AspCompat mode runs the request on a single-threaded apartment thread, as
            ' apartment-threaded COM components require.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style methods by name, so any
        ''' page handlers must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim __ctrl As Global.BunnyBear.msgBox
            __ctrl = New Global.BunnyBear.msgBox()
            ' The base class reaches this control only through the Mensaje field, so the field is
            ' set before the control is attached anywhere.
            Me.Mensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Mensaje"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' The literal added as a parsed child becomes the label's displayed text.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Emision de Corte de Turno"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFechaInicial() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CFechaInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CFechaInicial"
            ' An invisible control is left out of the HTML, so the browser never posts a value for
            ' it and its Text can only come from server code.
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            __ctrl.Visible = False
            ' Starts at "0", so reading the user number gives a numeric string even before server
            ' code sets it.
            __ctrl.Text = "0"
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPosCargas() As System.Web.UI.WebControls.HiddenField
            Dim __ctrl As System.Web.UI.WebControls.HiddenField
            __ctrl = New System.Web.UI.WebControls.HiddenField()
            Me.PosCargas = __ctrl
            ' A HiddenField renders as an input of type hidden, so unlike the invisible text boxes
            ' around it, it is posted back with the form.
            __ctrl.ID = "PosCargas"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDetallesPosCarga() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.DetallesPosCarga = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            ' The inline style is written as a raw attribute, but the Visible = False below keeps
            ' it from being rendered.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "DetallesPosCarga"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDetallesDesp() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.DetallesDesp = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "DetallesDesp"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDetalles() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.Detalles = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "Detalles"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            Me.CDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcion"
            ' A read-only TextBox ignores posted changes, so only server code can change
            ' CDescripcion; MaxLength caps typed input at 30 characters.
            __ctrl.ReadOnly = True
            __ctrl.MaxLength = 30
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAplicarCorte() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.BtnAplicarCorte = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAplicarCorte"
            ' Width and Height are both 100 pixels, which gives a square button.
            __ctrl.Width = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Height = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Aplicar Corte"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnEspere() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.BtnEspere = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            ' Starts disabled and hidden with display none, next to BtnAplicarCorte; it can only
            ' appear if its style or Enabled state changes.
            __ctrl.Enabled = False
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "DISPLAY: none")
            __ctrl.ID = "BtnEspere"
            __ctrl.Text = "Espere Aplicando Corte"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblMensaje() As System.Web.UI.WebControls.Label
            Dim __ctrl As System.Web.UI.WebControls.Label
            __ctrl = New System.Web.UI.WebControls.Label()
            Me.lblMensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblMensaje"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm
            __ctrl = New System.Web.UI.HtmlControls.HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            ' Submitting the form calls subm(), the script function that __Render__control1 writes
            ' into the head.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            __ctrl.Name = "forma"
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' Adds a block of static markup read from the page's string resource by offset and
            ' length.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9027, 287, True))
            ' Children are attached in the order they appear in the markup, so moving a call moves
            ' that control in the rendered HTML.
            Dim __ctrl1 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCFechaInicial()
            __parser.AddParsedSubObject(__ctrl1)
            Dim __ctrl2 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumUsuario()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 9)))
            Dim __ctrl3 As System.Web.UI.WebControls.HiddenField = Me.__BuildControlPosCargas()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 9)))
            Dim __ctrl4 As System.Web.UI.WebControls.TextBox = Me.__BuildControlDetallesPosCarga()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 9)))
            Dim __ctrl5 As System.Web.UI.WebControls.TextBox = Me.__BuildControlDetallesDesp()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & New String(ControlChars.Tab, 9)))
            Dim __ctrl6 As System.Web.UI.WebControls.TextBox = Me.__BuildControlDetalles()
            __parser.AddParsedSubObject(__ctrl6)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9314, 425, True))
            Dim __ctrl7 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCDescripcion()
            __parser.AddParsedSubObject(__ctrl7)
            ' Closes the description cell and its row, adds a blank spacer row, and opens a
            ' centered cell that holds both buttons.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & New String(ControlChars.Tab, 10) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 10) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td colSpan=""2"">&nbsp;</td>" & vbCrLf & New String(ControlChars.Tab, 10) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 10) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td colSpan=""2"" align=""middle"">"))
            Dim __ctrl8 As System.Web.UI.WebControls.Button = Me.__BuildControlBtnAplicarCorte()
            __parser.AddParsedSubObject(__ctrl8)
            Dim __ctrl9 As System.Web.UI.WebControls.Button = Me.__BuildControlBtnEspere()
            __parser.AddParsedSubObject(__ctrl9)
            ' Closes the button row and opens a full-width cell for lblMensaje.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & New String(ControlChars.Tab, 10) & "</tr>" & vbCrLf & New String(" "c, 40) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td colSpan=""2"">"))
            Dim __ctrl10 As System.Web.UI.WebControls.Label = Me.__BuildControllblMensaje()
            __parser.AddParsedSubObject(__ctrl10)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9739, 325, True))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_corteturno_corte_turno_pc2_aspx)
            ' Culture is set before any control is created, so culture-sensitive property values
            ' see the request culture.
            Me.InitializeCulture()
            Dim __ctrl1 As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            Dim __ctrl2 As System.Web.UI.WebControls.Label = Me.__BuildControlTitulo()
            __parser.AddParsedSubObject(__ctrl2)
            Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlforma()
            __parser.AddParsedSubObject(__ctrl3)
            ' With this delegate in place, the page renders through __Render__control1 instead of
            ' rendering its children in sequence.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<link rel=""stylesheet"" href=""/privivan/css/Estilo3.css"" />" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            ' The font tag opened here wraps the optional database-name line and is closed below.
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            ' Application("BD") is compared without regard to case, and the name is shown under
            ' the header only when it differs from the fixed name.
            If UCase(Application("BD")) <> "SELVOTO" Then
                ' Written straight to Response rather than to __w, after a line break and a row of
                ' non-breaking spaces.
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            ' The indexes follow the order of AddParsedSubObject in __BuildControlTree: 0 is
            ' Mensaje, 1 is Titulo and 2 is the form. Reordering those calls changes what each
            ' slot renders.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<p align=""center"">")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</p>" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the tree is built, because the form's
            ' resource-based literals read from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so later reads of form, query string or cookie values
            ' are checked for markup-like input.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant, so every instance reports the same type hash.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -868623599
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Asynchronous processing is handed to the Page's own async request pipeline;
            ' EndProcessRequest completes it.
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' Synchronous requests go unchanged to the base Page processing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
