' Defines an ASP.NET page for editing a gas station zone. The constructor registers shared file
' dependencies once per process, and FrameworkInitialize builds the control tree. That tree is a
' single form holding hidden fields, a zone number box checked for a 1–100 integer, a postback
' dropdown, a validated description box, an exhibitor dropdown, two multi-select position lists
' moved by client script, and Aceptar/Cancelar buttons. Rendering goes through a delegate,
' __Render__control1, instead of default page rendering. It writes static markup and inline
' JavaScript, reads the caller's permission options from the database by the session identifier,
' writes only the menu entries those options allow, and finally renders the form. Every control
' field assigned here is inherited from privivan.zona_gasolinera, so that class sees the same
' instances.
Imports privivan
Imports System.Data.SqlClient

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configuracion_zonasgasolinera_zona_gasolinera_aspx
        Inherits privivan.zona_gasolinera
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared across all instances, so only the first constructed page fills the dependency
        ''' list and later pages reuse it.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Never assigned anything but Nothing. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and every (offset, length) pair given to
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString is read through that
        ''' pointer.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the six paths built in the constructor. FrameworkInitialize
        ''' adds it to every instance, so each request carries the same dependency set.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Must run first so the base page is fully set up before this instance sets its own
            ' path and options.
            MyBase.New()
            ' Fixes the path the page reports about itself, whatever URL routed the request here.
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/zonasgasolinera/zona_gasolinera.aspx"
            ' Only the first construction builds the array. After __initialized is set, the shared
            ' __fileDependencies value is reused as is.
            If Not __initialized Then
                __stringResource = Nothing
                ' VB array bounds are inclusive, so New String(5) gives six slots, indexes 0
                ' through 5, one per path below.
                Dim dependencies() As String = New String(5) {}
                dependencies(0) = "~/gasolinera/configuracion/zonasgasolinera/zona_gasolinera.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/configuracion/zonasgasolinera/zona_gasolinera.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencies(5) = "~/comunes/idents.asp"
                ' Wraps the plain path array into the form AddWrappedFileDependencies expects
                ' later.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Set on every construction rather than once, so each request runs with this timeout
            ' whatever another page set.
            Me.Server.ScriptTimeout = 30000000
            ' Runs the page in ASP compatibility mode, which puts request processing on a
            ' single-threaded apartment thread.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events such as Page_Load. Any
        ''' handler must be attached explicitly, for example with Handles in the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.idenvalidar = __ctrl
            ' Writes the type attribute directly onto the tag, so the rendered input is a hidden
            ' field.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar"
            __ctrl.Name = "idenvalidar"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.idenvalidar2 = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar2"
            __ctrl.Name = "idenvalidar2"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.adaptador = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "adaptador"
            __ctrl.Name = "adaptador"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.opcion = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "opcion"
            __ctrl.Name = "opcion"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As System.Web.UI.WebControls.Label
            Dim __ctrl As New System.Web.UI.WebControls.Label()
            Me.Titulo = __ctrl
            ' Applies any theme skin before other properties are set, so properties set after it
            ' override skin values.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' The title text is added as a literal child control, not through the Text property,
            ' so it renders inside the label's span.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" Modificacion Zona de Gasolinera"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As System.Web.UI.WebControls.TextBox
            ' Visible = False means the box is not written to the browser at all. Its value only
            ' travels in view state, and the user cannot edit it.
            Dim __ctrl As New System.Web.UI.WebControls.TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumZonaGasolineraAnt() As System.Web.UI.WebControls.TextBox
            ' Hidden server-side box like CNumUsuario. It is never rendered, so any value it holds
            ' round-trips only through view state.
            Dim __ctrl As New System.Web.UI.WebControls.TextBox()
            Me.CNumZonaGasolineraAnt = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumZonaGasolineraAnt"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEsAnt() As System.Web.UI.WebControls.TextBox
            ' Hidden server-side box, kept in view state only, like the other boxes built with
            ' Visible = False.
            Dim __ctrl As New System.Web.UI.WebControls.TextBox()
            Me.CNumEsAnt = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEsAnt"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumExhibidorProductosAnt() As System.Web.UI.WebControls.TextBox
            ' Same hidden pattern as the previous boxes. Here Visible is set before Columns, which
            ' makes no difference to the result.
            Dim __ctrl As New System.Web.UI.WebControls.TextBox()
            Me.CNumExhibidorProductosAnt = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumExhibidorProductosAnt"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As System.Web.UI.WebControls.Label
            Dim __ctrl As New System.Web.UI.WebControls.Label()
            ' Label rendered in the header row next to the Usuario: text. Its content is set
            ' outside this class.
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumZonaGasolinera() As System.Web.UI.WebControls.TextBox
            ' Editable zone number box. MaxLength 60 limits typing in the browser, while
            ' RENumZonaGasolinera limits the value itself.
            Dim __ctrl As New System.Web.UI.WebControls.TextBox()
            Me.CNumZonaGasolinera = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumZonaGasolinera"
            __ctrl.Columns = 40
            __ctrl.MaxLength = 60
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumZonaGasolinera() As System.Web.UI.WebControls.RequiredFieldValidator
            ' Makes the zone number mandatory and shows * beside the box when it is empty.
            Dim __ctrl As New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VNumZonaGasolinera = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumZonaGasolinera"
            __ctrl.ControlToValidate = "CNumZonaGasolinera"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRENumZonaGasolinera() As System.Web.UI.WebControls.RangeValidator
            ' Compares as Integer between 1 and 100 inclusive. For example, 1 and 100 pass, 0 and
            ' 101 fail, and 7.5 or abc fail because they are not integers. An empty box is not
            ' checked by a range validator, which is why VNumZonaGasolinera is paired with it.
            Dim __ctrl As New System.Web.UI.WebControls.RangeValidator()
            Me.RENumZonaGasolinera = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENumZonaGasolinera"
            __ctrl.ControlToValidate = "CNumZonaGasolinera"
            __ctrl.ErrorMessage = "Error"
            __ctrl.MaximumValue = "100"
            __ctrl.MinimumValue = "1"
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Integer
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As System.Web.UI.WebControls.DropDownList
            Dim __ctrl As New System.Web.UI.WebControls.DropDownList()
            ' AutoPostBack sends the form back as soon as the selection changes. Validators with
            ' client script can block that postback while other fields are invalid.
            Me.CNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEs"
            __ctrl.AutoPostBack = True
            ' When data is bound, each item's value comes from the NumEs column and its visible
            ' text from Siglas.
            __ctrl.DataValueField = "NumEs"
            __ctrl.DataTextField = "Siglas"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumEs() As System.Web.UI.WebControls.RequiredFieldValidator
            ' On a dropdown this fails only when the selected value equals the validator's
            ' InitialValue, which is left at its default. An item whose value matches it counts as
            ' no selection.
            Dim __ctrl As New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNumEs"
            __ctrl.ControlToValidate = "CNumEs"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As New System.Web.UI.WebControls.TextBox()
            Me.CDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcion"
            __ctrl.Columns = 40
            ' The browser stops input at 20 characters, so the description can be at most 20
            ' characters long.
            __ctrl.MaxLength = 20
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As System.Web.UI.WebControls.RequiredFieldValidator
            Dim __ctrl As New System.Web.UI.WebControls.RequiredFieldValidator()
            Me.VDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VDescripcion"
            __ctrl.ControlToValidate = "CDescripcion"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As System.Web.UI.WebControls.RegularExpressionValidator
            ' A RegularExpressionValidator requires the whole input to match the expression, not
            ' just part of it. An empty value is skipped, so VDescripcion is what makes the field
            ' mandatory.
            Dim __ctrl As New System.Web.UI.WebControls.RegularExpressionValidator()
            Me.REDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REDescripcion"
            __ctrl.ControlToValidate = "CDescripcion"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumExhibidorProductos() As System.Web.UI.WebControls.DropDownList
            ' Bound the same way as CNumEs, using the NumExhibidorProductos and Descripcion
            ' columns. It has no AutoPostBack and no validator, so any item, or none, is accepted.
            Dim __ctrl As New System.Web.UI.WebControls.DropDownList()
            Me.CNumExhibidorProductos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumExhibidorProductos"
            __ctrl.DataValueField = "NumExhibidorProductos"
            __ctrl.DataTextField = "Descripcion"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnPosicionesAgregadas() As System.Web.UI.HtmlControls.HtmlInputButton
            ' Plain HTML button with type button, so clicking it never submits the form. Its only
            ' effect is the ver call. As written in the render script, ver ignores its arguments
            ' and flips the display style of both position lists on each click.
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.BtnPosicionesAgregadas = __ctrl
            __ctrl.ID = "BtnPosicionesAgregadas"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "ver('T1',5);")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "Posiciones Agregadas"
            __ctrl.Name = "BtnPosicionesAgregadas"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As System.Web.UI.WebControls.Button
            Dim __ctrl As New System.Web.UI.WebControls.Button()
            ' Button uses the default CausesValidation = True, so every validator in the form must
            ' pass before its postback is processed on the server.
            Me.BtnAceptar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAceptar"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(70.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Aceptar"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As System.Web.UI.WebControls.Button
            Dim __ctrl As New System.Web.UI.WebControls.Button()
            Me.BtnCancelar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnCancelar"
            __ctrl.Width = New System.Web.UI.WebControls.Unit(70.0R, System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Text = "Cancelar"
            ' Turning validation off lets Cancelar post back even when required fields are empty
            ' or out of range.
            __ctrl.CausesValidation = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPosicionesDisp() As System.Web.UI.HtmlControls.HtmlSelect
            ' Source list of the pair. Multiple selection is allowed and 15 rows are shown. Its
            ' options move to PosicionesAut only through the mover script in the browser.
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlSelect()
            Me.PosicionesDisp = __ctrl
            __ctrl.ID = "PosicionesDisp"
            __ctrl.Multiple = True
            __ctrl.Size = 15
            __ctrl.Name = "PosicionesDisp"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPosicionesAut() As System.Web.UI.HtmlControls.HtmlSelect
            ' Destination list. A browser posts only selected options, so the subm handler on the
            ' form marks every option here as selected right before submit. That way the whole
            ' list reaches the server, not just what the user last highlighted.
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlSelect()
            Me.PosicionesAut = __ctrl
            __ctrl.ID = "PosicionesAut"
            __ctrl.Multiple = True
            __ctrl.Size = 15
            __ctrl.Name = "PosicionesAut"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
            ' Every other control lives inside this form. onsubmit calls subm, which must run
            ' before the browser collects the fields for PosicionesAut to post its full contents.
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' Children render in the order they are added, so this chain of AddParsedSubObject
            ' calls fixes the page layout. Moving a call moves that element in the output.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlidenvalidar()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlidenvalidar2()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControladaptador()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlopcion()
            __parser.AddParsedSubObject(__ctrl4)
            ' Adds a block of static markup taken from the string resource at this offset and
            ' length, placed between the hidden fields and the main table.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
            Dim __ctrl5 As System.Web.UI.WebControls.Label = Me.__BuildControlTitulo()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            ' The four hidden boxes are added inside the header cell, but since Visible is False
            ' none of them writes any markup.
            Dim __ctrl6 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumUsuario()
            __parser.AddParsedSubObject(__ctrl6)
            Dim __ctrl7 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumZonaGasolineraAnt()
            __parser.AddParsedSubObject(__ctrl7)
            Dim __ctrl8 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumEsAnt()
            __parser.AddParsedSubObject(__ctrl8)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim __ctrl9 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumExhibidorProductosAnt()
            __parser.AddParsedSubObject(__ctrl9)
            ' Opens the blue section table, whose header row holds the Usuario: caption that
            ' LUsuario follows.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim __ctrl10 As System.Web.UI.WebControls.Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(__ctrl10)
            ' The inner table gets id T1, the name passed in the ver call of
            ' BtnPosicionesAgregadas.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>No. Zona Gasolinera</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim __ctrl11 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCNumZonaGasolinera()
            __parser.AddParsedSubObject(__ctrl11)
            ' Each validator is added right after the box it checks, so its message appears next
            ' to that box.
            Dim __ctrl12 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVNumZonaGasolinera()
            __parser.AddParsedSubObject(__ctrl12)
            Dim __ctrl13 As System.Web.UI.WebControls.RangeValidator = Me.__BuildControlRENumZonaGasolinera()
            __parser.AddParsedSubObject(__ctrl13)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>No. ES</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim __ctrl14 As System.Web.UI.WebControls.DropDownList = Me.__BuildControlCNumEs()
            __parser.AddParsedSubObject(__ctrl14)
            Dim __ctrl15 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVNumEs()
            __parser.AddParsedSubObject(__ctrl15)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Descripcion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim __ctrl16 As System.Web.UI.WebControls.TextBox = Me.__BuildControlCDescripcion()
            __parser.AddParsedSubObject(__ctrl16)
            Dim __ctrl17 As System.Web.UI.WebControls.RequiredFieldValidator = Me.__BuildControlVDescripcion()
            __parser.AddParsedSubObject(__ctrl17)
            Dim __ctrl18 As System.Web.UI.WebControls.RegularExpressionValidator = Me.__BuildControlREDescripcion()
            __parser.AddParsedSubObject(__ctrl18)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Exhibidor Productos</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim __ctrl19 As System.Web.UI.WebControls.DropDownList = Me.__BuildControlCNumExhibidorProductos()
            __parser.AddParsedSubObject(__ctrl19)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2"">"))
            Dim __ctrl20 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlBtnPosicionesAgregadas()
            __parser.AddParsedSubObject(__ctrl20)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2"">"))
            Dim __ctrl21 As System.Web.UI.WebControls.Button = Me.__BuildControlBtnAceptar()
            __parser.AddParsedSubObject(__ctrl21)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("&nbsp;"))
            Dim __ctrl22 As System.Web.UI.WebControls.Button = Me.__BuildControlBtnCancelar()
            __parser.AddParsedSubObject(__ctrl22)
            ' The static markup between the buttons and the first position list comes from the
            ' string resource.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1003, 2490, True))
            Dim __ctrl23 As System.Web.UI.HtmlControls.HtmlSelect = Me.__BuildControlPosicionesDisp()
            __parser.AddParsedSubObject(__ctrl23)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3493, 354, True))
            ' Each button moves options one way. mover loops while the source still has a selected
            ' option, because appendChild moves the node out of the source. For example, with
            ' options 2 and 5 selected, option 2 moves first, then the old option 5 becomes the
            ' selected one and moves next, until selectedIndex is -1.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<input type=""button"" value=""&gt;&gt;"" onclick=""mover('PosicionesDisp','PosicionesAut');"" /><input type=""button"" value=""&lt;&lt;"" onclick=""mover('PosicionesAut','PosicionesDisp');"" />"))
            Dim __ctrl24 As System.Web.UI.HtmlControls.HtmlSelect = Me.__BuildControlPosicionesAut()
            __parser.AddParsedSubObject(__ctrl24)
            ' The closing markup after the second list is also read from the string resource,
            ' ending the form's contents.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3847, 499, True))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_zonasgasolinera_zona_gasolinera_aspx)
            ' Culture is set before any control is built, so controls created below see the
            ' request's culture.
            Me.InitializeCulture()
            ' The form is the page's only direct child. __Render__control1 relies on this when it
            ' renders Controls(0).
            Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlforma()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            ' Replaces default child rendering. From here on, the page output is whatever
            ' __Render__control1 writes, and the form appears only where that method renders it.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the whole page in order: opening markup, helper scripts, permission lookup, menu
        ''' script, closing markup, then the form and the closing tags. The menu depends on the
        ''' permission flags, so the lookup must finish before any aI line is written.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            Me.WriteUTF8ResourceString(__w, 4346, 431, True)
            ' Defines mover, ver and subm, used by the position buttons, BtnPosicionesAgregadas
            ' and the form's onsubmit. It is written before the form, so the functions exist
            ' before any of those elements can call them.
            __w.Write("<script type=""text/javascript"">" & vbCrLf & "function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }" & vbCrLf & "function ver(tabla, n) { var l = [""PosicionesDisp"", ""PosicionesAut""]; for (var i = 0; i < l.length; i++) { var e = document.getElementById(l[i]); e.style.display = e.style.display == ""none"" ? """" : ""none""; } }" & vbCrLf & "function subm() { var s = document.getElementById(""PosicionesAut""); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }" & vbCrLf & "</script>" & vbCrLf)
            ' Identifies the current user for the permission lookup below. It is read from session
            ' state, which this page can access because it implements IRequiresSessionState.
            Dim idenvalidar As String = Session("idenvalidar")
            Dim Conn As SqlConnection = Nothing
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader = Nothing
            ' The connection string comes from application state, shared by all requests.
            Dim Conexion As String = Application("Conexion")
            Dim sql As String = ""
            Dim permiso As String = ""
            ' Each flag starts False and only becomes True when a matching option row is read, so
            ' a user without that option never gets the related menu entry.
            Dim opcion91 As Boolean = False
            Dim opcion57 As Boolean = False
            Dim opcion59 As Boolean = False
            Dim opcion61 As Boolean = False
            Dim opcion95 As Boolean = False
            Dim opcion63 As Boolean = False
            Dim opcion137 As Boolean = False
            Dim opcion111 As Boolean = False
            Dim opcion112 As Boolean = False
            Dim opcion113 As Boolean = False

            Dim opcion130 As Boolean = False
            Dim opcion131 As Boolean = False
            Dim ConsultaUsuariosP As Boolean = False
            Dim opcion107 As Boolean = False

            Dim opcion114 As Boolean = False
            Dim opcion69 As Boolean = False
            Dim opcion12 As Boolean = False



            'comparando el usuario conectado actualmente con los usuarios registrados en la tabla Tusuarios
            'con el fin de verificar que tipo de usuario esta tratando de entrar a la pagina
            Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            cmd.Connection = Conn
            ' The left outer join keeps a user who has no options: such a user yields one row
            ' whose opcion is NULL. An identifier with no user yields no rows, and every flag
            ' stays False.
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd.CommandText = sql
            ' When the session has no identifier, the If operator still gives AddWithValue a
            ' non-Nothing value for the parameter.
            cmd.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
            dr = cmd.ExecuteReader()
            ' One row per granted option. Duplicate rows only set the same flag again, and option
            ' values not listed below are ignored.
            While dr.Read
                ' A NULL opcion, which comes from the outer join for a user with no options, is
                ' turned into an empty string that matches no Case.
                Select Case If(IsDBNull(dr("opcion")), "", dr("opcion"))
                    Case "12"
                        opcion12 = True
                    Case "69"
                        opcion69 = True
                    Case "95"
                        opcion95 = True
                    Case "91"
                        opcion91 = True
                    Case "111"
                        opcion111 = True
                    Case "112"
                        opcion112 = True
                    Case "113"
                        opcion113 = True
                    Case "114"
                        opcion114 = True
                    Case "57"
                        opcion57 = True
                    Case "59"
                        opcion59 = True
                    Case "61"
                        opcion61 = True
                    Case "63"
                        opcion63 = True
                    Case "137"
                        opcion137 = True
                    Case "130"
                        opcion130 = True
                    Case "131"
                        opcion131 = True
                    Case "107"
                        opcion107 = True
                End Select
            End While
            Finally
                ' Runs even if the query throws, closing the reader before its connection. The
                ' exception still propagates, so the menu below is never written for that request.
                If dr IsNot Nothing Then dr.Close()
                If Conn IsNot Nothing Then Conn.Close()
            End Try
            ' Static page markup from the string resource that comes before the menu scripts.
            Me.WriteUTF8ResourceString(__w, 4777, 2017, True)
            ' Script tags run in document order, so whatever menu.asp defines is in place before
            ' the inline aI calls below run. Every conditional write until the closing script tag
            ' lands inside this one inline block.
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            ' opcion91 gates both the Configuracion entry here and the Facturacion entry
            ' below.
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            ' The Reportes entry depends on the opcion63 flag.
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            ' Written for every user, with no permission flag checked.
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            ' Static script text between the top-level entries and the centre entries is read from
            ' the string resource.
            Me.WriteUTF8ResourceString(__w, 6794, 1846, True)
            ' opcion113 gates both Alta and Modificacion. The opcion value in each list URL
            ' tells listar_centros.aspx which action to offer.
            If opcion113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If opcion111 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            ' The Consulta entry depends on opcion114.
            If opcion114 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If opcion113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            ' Shown when the user has any of the three centre options. For example, a user with
            ' only opcion114 gets Consulta and Usuarios Remotos, but not Alta, Baja or
            ' Modificacion.
            If opcion113 Or opcion111 Or opcion114 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            ' Another fixed chunk of script text from the string resource, written for every user.
            Me.WriteUTF8ResourceString(__w, 8640, 736, True)
            If opcion95 Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If opcion12 Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion112 Then
                ' This entry's script text comes from the string resource rather than a literal,
                ' so its content is edited in the page markup, not here.
                Me.WriteUTF8ResourceString(__w, 9376, 567, True)
            End If
            If opcion91 Then
                ' Also taken from the string resource, and again gated on opcion91.
                Me.WriteUTF8ResourceString(__w, 9943, 321, True)
            End If
            ' Both billing entries depend on opcion107 alone.
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            ' Closes the inline script block opened after the menu.asp include. Every aI line
            ' above must come before this line.
            __w.Write(vbCrLf & "</script>")
            ' The last argument tells the writer whether the resource chunk is ASCII-only. This
            ' chunk is marked False, so it is written with UTF-8 handling.
            Me.WriteUTF8ResourceString(__w, 10264, 1140, False)
            Me.WriteUTF8ResourceString(__w, 11404, 297, True)
            ' Renders the form, the page's only child, after all the menu markup. This is the only
            ' place its controls reach the output.
            parameterContainer.Controls(0).RenderControl(__w)
            ' The body and html closing tags are written after the form, so nothing rendered later
            ' can appear outside the document.
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked for
            ' markup when they are first read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1285042905
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
