Option Explicit On

Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()>
Public Class gasolinera_administracion_productos_consulta_productos_aspx
    Inherits privivan.consulta_productos
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/gasolinera/administracion/productos/consulta_productos.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(6) As String
            dependencies(0) = "~/gasolinera/administracion/productos/consulta_productos.aspx"
            dependencies(1) = "~/comunes/sql.aspx"
            dependencies(2) = "~/comunes/sql.aspx.vb"
            dependencies(3) = "~/gasolinera/administracion/productos/consulta_productos.aspx.vb"
            dependencies(4) = "~/comunes/menu_arriba.aspx"
            dependencies(5) = "~/comunes/arriba.asp"
            dependencies(6) = "~/comunes/idents.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Me.Server.ScriptTimeout = 30000000
        Me.AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
        Dim ctrl As Global.BunnyBear.msgBox = New Global.BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.idenvalidar = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As Label = New Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" Consulta de Producto"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCProducto() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CProducto = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CProducto"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCTipoAnt() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CTipoAnt = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTipoAnt"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As Label = New Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLCodigo() As Label
        Dim ctrl As Label = New Label()
        Me.LCodigo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LCodigo"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCCodigo() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CCodigo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCodigo"
        ctrl.Visible = False
        ctrl.Columns = 20
        ctrl.MaxLength = 15
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVCodigo() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VCodigo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCodigo"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CCodigo"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRECodigo() As RegularExpressionValidator
        Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
        Me.RECodigo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RECodigo"
        ctrl.ErrorMessage = "Error"
        ctrl.ControlToValidate = "CCodigo"
        ctrl.ValidationExpression = "(\d*\w*)*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLPrecio() As Label
        Dim ctrl As Label = New Label()
        Me.LPrecio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPrecio"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCPrecio() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CPrecio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPrecio"
        ctrl.Visible = False
        ctrl.Columns = 13
        ctrl.MaxLength = 10
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVPrecio() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VPrecio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VPrecio"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CPrecio"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREPrecio() As RangeValidator
        Dim ctrl As RangeValidator = New RangeValidator()
        Me.REPrecio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REPrecio"
        ctrl.ErrorMessage = "560.99"
        ctrl.ControlToValidate = "CPrecio"
        ctrl.MinimumValue = "-922337203685477.5807"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.Type = ValidationDataType.Double
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLDescripcion() As Label
        Dim ctrl As Label = New Label()
        Me.LDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LDescripcion"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCDescripcion() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDescripcion"
        ctrl.Visible = False
        ctrl.Columns = 20
        ctrl.MaxLength = 35
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVDescripcion() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VDescripcion"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CDescripcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREDescripcion() As RegularExpressionValidator
        Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
        Me.REDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REDescripcion"
        ctrl.ErrorMessage = "Error"
        ctrl.ControlToValidate = "CDescripcion"
        ctrl.ValidationExpression = "([[a-zA-Z_.-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLPrecioFact() As Label
        Dim ctrl As Label = New Label()
        Me.LPrecioFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPrecioFact"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCPrecioFact() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CPrecioFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPrecioFact"
        ctrl.Visible = False
        ctrl.Columns = 13
        ctrl.MaxLength = 10
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVPrecioFact() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VPrecioFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VPrecioFact"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CPrecioFact"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREPrecioFact() As RangeValidator
        Dim ctrl As RangeValidator = New RangeValidator()
        Me.REPrecioFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REPrecioFact"
        ctrl.ErrorMessage = "560.99"
        ctrl.ControlToValidate = "CPrecioFact"
        ctrl.MinimumValue = "-922337203685477.5807"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.Type = ValidationDataType.Double
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLClavePemex() As Label
        Dim ctrl As Label = New Label()
        Me.LClavePemex = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LClavePemex"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCClavePemex() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CClavePemex = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CClavePemex"
        ctrl.Visible = False
        ctrl.Columns = 13
        ctrl.MaxLength = 5
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.Requiredfieldvalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Requiredfieldvalidator1"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CClavePemex"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRangevalidator1() As RangeValidator
        Dim ctrl As RangeValidator = New RangeValidator()
        Me.Rangevalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Rangevalidator1"
        ctrl.ErrorMessage = "560.99"
        ctrl.ControlToValidate = "CClavePemex"
        ctrl.MinimumValue = "-922337203685477.5807"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.Type = ValidationDataType.Double
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLIEPS() As Label
        Dim ctrl As Label = New Label()
        Me.LIEPS = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LIEPS"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCIEPS() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CIEPS = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CIEPS"
        ctrl.Visible = False
        ctrl.Columns = 13
        ctrl.MaxLength = 10
        ctrl.Enabled = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRequiredfieldvalidator2() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.Requiredfieldvalidator2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Requiredfieldvalidator2"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CIEPS"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRangevalidator2() As RangeValidator
        Dim ctrl As RangeValidator = New RangeValidator()
        Me.Rangevalidator2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Rangevalidator2"
        ctrl.ErrorMessage = "560.99"
        ctrl.ControlToValidate = "CIEPS"
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.Type = ValidationDataType.Double
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLImageName() As Label
        Dim ctrl As Label = New Label()
        Me.LImageName = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LImageName"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlArchivo() As HtmlInputFile
        Dim ctrl As HtmlInputFile = New HtmlInputFile()
        Me.Archivo = ctrl
        ctrl.ID = "Archivo"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "file")
        ctrl.Name = "Archivo"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanelArchivo() As Panel
        Dim ctrl As Panel = New Panel()
        Me.PanelArchivo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelArchivo"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim archivoCtrl As HtmlInputFile = Me.__BuildControlArchivo()
        parser.AddParsedSubObject(archivoCtrl)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLIEPSFact() As Label
        Dim ctrl As Label = New Label()
        Me.LIEPSFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LIEPSFact"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCIEPSFact() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CIEPSFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CIEPSFact"
        ctrl.Columns = 13
        ctrl.Visible = False
        ctrl.MaxLength = 10
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRequiredfieldvalidator3() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.Requiredfieldvalidator3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Requiredfieldvalidator3"
        ctrl.ControlToValidate = "CIEPSFact"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRangevalidator3() As RangeValidator
        Dim ctrl As RangeValidator = New RangeValidator()
        Me.Rangevalidator3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Rangevalidator3"
        ctrl.ControlToValidate = "CIEPSFact"
        ctrl.ErrorMessage = "560.99"
        ctrl.Type = ValidationDataType.Double
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.MinimumValue = "0"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "1"
        item.Selected = True
        item.Text = "Sin Cambios en Asiganciones a Despachadores"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "2"
        item.Text = "Asignar Producto a Todos los Despachadores"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "3"
        item.Text = "Quitar Producto a Todos los Despachadores"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
        Dim sinCambios As ListItem = Me.__BuildControl__control3()
        __ctrl.Add(sinCambios)
        Dim asignarTodos As ListItem = Me.__BuildControl__control4()
        __ctrl.Add(asignarTodos)
        Dim quitarTodos As ListItem = Me.__BuildControl__control5()
        __ctrl.Add(quitarTodos)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadioAsignarDespachadores() As RadioButtonList
        Dim ctrl As RadioButtonList = New RadioButtonList()
        Me.RadioAsignarDespachadores = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadioAsignarDespachadores"
        ctrl.CssClass = "Labels"
        ctrl.Visible = False
        Me.__BuildControl__control2(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLUnidad() As Label
        Dim ctrl As Label = New Label()
        Me.LUnidad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUnidad"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlChkModificarIEPS() As CheckBox
        Dim ctrl As CheckBox = New CheckBox()
        Me.ChkModificarIEPS = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ChkModificarIEPS"
        ctrl.Visible = False
        ctrl.Text = "Permitir Modifcar IEPS"
        ctrl.AutoPostBack = True
        AddHandler ctrl.CheckedChanged, AddressOf Me.ChkModificarIEPS_CheckedChanged1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLTipo() As Label
        Dim ctrl As Label = New Label()
        Me.LTipo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LTipo"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "0"
        item.Selected = True
        item.Text = "Productos"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "1"
        item.Text = "Combustibles"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "2"
        item.Text = "Vales"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "3"
        item.Text = "Servicios"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(ByVal __ctrl As ListItemCollection)
        Dim productos As ListItem = Me.__BuildControl__control7()
        __ctrl.Add(productos)
        Dim combustibles As ListItem = Me.__BuildControl__control8()
        __ctrl.Add(combustibles)
        Dim vales As ListItem = Me.__BuildControl__control9()
        __ctrl.Add(vales)
        Dim servicios As ListItem = Me.__BuildControl__control10()
        __ctrl.Add(servicios)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlCTipo() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.CTipo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTipo"
        ctrl.Visible = False
        ctrl.AutoPostBack = True
        Me.__BuildControl__control6(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLManejoInventari() As Label
        Dim ctrl As Label = New Label()
        Me.LManejoInventari = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "LManejoInventari"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Manejo Inventario"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLManejoInventario() As Label
        Dim ctrl As Label = New Label()
        Me.LManejoInventario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LManejoInventario"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "1"
        item.Text = "Si"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "0"
        item.Text = "No"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As ListItemCollection)
        Dim itemSi As ListItem = Me.__BuildControl__control12()
        __ctrl.Add(itemSi)
        Dim itemNo As ListItem = Me.__BuildControl__control13()
        __ctrl.Add(itemNo)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlCManejoInventario() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.CManejoInventario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CManejoInventario"
        ctrl.Visible = False
        Me.__BuildControl__control11(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLFormatoVale() As Label
        Dim ctrl As Label = New Label()
        Me.LFormatoVale = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LFormatoVale"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Formato Vale"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLFormatoVales() As Label
        Dim ctrl As Label = New Label()
        Me.LFormatoVales = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LFormatoVales"
        ctrl.Visible = False
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCFormatoVales() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.CFormatoVales = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CFormatoVales"
        ctrl.Visible = False
        ctrl.DataValueField = "NumFormatoVale"
        ctrl.DataTextField = "Descripcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnModificar() As Button
        Dim ctrl As Button = New Button()
        Me.BtnModificar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnModificar"
        ctrl.Text = "Modificar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnGuardar() As Button
        Dim ctrl As Button = New Button()
        Me.BtnGuardar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnGuardar"
        ctrl.Visible = False
        ctrl.Text = "Guardar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlidenvalidar())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(Me.__BuildControlidenvalidar2())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(Me.__BuildControladaptador())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(Me.__BuildControlopcion())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5923, 1003, True))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
        parser.AddParsedSubObject(Me.__BuildControlTitulo())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlCProducto())
        parser.AddParsedSubObject(Me.__BuildControlCNumUsuario())
        parser.AddParsedSubObject(Me.__BuildControlCTipoAnt())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlLUsuario())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Codigo</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlLCodigo())
        parser.AddParsedSubObject(Me.__BuildControlCCodigo())
        parser.AddParsedSubObject(Me.__BuildControlVCodigo())
        parser.AddParsedSubObject(Me.__BuildControlRECodigo())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Precio</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlLPrecio())
        parser.AddParsedSubObject(Me.__BuildControlCPrecio())
        parser.AddParsedSubObject(Me.__BuildControlVPrecio())
        parser.AddParsedSubObject(Me.__BuildControlREPrecio())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"">Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"">"))
        parser.AddParsedSubObject(Me.__BuildControlLDescripcion())
        parser.AddParsedSubObject(Me.__BuildControlCDescripcion())
        parser.AddParsedSubObject(Me.__BuildControlVDescripcion())
        parser.AddParsedSubObject(Me.__BuildControlREDescripcion())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"">Precio Facturacion</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"">"))
        parser.AddParsedSubObject(Me.__BuildControlLPrecioFact())
        parser.AddParsedSubObject(Me.__BuildControlCPrecioFact())
        parser.AddParsedSubObject(Me.__BuildControlVPrecioFact())
        parser.AddParsedSubObject(Me.__BuildControlREPrecioFact())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"" valign=""top"">Clave Pemex</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"" valign=""top"">"))
        parser.AddParsedSubObject(Me.__BuildControlLClavePemex())
        parser.AddParsedSubObject(Me.__BuildControlCClavePemex())
        parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator1())
        parser.AddParsedSubObject(Me.__BuildControlRangevalidator1())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"" valign=""top"">IEPS</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""26"" valign=""top"">"))
        parser.AddParsedSubObject(Me.__BuildControlLIEPS())
        parser.AddParsedSubObject(Me.__BuildControlCIEPS())
        parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator2())
        parser.AddParsedSubObject(Me.__BuildControlRangevalidator2())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Imagen</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlLImageName())
        parser.AddParsedSubObject(Me.__BuildControlPanelArchivo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td>IEPS Fact</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlLIEPSFact())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlCIEPSFact())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlRequiredfieldvalidator3())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlRangevalidator3())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""2"" rowspan=""2"">" & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlRadioAsignarDespachadores())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab) & "Unidad" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab) & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlLUnidad())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td colspan=""2"">"))
        parser.AddParsedSubObject(Me.__BuildControlChkModificarIEPS())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(12, vbTab) & "<hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Tipo Producto</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlLTipo())
        parser.AddParsedSubObject(Me.__BuildControlCTipo())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlLManejoInventari())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlLManejoInventario())
        parser.AddParsedSubObject(Me.__BuildControlCManejoInventario())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlLFormatoVale())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
        parser.AddParsedSubObject(Me.__BuildControlLFormatoVales())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlCFormatoVales())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(12, vbTab) & "<hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2""></td>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlBtnModificar())
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(12, vbTab)))
        parser.AddParsedSubObject(Me.__BuildControlBtnGuardar())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6926, 286, True))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_productos_consulta_productos_aspx)
        Me.InitializeCulture()
        Dim mensajeCtrl As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(mensajeCtrl)
        Dim formaCtrl As HtmlForm = Me.__BuildControlforma()
        parser.AddParsedSubObject(formaCtrl)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 7212, 431, True)
        Dim identificador As String = CStr(Session("idenvalidar"))
        Dim conexion As SqlConnection = Nothing
        Dim comando As SqlCommand = New SqlCommand()
        Dim centros As String
        Dim lector As SqlDataReader = Nothing
        Dim sql As String
        Dim cadenaConexion As String = CStr(Application("Conexion"))
        sql = ""
        Dim opcion11 As Boolean = False
        Dim opcion12 As Boolean = False
        Dim opcion13 As Boolean = False
        Dim opcion14 As Boolean = False
        Dim opcion15 As Boolean = False
        Dim opcion31 As Boolean = False
        Dim opcion32 As Boolean = False
        Dim opcion93 As Boolean = False
        Dim opcion33 As Boolean = False
        Dim opcion34 As Boolean = False
        Dim opcion21 As Boolean = False
        Dim opcion22 As Boolean = False
        Dim opcion23 As Boolean = False
        Dim opcion24 As Boolean = False
        Dim opcion25 As Boolean = False
        Dim opcion41 As Boolean = False
        Dim opcion42 As Boolean = False
        Dim opcion43 As Boolean = False
        Dim opcion44 As Boolean = False
        Dim opcion95 As Boolean = False
        Dim opcion53 As Boolean = False
        Dim mostrarMenu As Boolean = False
        Dim opcion111 As Boolean = False
        Dim opcion112 As Boolean = False
        Dim opcion113 As Boolean = False
        Dim opcion114 As Boolean = False
        Dim opcion91 As Boolean = False
        Dim opcion101 As Boolean = False
        Dim opcion65 As Boolean = False
        Dim opcion67 As Boolean = False
        Dim opcion107 As Boolean = False
        Dim opcion57 As Boolean = False
        Dim opcion59 As Boolean = False
        Dim opcion61 As Boolean = False
        Dim opcion63 As Boolean = False
        Dim opcion73 As Boolean = False
        Dim opcion75 As Boolean = False
        Dim opcion77 As Boolean = False
        Dim opcion79 As Boolean = False
        Dim opcion81 As Boolean = False
        Dim opcion83 As Boolean = False
        Dim opcion85 As Boolean = False
        Dim opcion87 As Boolean = False
        Dim opcion89 As Boolean = False
        Dim opcion130 As Boolean = False
        Dim opcion131 As Boolean = False
        Dim opcion69 As Boolean = False
        conexion = New SqlConnection(cadenaConexion)
        Try
        conexion.Open()
        comando.Connection = conexion
        sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        comando.CommandText = sql
        comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = comando.ExecuteReader()
        While lector.Read()
            Select Case lector("opcion").ToString()
                Case "11"
                    opcion11 = True
                Case "12"
                    opcion12 = True
                Case "13"
                    opcion13 = True
                Case "14"
                    opcion14 = True
                Case "15"
                    opcion15 = True
                Case "31"
                    opcion31 = True
                Case "32"
                    opcion32 = True
                Case "93"
                    opcion93 = True
                Case "33"
                    opcion33 = True
                Case "34"
                    opcion34 = True
                Case "21"
                    opcion21 = True
                Case "22"
                    opcion22 = True
                Case "23"
                    opcion23 = True
                Case "24"
                    opcion24 = True
                Case "25"
                    opcion25 = True
                Case "41"
                    opcion41 = True
                Case "42"
                    opcion42 = True
                Case "43"
                    opcion43 = True
                Case "44"
                    opcion44 = True
                Case "69"
                    opcion69 = True
                Case "95"
                    opcion95 = True
                Case "53"
                    opcion53 = True
                Case "91"
                    opcion91 = True
                Case "101"
                    opcion101 = True
                Case "65"
                    opcion65 = True
                Case "67"
                    opcion67 = True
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
                Case "73"
                    opcion73 = True
                Case "75"
                    opcion75 = True
                Case "77"
                    opcion77 = True
                Case "79"
                    opcion79 = True
                Case "81"
                    opcion81 = True
                Case "83"
                    opcion83 = True
                Case "85"
                    opcion85 = True
                Case "87"
                    opcion87 = True
                Case "89"
                    opcion89 = True
                Case "130"
                    opcion130 = True
                Case "131"
                    opcion131 = True
                Case "107"
                    opcion107 = True
            End Select
        End While
        lector.Close()
        sql = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        centros = ""
        While lector.Read()
            centros = centros & ",""" & Trim(CStr(lector("Descripcion"))) & """,""http://" & Trim(CStr(lector("IPClientes"))) & "/centro/remotogas/"",,,1"
        End While
        mostrarMenu = True
        If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
            mostrarMenu = False
        End If
        Finally
            If lector IsNot Nothing Then lector.Close()
            conexion.Close()
        End Try
        Me.WriteUTF8ResourceString(__w, 7643, 2482, True)
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        If opcion69 Then
            __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion12 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
        End If
        If opcion11 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/empresas/listar_empresas.aspx?opcion=11;"");" & vbCrLf)
        End If
        If opcion15 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/empresas/listar_empresas.aspx?opcion=15;"");" & vbCrLf)
        End If
        If opcion12 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/empresas/listar_empresas.aspx?opcion=12;"");" & vbCrLf)
        End If
        If opcion14 Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/empresas/listar_empresas.aspx?opcion=14;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion32 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/conductores/listar_alta_conductor.aspx;"");" & vbCrLf)
        End If
        If opcion31 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=31;"");" & vbCrLf)
        End If
        If opcion34 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=34;"");" & vbCrLf)
        End If
        If opcion32 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32;"");" & vbCrLf)
        End If
        If opcion93 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=93;"");" & vbCrLf)
        End If
        If opcion33 Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=33;"");" & vbCrLf)
        End If
        If opcion32 Then
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vehiculos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion32 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/vehiculos/listar_alta_vehiculo.aspx;"");" & vbCrLf)
        End If
        If opcion31 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31;"");" & vbCrLf)
        End If
        If opcion34 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34;"");" & vbCrLf)
        End If
        If opcion32 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32;"");" & vbCrLf)
        End If
        If opcion93 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93;"");" & vbCrLf)
        End If
        If opcion33 Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33;"");" & vbCrLf)
        End If
        If opcion32 Then
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Despachadores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion22 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/despachadores/alta_despachador.aspx;"");" & vbCrLf)
        End If
        If opcion21 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/despachadores/listar_despachadores.aspx?opcion=21;"");" & vbCrLf)
        End If
        If opcion25 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/despachadores/listar_despachadores.aspx?opcion=25;"");" & vbCrLf)
        End If
        If opcion22 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/despachadores/listar_despachadores.aspx?opcion=22;"");" & vbCrLf)
        End If
        If opcion24 Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/despachadores/listar_despachadores.aspx?opcion=24;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Usuarios"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion42 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/usuarios/alta_usuario.aspx;"");" & vbCrLf)
        End If
        If opcion41 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/usuarios/listar_usuarios.aspx?opcion=41;"");" & vbCrLf)
        End If
        If opcion44 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/usuarios/listar_usuarios.aspx?opcion=44;"");" & vbCrLf)
        End If
        If opcion42 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/usuarios/listar_usuarios.aspx?opcion=42;"");" & vbCrLf)
        End If
        If opcion43 Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/usuarios/listar_usuarios.aspx?opcion=43;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}</script>")
        Me.WriteUTF8ResourceString(__w, 10125, 1622, False)
        __w.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 271164661
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
