Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    ''' <summary>
    ''' This page class extends privivan.alta_producto and handles requests asynchronously through
    ''' the ASP compatibility path.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_administracion_productos_alta_producto_aspx
        Inherits privivan.alta_producto
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' These shared fields are filled once per type by the first instance and then reused by
        ''' every later instance.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Shared by every instance of the page type. It is assigned in the first constructor and
        ''' passed to SetStringResourcePointer in FrameworkInitialize; every
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString call then reads its chunk
        ''' by offset and length from the pointer set there.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Built once from the dependency paths by GetWrappedFileDependencies, then attached to
        ''' each new instance in FrameworkInitialize through AddWrappedFileDependencies. The
        ''' wrapping is done only for the first instance, while every request still registers the
        ''' same dependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs for every request, since each request gets a new page instance. The virtual path,
        ''' script timeout and compatibility mode are applied every time. The shared dependency list
        ''' is filled only on the first pass through the __initialized check.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' This is the same string as dependencies(0) below, so the page's own markup file is
            ' both its identity and one of the files whose change invalidates it.
            Me.AppRelativeVirtualPath = "~/gasolinera/administracion/productos/alta_producto.aspx"
            ' Because __initialized is Shared, the check is per type and not per instance. The
            ' first constructor takes this branch, and every later instance reuses
            ' __fileDependencies as built.
            If Not __initialized Then
                __stringResource = Nothing
                ' The array bound is the last index, so this array holds seven entries. Adding a
                ' dependency means raising the bound.
                Dim dependencies(6) As String
                dependencies(0) = "~/gasolinera/administracion/productos/alta_producto.aspx"
                ' The sql page is listed with its code-behind, and this page is listed with its
                ' own. An edit to either side of a pair invalidates the compiled result.
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/administracion/productos/alta_producto.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba.aspx"
                ' The .asp include files are tracked by path like the .aspx files, so editing one
                ' of them also invalidates this page.
                dependencies(5) = "~/comunes/arriba.asp"
                dependencies(6) = "~/comunes/idents.asp"
                ' The page is tied to these files, so a change to any of them invalidates the
                ' compiled page.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after __fileDependencies is assigned, so by the order of these
                ' statements any instance that sees True finds the wrapped list already in place.
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds.
            Me.Server.ScriptTimeout = 30000000
            ' AspCompatMode makes the request run on a single-threaded apartment thread.
            ' BeginProcessRequest below relies on this.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' With False, handlers are not wired by method name, so page events must be connected with
        ''' Handles or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Creates the hidden input idenvalidar and stores it in the inherited field of the same
        ''' name before returning it, so base-class code works with this exact object. ID and Name
        ''' are both idenvalidar, so the posted form key matches the server ID. A session entry with
        ''' the same name is read in __Render__control1, but this class never links the two.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.idenvalidar = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern as __BuildControlidenvalidar, for idenvalidar2: build, store in the
        ''' inherited field, set the type, ID and Name, and return. Keeping ID and Name equal is
        ''' what lets the posted value be matched to this control on postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern, for the hidden input adaptador. This class never reads or writes its
        ''' value. It only carries whatever the browser or the inherited page puts in it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern, for the hidden input opcion. The menu URLs written in __Render__control1
        ''' carry an opcion query value, which is a separate channel from this posted form field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the title label. Unlike the other web controls here, its ID is set after
        ''' ApplyStyleSheetSkin, and its text comes from a parsed literal child, not from the Text
        ''' property. A Label with child controls renders those children, and assigning Text later
        ''' from code clears them and replaces the title.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Me.Titulo = ctrl
            ' ApplyStyleSheetSkin applies the theme's skin before the properties below are set, so
            ' those explicit values win.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            ' The leading space is part of the literal, so it renders before the words of the
            ' title.
            parser.AddParsedSubObject(New LiteralControl(" Alta de Productos"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds CProducto, a text box that never reaches the browser. Together with CNumUsuario,
        ''' it gives code in the inherited page a place to keep values across postbacks without
        ''' showing them. Nothing in this class fills or reads it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto() As TextBox
            Dim ctrl As New TextBox()
            Me.CProducto = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CProducto"
            ' A control with Visible False is not rendered. Its Text lives only in view state and
            ' is never posted by the browser.
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Same as CProducto: a hidden, one-column text box whose value can only be set and read on
        ''' the server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' The user label sits in the header row of the Datos Generales table, right after the text
        ''' Usuario:. It starts empty, so a name appears only if code outside this builder sets its
        ''' Text. The CssClass value names a class in the page's style sheet.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        ''' <summary>
        ''' Product code input. Columns 20 makes the box wider than the 15 characters that MaxLength
        ''' lets the browser accept, so a full-length code stays visible while typing.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCCodigo() As TextBox
            Dim ctrl As New TextBox()
            Me.CCodigo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCodigo"
            ctrl.Columns = 20
            ' MaxLength is enforced only by the browser. The server still receives whatever is
            ' posted.
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        ''' <summary>
        ''' Required check for CCodigo. It is added to the form right after the text box, so its '*'
        ''' renders in the same table cell, beside the field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVCodigo() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.VCodigo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VCodigo"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CCodigo"
            Return ctrl
        End Function

        ''' <summary>
        ''' Format check for CCodigo, added right after VCodigo in the same cell. Both validators
        ''' point at the same control, and both must pass for the page to be valid.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRECodigo() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.RECodigo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RECodigo"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CCodigo"
            ' A regular expression validator must match the whole value, so only letters, digits
            ' and underscore pass. An empty value skips this check, which is why VCodigo is
            ' needed.
            ctrl.ValidationExpression = "(\d*\w*)*"
            Return ctrl
        End Function

        ''' <summary>
        ''' Price input. MaxLength 10 limits typing to ten characters, enough for values such as
        ''' 5600.99 or 1234567.89.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCPrecio() As TextBox
            Dim ctrl As New TextBox()
            Me.CPrecio = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPrecio"
            ctrl.Columns = 13
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        ''' <summary>
        ''' Required check for CPrecio. An empty price would otherwise pass REPrecio, because range
        ''' checks skip empty input.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVPrecio() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.VPrecio = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VPrecio"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CPrecio"
            Return ctrl
        End Function

        ''' <summary>
        ''' Range check for CPrecio, placed after VPrecio in the same cell. A value that cannot be
        ''' read as a number fails it, so text such as 12a is rejected, while 5600.99 converts and
        ''' falls inside the bounds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlREPrecio() As RangeValidator
            Dim ctrl As New RangeValidator()
            Me.REPrecio = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REPrecio"
            ' The error text is a sample of the expected price format rather than a message.
            ctrl.ErrorMessage = "5600.99"
            ctrl.ControlToValidate = "CPrecio"
            ' The values are compared as Double. The bounds are the range of the SQL Server money
            ' type, and MaxLength 10 keeps typed input far inside them.
            ctrl.Type = ValidationDataType.Double
            ctrl.MaximumValue = "922337203685477.5807"
            ctrl.MinimumValue = "-922337203685477.5807"
            Return ctrl
        End Function

        ''' <summary>
        ''' Description input: 20 columns are shown, and the browser accepts up to 35 characters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As New TextBox()
            Me.CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 20
            ctrl.MaxLength = 35
            Return ctrl
        End Function

        ''' <summary>
        ''' Required check for CDescripcion, rendered in the same cell as the field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CDescripcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' Format check for CDescripcion, added after VDescripcion. The pattern lets whitespace
        ''' through with \s, so a multi-word description such as Aceite Motor passes as long as
        ''' every other character fits the bracketed class or \d.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CDescripcion"
            ' This expression is also used for CUnidad. Keep the two in step.
            ctrl.ValidationExpression = "([[a-zA-Z_.-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*"
            Return ctrl
        End Function

        ''' <summary>
        ''' Unit input, the same size as CPrecio: 13 columns wide and at most 10 characters. No
        ''' required check is attached to it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCUnidad() As TextBox
            Dim ctrl As New TextBox()
            Me.CUnidad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CUnidad"
            ctrl.Columns = 13
            ctrl.MaxLength = 10
            ' The 22.0R literal is a Double, as the Unit constructor that takes a value and a
            ' UnitType expects. It renders as a pixel height in the control's style.
            ctrl.Height = New Unit(22.0R, UnitType.Pixel)
            Return ctrl
        End Function

        ''' <summary>
        ''' Its ControlToValidate is CUnidad, the text box of the Unidad cell where this validator
        ''' is placed, after a whitespace literal.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion0() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.REDescripcion0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion0"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CUnidad"
            ' CUnidad has no RequiredFieldValidator, and an empty value skips a regular expression
            ' validator, so an empty unit is accepted.
            ctrl.ValidationExpression = "([[a-zA-Z_.-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*"
            Return ctrl
        End Function

        ''' <summary>
        ''' The image file input is an HTML control, so unlike the web controls it has no
        ''' ApplyStyleSheetSkin call. ID and Name are both Archivo, which is the key under which the
        ''' browser posts the file.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlArchivo() As HtmlInputFile
            Dim ctrl As New HtmlInputFile()
            Me.Archivo = ctrl
            ctrl.ID = "Archivo"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "file")
            ctrl.Name = "Archivo"
            Return ctrl
        End Function

        ''' <summary>
        ''' Checkbox in the second cell of the Imagen row. The web control renders its Text as a
        ''' label next to the box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlChkAsignarDespachadores() As CheckBox
            Dim ctrl As New CheckBox()
            Me.ChkAsignarDespachadores = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ChkAsignarDespachadores"
            ' The checkbox starts checked, so the product is assigned to all dispatchers unless
            ' staff clear it.
            ctrl.Checked = True
            ctrl.Text = "Asignar a Todos los Despachadores"
            Return ctrl
        End Function

        ''' <summary>
        ''' Each of the four item builders only creates and returns a new ListItem without touching
        ''' the page. __BuildControl__control2 adds them to CTipo.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim item As New ListItem()
            ' The values 0 to 3 are what the server reads back as the product type. Productos is
            ' marked as the initial selection.
            item.Value = "0"
            item.Selected = True
            item.Text = "Productos"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            item.Value = "1"
            item.Text = "Combustibles"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Value = "2"
            item.Text = "Vales"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            item.Value = "3"
            item.Text = "Servicios"
            Return item
        End Function

        ''' <summary>
        ''' Fills the CTipo item collection in the order Productos, Combustibles, Vales, Servicios.
        ''' The order of the Add calls sets the display order, and it keeps each value equal to the
        ''' item's index, 0 to 3. Reordering the calls changes the indexes but not the values.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim itemProductos As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(itemProductos)
            Dim itemCombustibles As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(itemCombustibles)
            Dim itemVales As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(itemVales)
            Dim itemServicios As ListItem = Me.__BuildControl__control6()
            __ctrl.Add(itemServicios)
        End Sub

        ''' <summary>
        ''' Product type list. Its items come from the builders on every request, not from data
        ''' binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCTipo() As DropDownList
            Dim ctrl As New DropDownList()
            Me.CTipo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipo"
            ' Changing the type posts the page back at once. The voucher-format controls below
            ' start hidden.
            ctrl.AutoPostBack = True
            ' The items are added to ctrl.Items after AutoPostBack is set. The list is complete
            ' before the control is returned and added to the form.
            Me.__BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption label for the inventory row. Its text comes from a literal child, and the style
        ''' attribute is set as raw text and rendered as written.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLManejoInventari() As Label
            Dim ctrl As New Label()
            Me.LManejoInventari = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LManejoInventari"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Manejo Inventario"))
            Return ctrl
        End Function

        ''' <summary>
        ''' A second, bold label in the next cell, placed before the Si/No list. It starts with no
        ''' text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLManejoInventario() As Label
            Dim ctrl As New Label()
            Me.LManejoInventario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LManejoInventario"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        ''' <summary>
        ''' These values are separate from the product-type values: here 1 means Si and 0 means No.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As New ListItem()
            ' Si is listed first and nothing is marked selected, so Si (value 1) is the default.
            item.Value = "1"
            item.Text = "Si"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "No"
            Return item
        End Function

        ''' <summary>
        ''' Adds Si first and then No. With no item marked Selected, the list shows the first one
        ''' added.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As ListItemCollection)
            Dim itemSi As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(itemSi)
            Dim itemNo As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(itemNo)
        End Sub

        ''' <summary>
        ''' Inventory Si/No list. Unlike CTipo, it does not post back when changed, so its choice is
        ''' sent only with the next submit of the whole form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCManejoInventario() As DropDownList
            Dim ctrl As New DropDownList()
            Me.CManejoInventario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CManejoInventario"
            Me.__BuildControl__control7(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption for the voucher-format row, hidden from the start like LFormatoVales and
        ''' CFormatoVales, so the cell renders empty until code makes them visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLFormatoVale() As Label
            Dim ctrl As New Label()
            Me.LFormatoVale = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFormatoVale"
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Formato Vale"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Bold label in the same cell as CFormatoVales, also hidden from the start and with no
        ''' text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLFormatoVales() As Label
            Dim ctrl As New Label()
            Me.LFormatoVales = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFormatoVales"
            ctrl.Visible = False
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Voucher-format list with no items of its own. It stays empty and hidden until data is
        ''' bound. After DataBind, each row's NumFormatoVale becomes an item value and its
        ''' Descripcion becomes the text shown.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCFormatoVales() As DropDownList
            Dim ctrl As New DropDownList()
            Me.CFormatoVales = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CFormatoVales"
            ctrl.Visible = False
            ' The data bound to this list must supply the NumFormatoVale and Descripcion columns.
            ctrl.DataValueField = "NumFormatoVale"
            ctrl.DataTextField = "Descripcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' No click handler is attached here. Since SupportAutoEvents is False, a handler has to be
        ''' wired with Handles or AddHandler. The button causes validation by default: in the
        ''' browser, failing validators block the submit, and on the server Page.Validate runs
        ''' before the Click event, which still fires, so a handler must check IsValid.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As New Button()
            Me.BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Text = "Aceptar"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the form and its entire body. Each AddParsedSubObject call appends one child, so
        ''' the sequence of literals and controls below is exactly the order in which they render.
        ''' Moving a builder call moves that control in the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            ' subm() is not defined in the form markup. It is written out in the page head by
            ' __Render__control1.
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctrl
            ' The whitespace literals reproduce the indentation of the markup. They render as text
            ' but have no visible effect.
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
            ' The numbers are an offset and a length into the page's string resource, so they must
            ' match that resource exactly.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11747, 1003, True))
            ' Opens the main layout table. Its first row holds the centered Titulo label.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(ctlTitulo)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlCProducto As TextBox = Me.__BuildControlCProducto()
            parser.AddParsedSubObject(ctlCProducto)
            ' &nbsp; separates the two hidden text boxes. Since both are invisible, only the space
            ' reaches the browser.
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctlCNumUsuario)
            ' Opens the blue Datos Generales table. The header row ends with the text Usuario:,
            ' which LUsuario follows.
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctlLUsuario)
            ' Opens the inner table T1, where each field is laid out as a caption cell followed by
            ' an input cell.
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Codigo</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' Each input is followed by its validators in the same cell, so their messages appear
            ' beside the field they check.
            Dim ctlCCodigo As TextBox = Me.__BuildControlCCodigo()
            parser.AddParsedSubObject(ctlCCodigo)
            Dim ctlVCodigo As RequiredFieldValidator = Me.__BuildControlVCodigo()
            parser.AddParsedSubObject(ctlVCodigo)
            Dim ctlRECodigo As RegularExpressionValidator = Me.__BuildControlRECodigo()
            parser.AddParsedSubObject(ctlRECodigo)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Precio</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The price cell has the same layout as the code cell: the text box, then its required
            ' check, then its range check.
            Dim ctlCPrecio As TextBox = Me.__BuildControlCPrecio()
            parser.AddParsedSubObject(ctlCPrecio)
            Dim ctlVPrecio As RequiredFieldValidator = Me.__BuildControlVPrecio()
            parser.AddParsedSubObject(ctlVPrecio)
            Dim ctlREPrecio As RangeValidator = Me.__BuildControlREPrecio()
            parser.AddParsedSubObject(ctlREPrecio)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Descripcion</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The description cell follows the same pattern: the text box, VDescripcion, then
            ' REDescripcion.
            Dim ctlCDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(ctlCDescripcion)
            Dim ctlVDescripcion As RequiredFieldValidator = Me.__BuildControlVDescripcion()
            parser.AddParsedSubObject(ctlVDescripcion)
            Dim ctlREDescripcion As RegularExpressionValidator = Me.__BuildControlREDescripcion()
            parser.AddParsedSubObject(ctlREDescripcion)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Unidad</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlCUnidad As TextBox = Me.__BuildControlCUnidad()
            parser.AddParsedSubObject(ctlCUnidad)
            ' The run of spaces reproduces markup spacing between CUnidad and its validator. The
            ' browser collapses it to a single space.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim ctlREDescripcion0 As RegularExpressionValidator = Me.__BuildControlREDescripcion0()
            parser.AddParsedSubObject(ctlREDescripcion0)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Imagen</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The file input takes the first cell of the Imagen row, and the checkbox takes a
            ' two-column cell after it.
            Dim ctlArchivo As HtmlInputFile = Me.__BuildControlArchivo()
            parser.AddParsedSubObject(ctlArchivo)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">"))
            ' The checkbox goes into the colSpan 2 cell opened by the preceding literal.
            Dim ctlChkAsignarDespachadores As CheckBox = Me.__BuildControlChkAsignarDespachadores()
            parser.AddParsedSubObject(ctlChkAsignarDespachadores)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Tipo Producto</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The product type row has four cells. The two &nbsp; cells after CTipo fill out the
            ' row.
            Dim ctlCTipo As DropDownList = Me.__BuildControlCTipo()
            parser.AddParsedSubObject(ctlCTipo)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            ' The inventory caption goes in the first cell of the row, and its bold label and
            ' Si/No list share the second cell.
            Dim ctlLManejoInventari As Label = Me.__BuildControlLManejoInventari()
            parser.AddParsedSubObject(ctlLManejoInventari)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The bold label is added before the list, so any text set on it renders in front of
            ' the Si/No choice.
            Dim ctlLManejoInventario As Label = Me.__BuildControlLManejoInventario()
            parser.AddParsedSubObject(ctlLManejoInventario)
            Dim ctlCManejoInventario As DropDownList = Me.__BuildControlCManejoInventario()
            parser.AddParsedSubObject(ctlCManejoInventario)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The voucher-format caption and the list share one row with the inventory controls,
            ' in its third and fourth cells.
            Dim ctlLFormatoVale As Label = Me.__BuildControlLFormatoVale()
            parser.AddParsedSubObject(ctlLFormatoVale)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLFormatoVales As Label = Me.__BuildControlLFormatoVales()
            parser.AddParsedSubObject(ctlLFormatoVales)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            ' The list follows LFormatoVales in the fourth cell of the row.
            Dim ctlCFormatoVales As DropDownList = Me.__BuildControlCFormatoVales()
            parser.AddParsedSubObject(ctlCFormatoVales)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2""></td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            ' The button sits in the last cell of the final row, after two empty cells.
            Dim ctlBtnAceptar As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(ctlBtnAceptar)
            ' The closing part of the form body comes from the string resource. 12750 is 11747 +
            ' 1003, so this chunk starts where the earlier one inside the form ends.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12750, 341, True))
            Return ctrl
        End Function

        ''' <summary>
        ''' Called only from FrameworkInitialize, with the page itself as __ctrl. It builds the
        ''' form, attaches it as the page's child and replaces page rendering with
        ''' __Render__control1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_productos_alta_producto_aspx)
            ' The culture is set before any control is built, so culture-dependent parsing in the
            ' builders sees it.
            Me.InitializeCulture()
            ' Building the form builds every control inside it, so all inherited control fields
            ' are assigned by the time this returns.
            Dim formControl As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            ' The form is the only direct child added to the page. __Render__control1 relies on
            ' this when it renders Controls(0).
            parser.AddParsedSubObject(formControl)
            ' From here on, the page output comes from __Render__control1 instead of the default
            ' rendering of children.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' This method writes the whole document. It first reads the signed-in user's options from
        ''' the database, then writes the menu script whose entries depend on those options, and
        ''' finally renders the form.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' This chunk starts at 13091 = 12750 + 341, where the form's last chunk ends. The
            ' other chunks of this method continue that run: 13091 + 431 = 13522 and 13522 + 2482
            ' = 16004. A change to one chunk's length shifts every later offset.
            Me.WriteUTF8ResourceString(__w, 13091, 431, True)
            ' The flags are declared in scattered groups. Each opNN flag maps to exactly one
            ' option code NN, compared in the read loop below. mostrarclientes_suspendidos is the
            ' only flag not tied to a single code.
            Dim op130, mostrarclientes_suspendidos, op87, op67, op81, op85, op23, op13 As Boolean
            Dim cmd1 As SqlCommand
            Dim conn As SqlConnection
            Dim op91, op114, op15, op34, op25, op89, op44, op53, op113, op12, op32, op22, op42, op111, op31, op21, op11, op41, op73, op77, op75, op79, op65 As Boolean
            ' CStr of an empty session value gives Nothing, which is handled when the parameter is
            ' added.
            Dim ident As String = CStr(Session("idenvalidar"))
            ' conn starts as Nothing and is replaced just before the Try, so the Finally block
            ' finds a real connection object whenever it runs.
            conn = Nothing
            ' One command object serves both queries. It is disposed in the Finally block whether
            ' or not the queries succeed.
            cmd1 = New SqlCommand()
            Dim op61, op69, op107 As Boolean
            Dim listaurls As String
            Dim op93 As Boolean
            ' Starting as Nothing lets the Finally block tell whether a reader was ever opened,
            ' for example when Open or the first ExecuteReader throws.
            Dim rsoption As SqlDataReader = Nothing
            Dim op101, op83, op57, op59, op63 As Boolean
            Dim queryString As String
            ' If the application entry is missing, the connection string is Nothing and conn.Open
            ' throws. The Finally block still closes and disposes, and the exception leaves this
            ' render method.
            Dim conexion As String = CStr(Application("Conexion"))
            ' Every flag starts False, so an option the user lacks hides the matching menu entry.
            queryString = ""
            op11 = False
            op12 = False
            op13 = False
            Dim op33, op24 As Boolean
            Dim op14 As Boolean = False
            op15 = False
            op31 = False
            op32 = False
            op93 = False
            op33 = False
            op34 = False
            op21 = False
            op22 = False
            op23 = False
            op24 = False
            op25 = False
            op41 = False
            op42 = False
            Dim op43 As Boolean = False
            op44 = False
            Dim op112 As Boolean
            Dim op95 As Boolean = False
            op53 = False
            mostrarclientes_suspendidos = False
            op111 = False
            op112 = False
            op113 = False
            op114 = False
            op91 = False
            op101 = False
            op65 = False
            op67 = False
            op107 = False
            op57 = False
            op59 = False
            op61 = False
            op63 = False
            op73 = False
            op75 = False
            op77 = False
            op79 = False
            op81 = False
            op83 = False
            op85 = False
            op87 = False
            op89 = False
            op130 = False
            Dim op131 As Boolean = False
            op69 = False

            ' The connection is created outside the Try, so the Finally block's conn.Close never
            ' meets Nothing. If the constructor itself throws on a malformed string, the Finally
            ' block is not entered at all.
            conn = New SqlConnection(conexion)
            Try
            conn.Open()
            ' The command is bound to the open connection once, and both queries below run on it.
            cmd1.Connection = conn
            ' Because of the left outer join, a user with no rows in TOpcionesAut still returns
            ' one row, and its opcion column is DBNull. A user with several options returns one
            ' row per option.
            queryString = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd1.CommandText = queryString
            ' A missing session value is sent as an empty string. A parameter whose value is
            ' Nothing would not be sent at all, and the command would fail for a parameter that
            ' was not supplied.
            cmd1.Parameters.AddWithValue("@identificador", If(ident, String.Empty))
            ' The first reader stays open through the whole loop that follows and is closed before
            ' the second query.
            rsoption = cmd1.ExecuteReader()
            Dim opt As Object
            ' For example, a user with options 12 and 114 yields two rows: the first sets op12 and
            ' the second sets op114, and every other flag stays False.
            While rsoption.Read()
                ' The value is read by column name. Because opt is an Object, a numeric column
                ' value is compared with the string codes by converting them to numbers, so a
                ' value of 11 still matches "11".
                opt = rsoption("opcion")
                If IsDBNull(opt) Then Continue While
                ' opt is an Object, so each comparison is late-bound. An unknown code matches no
                ' branch and changes nothing. Flags are only ever set to True, so repeated codes
                ' and the row order make no difference.
                If opt = "11" Then
                    op11 = True
                ElseIf opt = "12" Then
                    op12 = True
                ElseIf opt = "13" Then
                    op13 = True
                ElseIf opt = "14" Then
                    op14 = True
                ElseIf opt = "15" Then
                    op15 = True
                ElseIf opt = "31" Then
                    op31 = True
                ElseIf opt = "32" Then
                    op32 = True
                ElseIf opt = "93" Then
                    op93 = True
                ElseIf opt = "33" Then
                    op33 = True
                ElseIf opt = "34" Then
                    op34 = True
                ElseIf opt = "21" Then
                    op21 = True
                ElseIf opt = "22" Then
                    op22 = True
                ElseIf opt = "23" Then
                    op23 = True
                ElseIf opt = "24" Then
                    op24 = True
                ElseIf opt = "25" Then
                    op25 = True
                ElseIf opt = "41" Then
                    op41 = True
                ElseIf opt = "42" Then
                    op42 = True
                ElseIf opt = "43" Then
                    op43 = True
                ElseIf opt = "44" Then
                    op44 = True
                ElseIf opt = "69" Then
                    op69 = True
                ElseIf opt = "95" Then
                    op95 = True
                ElseIf opt = "53" Then
                    op53 = True
                ElseIf opt = "91" Then
                    op91 = True
                ElseIf opt = "101" Then
                    op101 = True
                ElseIf opt = "65" Then
                    op65 = True
                ElseIf opt = "67" Then
                    op67 = True
                ElseIf opt = "111" Then
                    op111 = True
                ElseIf opt = "112" Then
                    op112 = True
                ElseIf opt = "113" Then
                    op113 = True
                ElseIf opt = "114" Then
                    op114 = True
                ElseIf opt = "57" Then
                    op57 = True
                ElseIf opt = "59" Then
                    op59 = True
                ElseIf opt = "61" Then
                    op61 = True
                ElseIf opt = "63" Then
                    op63 = True
                ElseIf opt = "73" Then
                    op73 = True
                ElseIf opt = "75" Then
                    op75 = True
                ElseIf opt = "77" Then
                    op77 = True
                ElseIf opt = "79" Then
                    op79 = True
                ElseIf opt = "81" Then
                    op81 = True
                ElseIf opt = "83" Then
                    op83 = True
                ElseIf opt = "85" Then
                    op85 = True
                ElseIf opt = "87" Then
                    op87 = True
                ElseIf opt = "89" Then
                    op89 = True
                ElseIf opt = "130" Then
                    op130 = True
                ElseIf opt = "131" Then
                    op131 = True
                ElseIf opt = "107" Then
                    op107 = True
                End If
            End While
            ' A connection allows one open reader at a time here, so this reader must be closed
            ' before cmd1 runs the second query on the same connection.
            rsoption.Close()

            ' Rows with NumCentro of 0 or below, or with a Descripcion of exactly BORRADO., are
            ' left out. Rows with a NULL Descripcion are dropped too, because <> against NULL is
            ' not true in SQL.
            queryString = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd1.CommandText = queryString
            ' cmd1 still carries @identificador from the first query. The new text does not
            ' reference it.
            rsoption = cmd1.ExecuteReader()
            ' Each row adds its entry with a leading comma, so a non-empty list always begins with
            ' a comma, and no rows leave it empty.
            listaurls = ""
            While rsoption.Read()
                listaurls = listaurls & ",""" & Trim(CStr(rsoption("Descripcion"))) & """,""http://" & Trim(CStr(rsoption("IPClientes"))) & "/centro/remotogas/"",,,1"
            End While

            ' The flag is True by default and becomes False only for one exact combination:
            ' options 12 and 114 present, and 69, 95 and 53 all absent.
            mostrarclientes_suspendidos = True
            ' Worked case: with options 12 and 114 only, Not op69, Not op95, op12, Not op53 and
            ' op114 are all True, so the flag becomes False. Adding option 53 makes Not op53
            ' False, and the flag stays True.
            If Not op69 And Not op95 And op12 And Not op53 And op114 Then
                mostrarclientes_suspendidos = False
            End If

            Finally
                ' Closing a reader that is already closed does nothing, so this Close is harmless
                ' after the normal path has closed the second reader.
                If rsoption IsNot Nothing Then rsoption.Close()
                ' Runs even if Open failed, and closing a connection that never opened does
                ' nothing.
                conn.Close()
                ' The command is disposed last, after the reader and the connection it used are
                ' closed.
                cmd1.Dispose()
            End Try

            ' Chunks of the page's string resource are interleaved with the writes below, so the
            ' output order is the document order. Each "}" written afterward closes the menu block
            ' that was opened just before it.
            Me.WriteUTF8ResourceString(__w, 13522, 2482, True)
            ' Loads the menu script from menu.asp and then opens an inline script block. Its '{'
            ' is matched by the first '}' written after the Modulos entry.
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            ' The Inventario entry in the top menu depends only on option 69.
            If op69 Then
                ' Written inside the top block before Modulos, so Inventario appears ahead of
                ' Modulos when option 69 is present.
                __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
            End If
            ' Modulos is written with no condition. The '}' then ends the top block, and the
            ' Empresas submenu opens. Each with(milonic=new menuname(...)){ opens a submenu, and
            ' the aI entries written before the next '}' belong to it.
            __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf &
                "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Option 12 controls both the Alta and the Modificacion entries. The opcion value in
            ' each URL repeats the number of the flag that shows it.
            If op12 Then
                ' Alta links straight to the creation page with no opcion value. The other
                ' Empresas entries share one listing page and differ only by opcion.
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
            End If
            ' Baja is shown for option 11 and sends opcion=11 to the listing page.
            If op11 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/empresas/listar_empresas.aspx?opcion=11;"");" & vbCrLf)
            End If
            ' Consulta is shown for option 15 and sends opcion=15.
            If op15 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/empresas/listar_empresas.aspx?opcion=15;"");" & vbCrLf)
            End If
            If op12 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/empresas/listar_empresas.aspx?opcion=12;"");" & vbCrLf)
            End If
            ' Susp/Activar has no image, only text and url. It is shown for option 14.
            If op14 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/empresas/listar_empresas.aspx?opcion=14;"");" & vbCrLf)
            End If
            ' Ends the Empresas submenu and opens Conductores with the same margin, style and
            ' offset settings.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf &
                "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Conductores and Vehiculos use the same flags: 32 for Alta, Modificacion and
            ' Modificacion Masiva, 31 for Baja, 34 for Consulta, 93 for Presupuesto and 33 for
            ' Susp/Activar. Changing a flag here should be mirrored in the Vehiculos block.
            If op32 Then
                ' As in Empresas, Alta goes to a separate page without opcion, while the other
                ' entries share listar_empresas_conductor with opcion equal to the flag number.
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/conductores/listar_alta_conductor.aspx;"");" & vbCrLf)
            End If
            If op31 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=31;"");" & vbCrLf)
            End If
            If op34 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=34;"");" & vbCrLf)
            End If
            If op32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32;"");" & vbCrLf)
            End If
            ' Presupuesto appears only in the Conductores and Vehiculos submenus, and option 93
            ' shows it in both.
            If op93 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=93;"");" & vbCrLf)
            End If
            If op33 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=33;"");" & vbCrLf)
            End If
            ' M=1 is what sets the mass-edit link apart from the plain Modificacion link, which
            ' has the same opcion.
            If op32 Then
                __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf &
                "with(milonic=new menuname(""Vehiculos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Same order and flags as the Conductores block, with vehiculos URLs in place of
            ' conductores.
            If op32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/vehiculos/listar_alta_vehiculo.aspx;"");" & vbCrLf)
            End If
            If op31 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31;"");" & vbCrLf)
            End If
            If op34 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34;"");" & vbCrLf)
            End If
            If op32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32;"");" & vbCrLf)
            End If
            If op93 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93;"");" & vbCrLf)
            End If
            If op33 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33;"");" & vbCrLf)
            End If
            If op32 Then
                __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf &
                "with(milonic=new menuname(""Despachadores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Option 22 controls both Alta and Modificacion for Despachadores.
            If op22 Then
                ' Despachadores follows the Empresas layout: Alta goes to its own page, and the
                ' rest share listar_despachadores with opcion equal to the flag number.
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/despachadores/alta_despachador.aspx;"");" & vbCrLf)
            End If
            ' Baja uses option 21, Consulta uses 25 and Susp/Activar uses 24.
            If op21 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/despachadores/listar_despachadores.aspx?opcion=21;"");" & vbCrLf)
            End If
            If op25 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/despachadores/listar_despachadores.aspx?opcion=25;"");" & vbCrLf)
            End If
            If op22 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/despachadores/listar_despachadores.aspx?opcion=22;"");" & vbCrLf)
            End If
            If op24 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/despachadores/listar_despachadores.aspx?opcion=24;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf &
                "with(milonic=new menuname(""Usuarios"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Option 42 controls both Alta and Modificacion for Usuarios.
            If op42 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/usuarios/alta_usuario.aspx;"");" & vbCrLf)
            End If
            ' In Usuarios, Baja uses option 41, Consulta uses 44 and Susp/Activar uses 43, each
            ' sent as the opcion value.
            If op41 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/usuarios/listar_usuarios.aspx?opcion=41;"");" & vbCrLf)
            End If
            If op44 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/usuarios/listar_usuarios.aspx?opcion=44;"");" & vbCrLf)
            End If
            If op42 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/usuarios/listar_usuarios.aspx?opcion=42;"");" & vbCrLf)
            End If
            ' Susp/Activar is the last Usuarios entry. The write that follows closes this submenu.
            If op43 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/usuarios/listar_usuarios.aspx?opcion=43;"");" & vbCrLf)
            End If
            ' Closes the Usuarios submenu and the script element in one write, so any submenu
            ' added after Usuarios must be written before this line.
            __w.Write(vbCrLf & "}</script>")
            ' The last chunk of this method, at 16004. Unlike the other WriteUTF8ResourceString
            ' calls here, it passes False as its final argument.
            Me.WriteUTF8ResourceString(__w, 16004, 1622, False)
            ' This defines subm(), which the form's onsubmit attribute calls. Renaming either one
            ' breaks form submission in the browser.
            __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/privivan/js/listas3.js""></SCRIPT>" &
                vbCrLf & vbTab & vbTab & "<script>" &
                vbCrLf & vbTab & vbTab & "function subm()" &
                vbCrLf & vbTab & vbTab & "{" & vbTab & vbTab & vbTab &
                vbCrLf &
                vbCrLf & vbTab & vbTab & "}" &
                vbCrLf & vbTab & vbTab & "</script>" &
                vbCrLf & vbTab & "</head>" &
                vbCrLf & vbTab & "<body>" &
                vbCrLf & vbTab & vbTab)
            ' The div markup sits behind a // line inside a script element, so the browser reads
            ' it as a script comment and displays nothing. The font tag opened here is closed by
            ' the write that follows the database-name check.
            __w.Write("<script>" & vbCrLf &
                "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf &
                "</script>" & vbCrLf &
                "<font size=""4"">")
            ' The database name is printed only when Application("BD") differs from SELVOTO,
            ' ignoring case.
            If UCase(Application("BD")) <> "SELVOTO" Then
                ' For example, a BD value of selvoto prints nothing, and Pruebas prints the line
                ' break, the spaces and Pruebas. A missing BD value compares as different from
                ' SELVOTO, so the line break and spaces are written with nothing after them.
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            ' Closes the font tag opened before the database-name check.
            __w.Write("</font>" & vbCrLf)
            ' Two line breaks separate the header area from the form.
            __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
            ' The delegate set in __BuildControlTree replaces the default rendering of children,
            ' so the form has to be rendered here by hand. Controls(0) is the form because it is
            ' the only child that tree adds to the page.
            parameterContainer.Controls(0).RenderControl(__w)
            ' This script must come after the form so that CCodigo already exists when it runs. It
            ' depends on the form name "forma" and the control ID "CCodigo" staying as they are.
            __w.Write(vbCrLf & vbTab & vbTab & "<script>" &
                vbCrLf & vbTab & vbTab & vbTab & "document.forma.CCodigo.focus();" &
                vbCrLf & vbTab & vbTab & "</script>" &
                vbCrLf & vbTab & "</body>" &
                vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' The order inside is fixed: base initialization, then the resource pointer, then the
        ''' control tree, then the dependencies and request validation. The resource-based literals
        ''' created while the tree is built need the pointer already set.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base implementation runs first. The page-specific setup below builds on it.
            MyBase.FrameworkInitialize()
            ' The resource pointer has to be set before the tree is built, because resource-based
            ' literals read from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds the whole control tree with the page itself as the container. It runs once
            ' per request, before any page event.
            Me.__BuildControlTree(Me)
            ' Registers the shared wrapped dependencies on this instance. The list itself is built
            ' only once, in the first constructor.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation for form and query values, and that
            ' validation runs when those values are read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' This constant feeds the view state MAC. Changing it makes view state issued earlier
            ' fail to validate.
            Return 243589009
        End Function

        ''' <summary>
        ''' Returns the IAsyncResult produced by AsyncPageBeginProcessRequest. The same object is
        ''' what EndProcessRequest later receives.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            ' The request is routed through the ASP compatibility path, matching AspCompatMode in
            ' the constructor.
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        ''' <summary>
        ''' Completes the request started in BeginProcessRequest, using the IAsyncResult that method
        ''' returned.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' The synchronous entry point defers to the base page. Because the class implements
        ''' IHttpAsyncHandler, the ASP.NET pipeline calls the Begin and End pair above.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
