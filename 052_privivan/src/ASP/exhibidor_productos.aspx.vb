' Builds a page whose form holds hidden fields, validated exhibitor-number and description inputs,
' a drop-down bound to NumEs/Siglas, and two multi-select product lists that client script moves
' options between. FrameworkInitialize builds the control tree on every instance, assigning each
' new control to a field inherited from the base page so that base code works on the same objects.
' It also installs a render delegate that replaces default output. At render time that delegate
' reads the user's option codes from the database via a session value, turns them into Boolean
' flags, and writes menu script calls only for the permitted entries. It then renders the form
' last.
Imports privivan
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' This page builds the exhibitor form and a top menu filtered by the user's authorized
    ''' options. The control fields it assigns are declared in privivan.exhibidor_productos.
    ''' </summary>
    <CompilerGlobalScope()>
    Public Class gasolinera_configuracion_exhibidoresproductos_exhibidor_productos_aspx
        Inherits privivan.exhibidor_productos
        Implements IHttpAsyncHandler

        ''' <summary>
        ''' Shared across every instance of this page type, so the dependency list below is built by
        ''' the first constructed instance and reused by all later ones.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency list; FrameworkInitialize adds it to each instance, so it
        ''' must be filled before that runs.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/exhibidoresproductos/exhibidor_productos.aspx"
            ' Only the first instance enters this block; later constructions skip straight to the
            ' per-instance settings below.
            If Not __initialized Then
                __stringResource = Nothing
                ' The upper bound 5 gives six slots, indices 0 to 5, matching the six paths
                ' assigned next.
                Dim dependencias(5) As String
                dependencias(0) = "~/gasolinera/configuracion/exhibidoresproductos/exhibidor_productos.aspx"
                dependencias(1) = "~/comunes/sql.aspx"
                dependencias(2) = "~/comunes/sql.aspx.vb"
                dependencias(3) = "~/gasolinera/configuracion/exhibidoresproductos/exhibidor_productos.aspx.vb"
                dependencias(4) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencias(5) = "~/comunes/idents.asp"
                ' The wrapped form is kept rather than the raw array, because
                ' AddWrappedFileDependencies in FrameworkInitialize expects it.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencias)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds and is set again by every instance, because it
            ' is not inside the first-instance block.
            Me.Server.ScriptTimeout = 30000000
            ' AspCompatMode runs the request on a single-threaded apartment thread, which lets
            ' apartment-threaded COM components be called from the page.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of handlers such as Page_Load, so any page
        ''' event handler must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            ' Each builder assigns the control to the inherited field before configuring it, so
            ' the field and the tree entry are one and the same object.
            Dim ctl As New HtmlInputHidden()
            Me.idenvalidar = ctl
            ' The type attribute is written explicitly, so the rendered input carries
            ' type="hidden".
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "idenvalidar"
            ' Name sets the key under which the value is posted; the render method separately
            ' reads a session entry with the same key, and the two are different stores.
            ctl.Name = "idenvalidar"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.idenvalidar2 = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "idenvalidar2"
            ctl.Name = "idenvalidar2"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.adaptador = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "adaptador"
            ctl.Name = "adaptador"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.opcion = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "opcion"
            ctl.Name = "opcion"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctl As New Label()
            Me.Titulo = ctl
            ' The theme skin is applied before ID and the other properties are set, so any value
            ' assigned afterwards overrides the skin.
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Titulo"
            Dim parser As IParserAccessor = ctl
            ' A Label given a single literal child takes that text as its Text, so the title
            ' renders as plain label text.
            parser.AddParsedSubObject(New LiteralControl(" Exhibidor de Productos"))
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctl As New TextBox()
            Me.CNumUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumUsuario"
            ctl.Columns = 1
            ' An invisible TextBox renders no input element, so its Text cannot be posted by the
            ' browser and can only carry over between postbacks through view state.
            ctl.Visible = False
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumExhibidorProductosAnt() As TextBox
            Dim ctl As New TextBox()
            Me.CNumExhibidorProductosAnt = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumExhibidorProductosAnt"
            ctl.Visible = False
            ctl.Columns = 1
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumEsAnt() As TextBox
            Dim ctl As New TextBox()
            Me.CNumEsAnt = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumEsAnt"
            ctl.Visible = False
            ctl.Columns = 1
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctl As New Label()
            Me.LUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LUsuario"
            ctl.CssClass = "Labels"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumExhibidorProductos() As TextBox
            Dim ctl As New TextBox()
            Me.CNumExhibidorProductos = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumExhibidorProductos"
            ctl.Columns = 40
            ' Columns only sets the display width of 40 characters; MaxLength limits typing to 20
            ' characters in the browser.
            ctl.MaxLength = 20
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVCNumExhibidorProductos() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            Me.VCNumExhibidorProductos = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "VCNumExhibidorProductos"
            ' ControlToValidate is resolved by ID within the same naming container, so renaming
            ' the TextBox requires changing this string too.
            ctl.ControlToValidate = "CNumExhibidorProductos"
            ctl.ErrorMessage = "*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRENumExhibidorProductos() As RegularExpressionValidator
            Dim ctl As New RegularExpressionValidator()
            Me.RENumExhibidorProductos = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "RENumExhibidorProductos"
            ctl.ControlToValidate = "CNumExhibidorProductos"
            ctl.ErrorMessage = "Error"
            ' The whole input must match, so "123" passes and "12a" fails. An empty box is not
            ' checked by this validator, which is why it is paired with the RequiredFieldValidator
            ' above.
            ctl.ValidationExpression = "\d*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As DropDownList
            Dim ctl As New DropDownList()
            Me.CNumEs = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumEs"
            ' Items exist only after a DataBind on rows that carry these columns: each row's NumEs
            ' becomes an option value and its Siglas the visible text.
            ctl.DataValueField = "NumEs"
            ctl.DataTextField = "Siglas"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVNumEs() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            Me.VNumEs = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "VNumEs"
            ' For a DropDownList this validator compares the selected value with an empty
            ' InitialValue, so an empty list, or an item whose value is empty, fails with "*".
            ctl.ControlToValidate = "CNumEs"
            ctl.ErrorMessage = "*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctl As New TextBox()
            Me.CDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CDescripcion"
            ctl.Columns = 40
            ctl.MaxLength = 20
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            Me.VDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "VDescripcion"
            ctl.ControlToValidate = "CDescripcion"
            ctl.ErrorMessage = "*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctl As New RegularExpressionValidator()
            Me.REDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "REDescripcion"
            ctl.ControlToValidate = "CDescripcion"
            ctl.ErrorMessage = "Error"
            ' The first character class also contains a literal "[" along with letters, accented
            ' vowels, digits and _ . - # @ +, and \s* admits spaces. So "Pan dulce #2" passes,
            ' while "a,b" fails because a comma is in neither the class nor \s.
            ctl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnProductosAgregadas() As HtmlInputButton
            Dim ctl As New HtmlInputButton()
            Me.BtnProductosAgregadas = ctl
            ctl.ID = "BtnProductosAgregadas"
            ' The ver function in the page script toggles the display of both product lists and
            ' does not use either of the arguments passed here.
            CType(ctl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',5);")
            CType(ctl, IAttributeAccessor).SetAttribute("type", "button")
            ' Value sets the button caption; this plain HTML button never posts back and only runs
            ' its client script.
            ctl.Value = "Productos Agregados"
            ctl.Name = "BtnProductosAgregadas"
            CType(ctl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctl As New Button()
            Me.BtnAceptar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnAceptar"
            ctl.Width = New Unit(70.0, UnitType.Pixel)
            ctl.Text = "Aceptar"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctl As New Button()
            Me.BtnCancelar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnCancelar"
            ctl.Width = New Unit(70.0, UnitType.Pixel)
            ctl.Text = "Cancelar"
            ' With CausesValidation off, Cancel posts back without running any of the validators,
            ' so empty or invalid fields do not block it.
            ctl.CausesValidation = False
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlProductosDisp() As HtmlSelect
            Dim ctl As New HtmlSelect()
            Me.ProductosDisp = ctl
            ctl.ID = "ProductosDisp"
            ' Multiple together with Size 15 renders a list box that shows 15 rows. Browsers post
            ' only the selected options of such a list, which is why subm selects all of
            ' ProductosAut before submit.
            ctl.Multiple = True
            ctl.Size = 15
            ctl.Name = "ProductosDisp"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlProductosAut() As HtmlSelect
            Dim ctl As New HtmlSelect()
            Me.ProductosAut = ctl
            ctl.ID = "ProductosAut"
            ctl.Multiple = True
            ctl.Size = 15
            ctl.Name = "ProductosAut"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctl As New HtmlForm()
            Me.forma = ctl
            ctl.ID = "forma"
            ctl.Name = "forma"
            ' subm marks every option in ProductosAut as selected, so the whole authorized list is
            ' posted rather than only the options the user had highlighted.
            CType(ctl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctl
            ' Children are rendered in the order they are added, so these whitespace literals and
            ' controls must keep this sequence to reproduce the markup layout.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim ctlIdenvalidar As HtmlInputHidden = Me.__BuildControlidenvalidar()
            parser.AddParsedSubObject(ctlIdenvalidar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlIdenvalidar2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(ctlIdenvalidar2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlAdaptador As HtmlInputHidden = Me.__BuildControladaptador()
            parser.AddParsedSubObject(ctlAdaptador)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlOpcion As HtmlInputHidden = Me.__BuildControlopcion()
            parser.AddParsedSubObject(ctlOpcion)
            ' Pulls a literal block from the page's string resource by offset and length instead
            ' of building it from an inline string.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19938, 1003, True))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(ctlTitulo)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            ' The three hidden TextBoxes sit in the same cell and produce no markup of their own,
            ' so they do not change the table layout.
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctlCNumUsuario)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlCNumExhibidorProductosAnt As TextBox = Me.__BuildControlCNumExhibidorProductosAnt()
            parser.AddParsedSubObject(ctlCNumExhibidorProductosAnt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlCNumEsAnt As TextBox = Me.__BuildControlCNumEsAnt()
            parser.AddParsedSubObject(ctlCNumEsAnt)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctlLUsuario)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "No. Exhibidor</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlCNumExhibidorProductos As TextBox = Me.__BuildControlCNumExhibidorProductos()
            parser.AddParsedSubObject(ctlCNumExhibidorProductos)
            ' Both validators are added after the TextBox they check; each shows its own
            ' ErrorMessage next to the field when it fails.
            Dim ctlVCNumExhibidorProductos As RequiredFieldValidator = Me.__BuildControlVCNumExhibidorProductos()
            parser.AddParsedSubObject(ctlVCNumExhibidorProductos)
            Dim ctlRENumExhibidorProductos As RegularExpressionValidator = Me.__BuildControlRENumExhibidorProductos()
            parser.AddParsedSubObject(ctlRENumExhibidorProductos)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>No. ES</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlCNumEs As DropDownList = Me.__BuildControlCNumEs()
            parser.AddParsedSubObject(ctlCNumEs)
            Dim ctlVNumEs As RequiredFieldValidator = Me.__BuildControlVNumEs()
            parser.AddParsedSubObject(ctlVNumEs)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Descripcion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlCDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(ctlCDescripcion)
            Dim ctlVDescripcion As RequiredFieldValidator = Me.__BuildControlVDescripcion()
            parser.AddParsedSubObject(ctlVDescripcion)
            Dim ctlREDescripcion As RegularExpressionValidator = Me.__BuildControlREDescripcion()
            parser.AddParsedSubObject(ctlREDescripcion)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2"">"))
            Dim ctlBtnProductosAgregadas As HtmlInputButton = Me.__BuildControlBtnProductosAgregadas()
            parser.AddParsedSubObject(ctlBtnProductosAgregadas)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2"">"))
            Dim ctlBtnAceptar As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(ctlBtnAceptar)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            Dim ctlBtnCancelar As Button = Me.__BuildControlBtnCancelar()
            parser.AddParsedSubObject(ctlBtnCancelar)
            ' The resource literal goes between Cancel and the first list, so the list markup
            ' lands inside whatever structure that block opens.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20941, 2393, True))
            Dim ctlProductosDisp As HtmlSelect = Me.__BuildControlProductosDisp()
            parser.AddParsedSubObject(ctlProductosDisp)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23334, 354, True))
            ' Each click of these buttons moves every selected option from the source list to the
            ' target. The mover loop relies on appendChild removing the option from its source,
            ' which drops selectedIndex to -1 once nothing is left selected.
            parser.AddParsedSubObject(New LiteralControl("<input type=""button"" value=""&gt;&gt;"" onclick=""mover('ProductosDisp','ProductosAut');"" /><input type=""button"" value=""&lt;&lt;"" onclick=""mover('ProductosAut','ProductosDisp');"" />"))
            Dim ctlProductosAut As HtmlSelect = Me.__BuildControlProductosAut()
            parser.AddParsedSubObject(ctlProductosAut)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23688, 499, True))
            ' The finished form is returned so that __BuildControlTree can make it the page's
            ' single parsed child.
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_exhibidoresproductos_exhibidor_productos_aspx)
            ' Culture is set before any control is created, so culture-dependent setup during the
            ' build already sees it.
            Me.InitializeCulture()
            Dim formulario As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(formulario)
            ' After this call the page renders through __Render__control1 instead of rendering its
            ' children directly, so the form appears only where that method renders it.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page shell in this order: a resource block, the client helper script, a
        ''' database lookup of the user's options, the menu script built from those options, further
        ''' resource blocks, and finally the form.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 24187, 431, True)
            ' mover, ver and subm are the client functions referenced by the list buttons, the
            ' toggle button and the form's onsubmit.
            __w.Write("<script type=""text/javascript"">" & vbCrLf & "function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }" & vbCrLf & "function ver(tabla, n) { var l = [""ProductosDisp"", ""ProductosAut""]; for (var i = 0; i < l.length; i++) { var e = document.getElementById(l[i]); e.style.display = e.style.display == ""none"" ? """" : ""none""; } }" & vbCrLf & "function subm() { var s = document.getElementById(""ProductosAut""); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }" & vbCrLf & "</script>" & vbCrLf)
            Dim op130, sinUso, op137 As Boolean
            Dim comando As SqlCommand
            Dim conexion As SqlConnection
            Dim op91, op114 As Boolean
            Dim texto As String
            Dim op113, op12, op111 As Boolean
            ' The lookup is keyed on this session value; a different session value gives a
            ' different set of menu entries.
            Dim identificador As String = CStr(Session("idenvalidar"))
            conexion = Nothing
            comando = New SqlCommand()
            Dim op61, op69, op107 As Boolean
            Dim lector As SqlDataReader = Nothing
            Dim op57, op59, op63 As Boolean
            Dim sql As String
            ' The connection string is read from application state under "Conexion" on every
            ' render.
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            sql = ""
            texto = ""
            op12 = False
            Dim op112 As Boolean
            ' Every flag starts False and becomes True only when a matching option row is read, so
            ' a user with no rows sees only the unconditional menu entries.
            Dim op95 As Boolean = False
            sinUso = False
            op111 = False
            op112 = False
            op113 = False
            op114 = False
            op91 = False
            op107 = False
            op57 = False
            op59 = False
            op61 = False
            op63 = False
            op137 = False
            op130 = False
            Dim op131 As Boolean = False
            op69 = False
            conexion = New SqlConnection(cadenaConexion)
            Try
            conexion.Open()
            comando.Connection = conexion
            ' The left outer join still returns a row for a user who has no authorized options,
            ' with a null opcion column.
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = sql
            ' The identifier is passed as a parameter, so its text is never spliced into the SQL
            ' string.
            comando.Parameters.AddWithValue("@identificador", identificador)
            lector = comando.ExecuteReader()
            While lector.Read()
                ' Convert.ToString turns a DBNull opcion into an empty string that matches no
                ' Case, leaving every flag False. A code appearing twice only sets its flag again,
                ' and codes not listed here are ignored.
                Select Case Convert.ToString(lector("opcion"))
                    Case "12"
                        op12 = True
                    Case "69"
                        op69 = True
                    Case "95"
                        op95 = True
                    Case "91"
                        op91 = True
                    Case "111"
                        op111 = True
                    Case "112"
                        op112 = True
                    Case "113"
                        op113 = True
                    Case "114"
                        op114 = True
                    Case "57"
                        op57 = True
                    Case "59"
                        op59 = True
                    Case "61"
                        op61 = True
                    Case "63"
                        op63 = True
                    Case "137"
                        op137 = True
                    Case "130"
                        op130 = True
                    Case "131"
                        op131 = True
                    Case "107"
                        op107 = True
                End Select
            End While
            Finally
            ' The Finally closes the reader before its connection even if Open or the query
            ' throws. The exception still propagates, so nothing after this block is written for
            ' that request.
            If lector IsNot Nothing Then lector.Close()
            conexion.Close()
            End Try
            Me.WriteUTF8ResourceString(__w, 24618, 2017, True)
            ' menu.asp is loaded first because the aI calls that follow, each adding one menu item
            ' in the order it is written, depend on it.
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            ' Option code 91 controls three separate outputs here: this item, the Facturacion item
            ' and a resource block further down.
            If op91 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If op63 Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            ' This item is written for every user, whatever options they hold.
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If op91 Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If op137 Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            ' Resource blocks are interleaved with the conditional aI calls, so the order of
            ' writes decides where each item appears in the menu.
            Me.WriteUTF8ResourceString(__w, 26635, 1846, True)
            ' Option code 113 controls both the Alta entry and the Modificacion entry below.
            If op113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If op111 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If op114 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If op113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            ' Written once if the user holds any of codes 113, 111 or 114. For example, a user
            ' with only 114 gets Consulta and this entry, but neither Alta nor Baja.
            If op113 Or op111 Or op114 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 28481, 736, True)
            If op95 Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If op12 Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            If op112 Then
                ' For code 112 the menu lines come from a resource block rather than an inline
                ' string.
                Me.WriteUTF8ResourceString(__w, 29217, 567, True)
            End If
            If op91 Then
                Me.WriteUTF8ResourceString(__w, 29784, 321, True)
            End If
            If op107 Then
                ' One flag adds two consecutive menu items in a single write.
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            ' Closes the script element opened before the first aI call; every conditional write
            ' must come before this line.
            __w.Write(vbCrLf & "</script>")
            ' The last argument is False here, unlike the other resource writes, because this
            ' block is flagged as not ASCII-only and so must be written as UTF-8.
            Me.WriteUTF8ResourceString(__w, 30105, 1140, False)
            Me.WriteUTF8ResourceString(__w, 31245, 296, True)
            ' Controls(0) is the form, the only child __BuildControlTree adds to the page;
            ' rendering it here places the form after the menu script.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base setup must run first; the resource pointer is then set before the tree is
            ' built because the resource-based literals read from it.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Registers the shared dependency list for this instance; it relies on the constructor
            ' having filled __fileDependencies.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked for
            ' dangerous markup when they are first read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value the framework uses to identify this page type, for example when
            ' checking posted view state; changing it makes view state from existing pages fail
            ' that check.
            Return -1618320381
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            ' Hands the request to the page's built-in asynchronous pipeline together with the
            ' completion callback and state.
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            ' Completes the asynchronous request begun in BeginProcessRequest using the same
            ' IAsyncResult.
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Runs the standard synchronous page lifecycle; every step of building and rendering
            ' described above happens inside this call.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
