' Builds the server-side control tree for the kiosk registration form and renders the page around
' it, with a permission-driven menu. Each builder creates one control, stores it in the matching
' base-class field, sets its properties and returns it. __BuildControlforma nests the controls
' among literal markup in page order. FrameworkInitialize sets the string resource pointer before
' building the tree, because literals and the render method read from that resource. At render
' time __Render__control1 emits client scripts and queries the user's option codes from the
' database to decide which menu entries to write, then renders the form itself as the page's first
' child control.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    ''' <summary>
    ''' This class compiles the kiosco registration markup into a control tree on top of
    ''' privivan.alta_kiosco. The base class owns the fields each builder assigns and the event
    ''' handlers.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configuracion_kioscos_alta_kiosco_aspx
        Inherits privivan.alta_kiosco
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared across every instance of the page, so only the first instance constructed builds
        ''' the dependency list; later instances reuse the shared fields.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Handed to SetStringResourcePointer in FrameworkInitialize; no other assignment besides
        ''' Nothing appears here.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency list built once in the constructor and attached to each
        ''' instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The app-relative path ties this class to its .aspx location; it is set on every
            ' instance, unlike the shared dependency setup below.
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/kioscos/alta_kiosco.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                ' New String(3) allocates four slots, indexes 0 to 3. A change to any of these
                ' four files invalidates the page, so adding a dependency means growing the array
                ' as well.
                Dim dependencias As String() = New String(3) {}
                dependencias(0) = "~/gasolinera/configuracion/kioscos/alta_kiosco.aspx"
                dependencias(1) = "~/gasolinera/configuracion/kioscos/alta_kiosco.aspx.vb"
                dependencias(2) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencias(3) = "~/comunes/idents.asp"
                __fileDependencies = GetWrappedFileDependencies(dependencias)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
            ' AspCompatMode runs the request on a single-threaded apartment thread, as classic COM
            ' components expect.
            AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False stops ASP.NET from binding Page_Load and similar handlers by method
        ''' name, so any page event handlers must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each builder assigns the new control to its base-class field before configuring it, so
        ''' base-class code reaches the same instance that ends up in the tree. Setting
        ''' type="hidden" and a Name equal to the ID makes the posted value arrive under that key.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            idenvalidar = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same hidden-field pattern as the three above. ID and Name are identical, so the posted
        ''' form value is keyed by "opcion".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' The literal child becomes the label's text. ApplyStyleSheetSkin runs first so that the
        ''' explicit settings which follow take precedence over any theme skin.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            CType(ctrl, IParserAccessor).AddParsedSubObject(New LiteralControl(" Alta Kiosco Selvoto"))
            Return ctrl
        End Function

        ''' <summary>
        ''' With Visible set to False the text box is not rendered, so no input for it reaches the
        ''' browser; any value it holds stays on the server side.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        ''' <summary>
        ''' Shows the literal "Undefined" until its Text is assigned elsewhere.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            CType(ctrl, IParserAccessor).AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Columns and MaxLength both 20 only bound what can be typed; the numeric range is
        ''' enforced by the range validator built next.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumKioscoSelvoto() As TextBox
            Dim ctrl As New TextBox()
            CNumKioscoSelvoto = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumKioscoSelvoto"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        ''' <summary>
        ''' A RequiredFieldValidator rejects an empty or whitespace-only box and displays "*" beside
        ''' it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumPosCarga() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VNumPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumPosCarga"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CNumKioscoSelvoto"
            Return ctrl
        End Function

        ''' <summary>
        ''' Converts the text to an integer and checks 1 to 100 inclusive. "7" passes, while "0",
        ''' "150" and "abc" fail. Empty text is skipped by this validator, so only the
        ''' required-field check catches a blank box.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRENumPosCarga() As RangeValidator
            Dim ctrl As New RangeValidator()
            RENumPosCarga = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RENumPosCarga"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CNumKioscoSelvoto"
            ctrl.Type = ValidationDataType.Integer
            ctrl.MinimumValue = "1"
            ctrl.MaximumValue = "100"
            Return ctrl
        End Function

        ''' <summary>
        ''' Items come from data binding: each row's Siglas column becomes the visible text and
        ''' NumEs the posted value. AutoPostBack submits the form as soon as the selection changes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As DropDownList
            Dim ctrl As New DropDownList()
            CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.DataTextField = "Siglas"
            ctrl.DataValueField = "NumEs"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' On a drop-down the required check fails only when the selected value equals the default
        ''' empty InitialValue, so an item with an empty value counts as no choice.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumEs() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumEs"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CNumEs"
            Return ctrl
        End Function

        ''' <summary>
        ''' Limited to 20 characters; content is checked by the two validators below.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As New TextBox()
            CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        ''' <summary>
        ''' Blocks submission when the description is blank, which the regular-expression validator
        ''' alone would let through.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CDescripcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' The whole input must match the pattern. It accepts letters including Spanish accented
        ''' ones, digits, whitespace and the characters _ . - # @ + [ repeated, so "Kiosco #3"
        ''' passes and "a;b" fails. Empty input is not checked by this validator.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        ''' <summary>
        ''' Has no data-binding fields here; changing the selection posts the form back immediately.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCSerie1() As DropDownList
            Dim ctrl As New DropDownList()
            CSerie1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSerie1"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Bound like CNumEs: the Descripcion column is shown and NumImpresora is posted. Unlike
        ''' the series lists, a selection change does not post back.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumImpresora() As DropDownList
            Dim ctrl As New DropDownList()
            CNumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumImpresora"
            ctrl.DataTextField = "Descripcion"
            ctrl.DataValueField = "NumImpresora"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumImpresora() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VNumImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumImpresora"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CNumImpresora"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCSerie2() As DropDownList
            Dim ctrl As New DropDownList()
            CSerie2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSerie2"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Capped at 16 characters and covered by no validator; BtnLeer is rendered next to it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCIdentificador() As TextBox
            Dim ctrl As New TextBox()
            CIdentificador = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CIdentificador"
            ctrl.MaxLength = 16
            Return ctrl
        End Function

        ''' <summary>
        ''' CausesValidation False lets this button post back while required fields are still empty
        ''' or invalid.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnLeer() As Button
            Dim ctrl As New Button()
            BtnLeer = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnLeer"
            ctrl.Text = "Leer"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        ''' <summary>
        ''' The check box's Text renders as its label. The three permission check boxes follow the
        ''' same pattern.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlChkPermitirTickets() As CheckBox
            Dim ctrl As New CheckBox()
            ChkPermitirTickets = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ChkPermitirTickets"
            ctrl.Text = "Permitir Impresion de Tickets"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumDesp() As DropDownList
            Dim ctrl As New DropDownList()
            CNumDesp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumDesp"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlChkPermitirFactura() As CheckBox
            Dim ctrl As New CheckBox()
            ChkPermitirFactura = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ChkPermitirFactura"
            ctrl.Text = "Permitir Facturacion de Contado"
            Return ctrl
        End Function

        ''' <summary>
        ''' Item "1" ("Matriz") is preselected, so a new form defaults to that printer type.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim elemento As New ListItem()
            elemento.Value = "1"
            elemento.Selected = True
            elemento.Text = "Matriz"
            Return elemento
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim elemento As New ListItem()
            elemento.Value = "2"
            elemento.Text = "Laser"
            Return elemento
        End Function

        ''' <summary>
        ''' Items are added in this order, so "Matriz" is listed before "Laser".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim elementoMatriz As ListItem = __BuildControl__control3()
            __ctrl.Add(elementoMatriz)
            Dim elementoLaser As ListItem = __BuildControl__control4()
            __ctrl.Add(elementoLaser)
        End Sub

        ''' <summary>
        ''' The list is filled at build time rather than by data binding, so its items exist on
        ''' every request before any handler runs.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoImpresora() As DropDownList
            Dim ctrl As New DropDownList()
            CTipoImpresora = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoImpresora"
            __BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlChkPermitirPV() As CheckBox
            Dim ctrl As New CheckBox()
            ChkPermitirPV = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ChkPermitirPV"
            ctrl.Text = "Permitir Punto de Venta"
            Return ctrl
        End Function

        ''' <summary>
        ''' A plain client-side button that never posts. Its onclick calls the script's ver
        ''' function, which ignores both arguments and toggles the display of the two position
        ''' lists.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnPosicionesAgregadas() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            BtnPosicionesAgregadas = ctrl
            ctrl.ID = "BtnPosicionesAgregadas"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',11);")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "Posiciones Agregadas"
            ctrl.Name = "BtnPosicionesAgregadas"
            CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return ctrl
        End Function

        ''' <summary>
        ''' Leaves CausesValidation at its default, so a click runs every validator above and posts
        ''' only if all pass.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As New Button()
            BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            ctrl.Text = "Aceptar"
            Return ctrl
        End Function

        ''' <summary>
        ''' CausesValidation False lets the user leave the form without filling it in.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctrl As New Button()
            BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            ctrl.Text = "Cancelar"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        ''' <summary>
        ''' A multi-select list showing 15 rows. Options move between this list and PosicionesAut on
        ''' the client through the mover script.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPosicionesDisp() As HtmlSelect
            Dim ctrl As New HtmlSelect()
            PosicionesDisp = ctrl
            ctrl.ID = "PosicionesDisp"
            ctrl.Multiple = True
            ctrl.Size = 15
            ctrl.Name = "PosicionesDisp"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPosicionesAut() As HtmlSelect
            Dim ctrl As New HtmlSelect()
            PosicionesAut = ctrl
            ctrl.ID = "PosicionesAut"
            ctrl.Multiple = True
            ctrl.Size = 15
            ctrl.Name = "PosicionesAut"
            Return ctrl
        End Function

        ''' <summary>
        ''' The form is the single container for every input control; all of its children are added
        ''' in document order, so reordering these calls reorders the rendered HTML.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            ' subm() runs before the browser submits; it has no return value, so the submit always
            ' proceeds.
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctrl
            ' Whitespace literals keep the emitted HTML indented; they carry no behaviour.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            parser.AddParsedSubObject(__BuildControlidenvalidar())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(__BuildControlidenvalidar2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(__BuildControladaptador())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(__BuildControlopcion())
            ' This literal's content comes from the shared string resource, not from an inline
            ' string.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11701, 1003, True))
            ' Opens the layout table; the markup is split across literals so that server controls
            ' can be placed between the fragments.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            parser.AddParsedSubObject(__BuildControlTitulo())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(__BuildControlCNumUsuario())
            ' The row header "Usuario:" precedes LUsuario, and the inner table gets id T1, which
            ' BtnPosicionesAgregadas passes to ver.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            parser.AddParsedSubObject(__BuildControlLUsuario())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Kiosco Selvoto</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(__BuildControlCNumKioscoSelvoto())
            ' Both validators check CNumKioscoSelvoto, despite their names.
            parser.AddParsedSubObject(__BuildControlVNumPosCarga())
            parser.AddParsedSubObject(__BuildControlRENumPosCarga())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>No. ES</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(__BuildControlCNumEs())
            parser.AddParsedSubObject(__BuildControlVNumEs())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(__BuildControlCDescripcion())
            parser.AddParsedSubObject(__BuildControlVDescripcion())
            parser.AddParsedSubObject(__BuildControlREDescripcion())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Serie&nbsp;Facturas 1</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(__BuildControlCSerie1())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Impresora</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(__BuildControlCNumImpresora())
            parser.AddParsedSubObject(__BuildControlVNumImpresora())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Serie&nbsp;Facturas 2</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(__BuildControlCSerie2())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Identificador</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlCIdentificador())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlBtnLeer())
            ' Empty cells pad this row to the four-column layout used by the rows above.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""4""><hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""2"">" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlChkPermitirTickets())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Despachador Comodin</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlCNumDesp())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""2"">" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlChkPermitirFactura())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Tipo de Impresora</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlCTipoImpresora())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""2"">" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(__BuildControlChkPermitirPV())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""4"">&nbsp;</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
            parser.AddParsedSubObject(__BuildControlBtnPosicionesAgregadas())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
            parser.AddParsedSubObject(__BuildControlBtnAceptar())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            parser.AddParsedSubObject(__BuildControlBtnCancelar())
            ' Resource-based literals wrap the two select lists; only the inline arrow buttons
            ' between them are visible as source here.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12704, 2490, True))
            parser.AddParsedSubObject(__BuildControlPosicionesDisp())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15194, 354, True))
            ' Each arrow button calls mover, which moves every selected option from the first list
            ' to the second. Selecting two options in PosicionesDisp and pressing >> moves both
            ' into PosicionesAut.
            parser.AddParsedSubObject(New LiteralControl("<input type=""button"" value=""&gt;&gt;"" onclick=""mover('PosicionesDisp','PosicionesAut');"" /><input type=""button"" value=""&lt;&lt;"" onclick=""mover('PosicionesAut','PosicionesDisp');"" />"))
            parser.AddParsedSubObject(__BuildControlPosicionesAut())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15548, 499, True))
            Return ctrl
        End Function

        ''' <summary>
        ''' InitializeCulture runs before any control is built. The form becomes the page's first
        ''' and only parsed child, which the render method relies on through Controls(0).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_kioscos_alta_kiosco_aspx)
            InitializeCulture()
            Dim formulario As HtmlForm = __BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(formulario)
            ' With a render delegate set, the page renders only through __Render__control1 instead
            ' of rendering its children directly, so the form appears only where that method
            ' renders it.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes everything outside the form: head content, client scripts, the
        ''' permission-dependent menu script, and then the form and the closing tags.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 16047, 431, True)
            ' subm selects every option in PosicionesAut before submitting. A multi-select posts
            ' only its selected options, so with three options moved over but none highlighted,
            ' nothing would be posted without it.
            __w.Write("<script type=""text/javascript"">" & vbCrLf & "function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }" & vbCrLf & "function ver(tabla, n) { var l = [""PosicionesDisp"", ""PosicionesAut""]; for (var i = 0; i < l.length; i++) { var e = document.getElementById(l[i]); e.style.display = e.style.display == ""none"" ? """" : ""none""; } }" & vbCrLf & "function subm() { var s = document.getElementById(""PosicionesAut""); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }" & vbCrLf & "</script>" & vbCrLf)
            Dim opcion130, otraOpcion, permisoVales As Boolean
            Dim comando As SqlCommand
            Dim conexion As SqlConnection
            Dim permisoConfiguracion, permisoConsultaCentro As Boolean
            Dim textoAux As String
            Dim permisoAltaCentro, permisoImportarEmpresas, permisoBajaCentro As Boolean
            ' The user identifier is read from session state under "idenvalidar"; a missing entry
            ' yields Nothing.
            Dim identificador As String = CStr(Session("idenvalidar"))
            conexion = Nothing
            comando = New SqlCommand()
            Dim opcion61, opcion69, permisoAjusteSaldo As Boolean
            Dim lector As SqlDataReader = Nothing
            Dim opcion57, opcion59, permisoReportes As Boolean
            Dim consulta As String
            ' The connection string is taken from application state under "Conexion".
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            consulta = ""
            textoAux = ""
            permisoImportarEmpresas = False
            Dim opcion112 As Boolean
            Dim permisoTransferirDepto As Boolean = False
            otraOpcion = False
            permisoBajaCentro = False
            opcion112 = False
            permisoAltaCentro = False
            permisoConsultaCentro = False
            permisoConfiguracion = False
            permisoAjusteSaldo = False
            opcion57 = False
            opcion59 = False
            opcion61 = False
            permisoReportes = False
            permisoVales = False
            opcion130 = False
            Dim opcion131 As Boolean = False
            opcion69 = False
            ' The connection is created before the Try, so the Finally block can close it without
            ' a null check even when Open throws.
            conexion = New SqlConnection(cadenaConexion)
            Try
            conexion.Open()
            comando.Connection = conexion
            ' The left outer join returns one row per option code the user holds, or a single row
            ' with a null opcion when the user has none. If no user matches, no rows come back and
            ' every flag stays False.
            consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = consulta
            ' A Nothing identifier is sent as an empty string, since a parameter value of Nothing
            ' is not a usable value here.
            comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
            lector = comando.ExecuteReader()
            ' Flags are only ever set to True, never cleared, so the result is the union of all
            ' rows; repeated codes and unknown codes change nothing.
            While lector.Read()
                ' A null opcion becomes an empty string, which matches no case. For example, rows
                ' "91" and "113" set permisoConfiguracion and permisoAltaCentro, and every other
                ' flag stays False.
                Select Case If(Convert.IsDBNull(lector("opcion")), CObj(""), lector("opcion"))
                    Case "12"
                        permisoImportarEmpresas = True
                    Case "69"
                        opcion69 = True
                    Case "95"
                        permisoTransferirDepto = True
                    Case "91"
                        permisoConfiguracion = True
                    Case "111"
                        permisoBajaCentro = True
                    Case "112"
                        opcion112 = True
                    Case "113"
                        permisoAltaCentro = True
                    Case "114"
                        permisoConsultaCentro = True
                    Case "57"
                        opcion57 = True
                    Case "59"
                        opcion59 = True
                    Case "61"
                        opcion61 = True
                    Case "63"
                        permisoReportes = True
                    Case "137"
                        permisoVales = True
                    Case "130"
                        opcion130 = True
                    Case "131"
                        opcion131 = True
                    Case "107"
                        permisoAjusteSaldo = True
                End Select
            End While
            Finally
                ' The reader is Nothing when Open or ExecuteReader fails, so it is closed only
                ' when it exists; the connection is always closed.
                If lector IsNot Nothing Then lector.Close()
                conexion.Close()
            End Try
            ' Loads the menu library script and opens an inline script block. Every __w.Write
            ' below adds an aI call to that block, until it is closed further down.
            Me.WriteUTF8ResourceString(__w, 16478, 2017, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            ' Each aI argument is a semicolon-separated list of key=value settings. Configuration
            ' gets a top-level entry with an image; option code 91 also controls the Facturacion
            ' entry a few lines below.
            If permisoConfiguracion Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If permisoReportes Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            ' Centros Selvoto always appears at the top level. Its entries below each depend on
            ' their own permission.
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            ' Same flag as the Configuracion entry above, so both entries appear or are hidden
            ' together.
            If permisoConfiguracion Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If permisoVales Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 18495, 1846, True)
            ' Entries are written between resource blocks, so their position among these writes
            ' decides where they fall in the script. Keep new entries beside related ones.
            If permisoAltaCentro Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If permisoBajaCentro Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If permisoConsultaCentro Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            ' Modification shares the Alta permission (code 113), and the listing URL carries
            ' opcion=113 to tell the listing page which action to take.
            If permisoAltaCentro Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            ' Shown when the user holds any centro permission. A user with only code 114
            ' (consulta) gets Consulta and Usuarios Remotos but not Alta, Baja or Modificacion.
            If permisoAltaCentro Or permisoBajaCentro Or permisoConsultaCentro Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 20341, 736, True)
            ' Codes 95 and 12 each add one administration entry.
            If permisoTransferirDepto Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If permisoImportarEmpresas Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            ' Code 112 and Configuracion each enable a fixed block taken from the string resource
            ' rather than an inline aI call.
            If opcion112 Then
                Me.WriteUTF8ResourceString(__w, 21077, 567, True)
            End If
            If permisoConfiguracion Then
                Me.WriteUTF8ResourceString(__w, 21644, 321, True)
            End If
            ' A single permission, code 107, adds two entries.
            If permisoAjusteSaldo Then
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            ' Closes the inline menu script opened after the menu library include.
            __w.Write(vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 21965, 1140, False)
            Me.WriteUTF8ResourceString(__w, 23105, 297, True)
            ' Controls(0) is the form added in __BuildControlTree. Rendering it here places the
            ' whole form after the menu script; any control inserted before the form in the tree
            ' would break this index.
            parameterContainer.Controls(0).RenderControl(__w)
            ' The document's closing tags are written after the form, so nothing may be rendered
            ' after this line.
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so posted values containing markup are rejected when
            ' the request collections are first read.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1291869345
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
