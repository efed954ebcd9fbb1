Option Explicit On

Imports privivan
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Caching
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class gasolinera_administracion_productos_entradas_salidas_aspx
    Inherits Global.privivan.entradas_salidas
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/gasolinera/administracion/productos/entradas_salidas.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(6) As String
            dependencies(0) = "~/gasolinera/administracion/productos/entradas_salidas.aspx"
            dependencies(1) = "~/comunes/sql.aspx"
            dependencies(2) = "~/comunes/sql.aspx.vb"
            dependencies(3) = "~/gasolinera/administracion/productos/entradas_salidas.aspx.vb"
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

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim __ctrl As BunnyBear.msgBox = New BunnyBear.msgBox()
        Me.Mensaje = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Mensaje"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.idenvalidar = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar"
        __ctrl.Name = "idenvalidar"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.idenvalidar2 = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar2"
        __ctrl.Name = "idenvalidar2"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.adaptador = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "adaptador"
        __ctrl.Name = "adaptador"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.opcion = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "opcion"
        __ctrl.Name = "opcion"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTitulo() As Label
        Dim __ctrl As Label = New Label()
        Me.Titulo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(" Entrada / Salida de Productos"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCProducto() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CProducto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CProducto"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CNumUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumUsuario"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumEs() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEs"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLUsuario() As Label
        Dim __ctrl As Label = New Label()
        Me.LUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        __ctrl.CssClass = "Labels"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLCodigo() As Label
        Dim __ctrl As Label = New Label()
        Me.LCodigo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LCodigo"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLPrecio() As Label
        Dim __ctrl As Label = New Label()
        Me.LPrecio = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LPrecio"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLDescripcion() As Label
        Dim __ctrl As Label = New Label()
        Me.LDescripcion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LDescripcion"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLPrecioFact() As Label
        Dim __ctrl As Label = New Label()
        Me.LPrecioFact = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LPrecioFact"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLDisponibles() As Label
        Dim __ctrl As Label = New Label()
        Me.LDisponibles = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LDisponibles"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVCantidad() As RangeValidator
        Dim __ctrl As RangeValidator = New RangeValidator()
        Me.VCantidad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VCantidad"
        __ctrl.ControlToValidate = "CCantidad"
        __ctrl.MinimumValue = "0"
        __ctrl.MaximumValue = "99999999999999"
        __ctrl.Type = ValidationDataType.Double
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "1"
        __ctrl.Selected = True
        __ctrl.Text = "Entrada de Productos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "2"
        __ctrl.Text = "Salida de Productos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
        Dim __item1 As ListItem = Me.__BuildControl__control3()
        __ctrl.Add(__item1)
        Dim __item2 As ListItem = Me.__BuildControl__control4()
        __ctrl.Add(__item2)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRadioTipoMov() As RadioButtonList
        Dim __ctrl As RadioButtonList = New RadioButtonList()
        Me.RadioTipoMov = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RadioTipoMov"
        __ctrl.CssClass = "Labels"
        __ctrl.AutoPostBack = True
        Me.__BuildControl__control2(__ctrl.Items)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDescripcion() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CDescripcion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CDescripcion"
        __ctrl.MaxLength = 30
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLOrigen() As Label
        Dim __ctrl As Label = New Label()
        Me.LOrigen = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LOrigen"
        __ctrl.Visible = False
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("Origen"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLDestino() As Label
        Dim __ctrl As Label = New Label()
        Me.LDestino = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LDestino"
        __ctrl.Visible = False
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("Destino"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnGuardar() As Button
        Dim __ctrl As Button = New Button()
        Me.BtnGuardar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnGuardar"
        __ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        __ctrl.Text = "Aceptar"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnSalir() As Button
        Dim __ctrl As Button = New Button()
        Me.BtnSalir = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnSalir"
        __ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        __ctrl.Text = "Salir"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad1() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad1"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCompareValidator1() As CompareValidator
        Dim __ctrl As CompareValidator = New CompareValidator()
        Me.CompareValidator1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CompareValidator1"
        __ctrl.ControlToValidate = "CCantidad1"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad2() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad2 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad2"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCompareValidator2() As CompareValidator
        Dim __ctrl As CompareValidator = New CompareValidator()
        Me.CompareValidator2 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CompareValidator2"
        __ctrl.ControlToValidate = "CCantidad2"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad3() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad3 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad3"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCompareValidator3() As CompareValidator
        Dim __ctrl As CompareValidator = New CompareValidator()
        Me.CompareValidator3 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CompareValidator3"
        __ctrl.ControlToValidate = "CCantidad3"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad4() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad4 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad4"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCompareValidator4() As CompareValidator
        Dim __ctrl As CompareValidator = New CompareValidator()
        Me.CompareValidator4 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CompareValidator4"
        __ctrl.ControlToValidate = "CCantidad4"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad5() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad5 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad5"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCompareValidator5() As CompareValidator
        Dim __ctrl As CompareValidator = New CompareValidator()
        Me.CompareValidator5 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CompareValidator5"
        __ctrl.ControlToValidate = "CCantidad5"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCantidad6() As TextBox
        Dim __ctrl As TextBox = New TextBox()
        Me.CCantidad6 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CCantidad6"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCompareValidator6() As CompareValidator
        Dim __ctrl As CompareValidator = New CompareValidator()
        Me.CompareValidator6 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CompareValidator6"
        __ctrl.ControlToValidate = "CCantidad6"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos1() As DropDownList
        Dim __ctrl As DropDownList = New DropDownList()
        Me.CNumExhibidorProductos1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumExhibidorProductos1"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumExhibidorProductos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos2() As DropDownList
        Dim __ctrl As DropDownList = New DropDownList()
        Me.CNumExhibidorProductos2 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumExhibidorProductos2"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumExhibidorProductos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos3() As DropDownList
        Dim __ctrl As DropDownList = New DropDownList()
        Me.CNumExhibidorProductos3 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumExhibidorProductos3"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumExhibidorProductos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos4() As DropDownList
        Dim __ctrl As DropDownList = New DropDownList()
        Me.CNumExhibidorProductos4 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumExhibidorProductos4"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumExhibidorProductos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos5() As DropDownList
        Dim __ctrl As DropDownList = New DropDownList()
        Me.CNumExhibidorProductos5 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumExhibidorProductos5"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumExhibidorProductos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos6() As DropDownList
        Dim __ctrl As DropDownList = New DropDownList()
        Me.CNumExhibidorProductos6 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumExhibidorProductos6"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        __ctrl.DataTextField = "Descripcion"
        __ctrl.DataValueField = "NumExhibidorProductos"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As HtmlForm = New HtmlForm()
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        __ctrl.Name = "forma"
        CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim __ctrl1 As HtmlInputHidden = Me.__BuildControlidenvalidar()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim __ctrl2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim __ctrl3 As HtmlInputHidden = Me.__BuildControladaptador()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim __ctrl4 As HtmlInputHidden = Me.__BuildControlopcion()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32934, 1003, True))
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl5 As Label = Me.__BuildControlTitulo()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim __ctrl6 As TextBox = Me.__BuildControlCProducto()
        __parser.AddParsedSubObject(__ctrl6)
        Dim __ctrl7 As TextBox = Me.__BuildControlCNumUsuario()
        __parser.AddParsedSubObject(__ctrl7)
        Dim __ctrl8 As TextBox = Me.__BuildControlCNumEs()
        __parser.AddParsedSubObject(__ctrl8)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl9 As Label = Me.__BuildControlLUsuario()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""15%"">Codigo</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""35%"">"))
        Dim __ctrl10 As Label = Me.__BuildControlLCodigo()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Precio</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""30%"">"))
        Dim __ctrl11 As Label = Me.__BuildControlLPrecio()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Descripcion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim __ctrl12 As Label = Me.__BuildControlLDescripcion()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Precio Facturacion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim __ctrl13 As Label = Me.__BuildControlLPrecioFact()
        __parser.AddParsedSubObject(__ctrl13)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Disponibles</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim __ctrl14 As Label = Me.__BuildControlLDisponibles()
        __parser.AddParsedSubObject(__ctrl14)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33937, 537, True))
        Dim __ctrl15 As TextBox = Me.__BuildControlCCantidad()
        __parser.AddParsedSubObject(__ctrl15)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%"">"))
        Dim __ctrl16 As RangeValidator = Me.__BuildControlVCantidad()
        __parser.AddParsedSubObject(__ctrl16)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%"">Tipo Movimiento</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"" rowSpan=""3"">"))
        Dim __ctrl17 As RadioButtonList = Me.__BuildControlRadioTipoMov()
        __parser.AddParsedSubObject(__ctrl17)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%"">Descripcion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%"">"))
        Dim __ctrl18 As TextBox = Me.__BuildControlCDescripcion()
        __parser.AddParsedSubObject(__ctrl18)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34474, 556, True))
        Dim __ctrl19 As Label = Me.__BuildControlLOrigen()
        __parser.AddParsedSubObject(__ctrl19)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" width=""17%"">"))
        Dim __ctrl20 As Label = Me.__BuildControlLDestino()
        __parser.AddParsedSubObject(__ctrl20)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%""></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%""></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%"">"))
        Dim __ctrl21 As Button = Me.__BuildControlBtnGuardar()
        __parser.AddParsedSubObject(__ctrl21)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""17%"">"))
        Dim __ctrl22 As Button = Me.__BuildControlBtnSalir()
        __parser.AddParsedSubObject(__ctrl22)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl23 As TextBox = Me.__BuildControlCCantidad1()
        __parser.AddParsedSubObject(__ctrl23)
        Dim __ctrl24 As CompareValidator = Me.__BuildControlCompareValidator1()
        __parser.AddParsedSubObject(__ctrl24)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl25 As TextBox = Me.__BuildControlCCantidad2()
        __parser.AddParsedSubObject(__ctrl25)
        Dim __ctrl26 As CompareValidator = Me.__BuildControlCompareValidator2()
        __parser.AddParsedSubObject(__ctrl26)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl27 As TextBox = Me.__BuildControlCCantidad3()
        __parser.AddParsedSubObject(__ctrl27)
        Dim __ctrl28 As CompareValidator = Me.__BuildControlCompareValidator3()
        __parser.AddParsedSubObject(__ctrl28)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl29 As TextBox = Me.__BuildControlCCantidad4()
        __parser.AddParsedSubObject(__ctrl29)
        Dim __ctrl30 As CompareValidator = Me.__BuildControlCompareValidator4()
        __parser.AddParsedSubObject(__ctrl30)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl31 As TextBox = Me.__BuildControlCCantidad5()
        __parser.AddParsedSubObject(__ctrl31)
        Dim __ctrl32 As CompareValidator = Me.__BuildControlCompareValidator5()
        __parser.AddParsedSubObject(__ctrl32)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl33 As TextBox = Me.__BuildControlCCantidad6()
        __parser.AddParsedSubObject(__ctrl33)
        Dim __ctrl34 As CompareValidator = Me.__BuildControlCompareValidator6()
        __parser.AddParsedSubObject(__ctrl34)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl35 As DropDownList = Me.__BuildControlCNumExhibidorProductos1()
        __parser.AddParsedSubObject(__ctrl35)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl36 As DropDownList = Me.__BuildControlCNumExhibidorProductos2()
        __parser.AddParsedSubObject(__ctrl36)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl37 As DropDownList = Me.__BuildControlCNumExhibidorProductos3()
        __parser.AddParsedSubObject(__ctrl37)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl38 As DropDownList = Me.__BuildControlCNumExhibidorProductos4()
        __parser.AddParsedSubObject(__ctrl38)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl39 As DropDownList = Me.__BuildControlCNumExhibidorProductos5()
        __parser.AddParsedSubObject(__ctrl39)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl40 As DropDownList = Me.__BuildControlCNumExhibidorProductos6()
        __parser.AddParsedSubObject(__ctrl40)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_productos_entradas_salidas_aspx)
        Me.InitializeCulture()
        Dim __ctrl1 As BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim __ctrl2 As HtmlForm
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(__ctrl1)
        __ctrl2 = Me.__BuildControlforma()
        __parser.AddParsedSubObject(__ctrl2)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 35030, 431, True)
        Dim permiso130, permitido, permiso87, permiso67, permiso81, permiso85, adddesp, asigna_produc As Boolean
        Dim cm As SqlCommand
        Dim cn As SqlConnection
        Dim permiso91, permiso114, consulta, consultaCond, detallesdesp, permiso89, usu_detalles, permiso53, permiso113, altas, altasCond, altasdes, altas_usuario, permiso111, bajasCond, bajasdes, bajas, bajas_usuario, permiso73, permiso77, permiso75, permiso79, permiso65 As Boolean
        Dim Usuario As String = CStr(Session("idenvalidar"))
        cn = Nothing
        cm = New SqlCommand()
        Dim permiso61, inventario, permiso107 As Boolean
        Dim cadena As String
        Dim presupuesto As Boolean
        Dim Rs As SqlDataReader = Nothing
        Dim permiso101, permiso83, permiso57, permiso59, permiso63 As Boolean
        Dim Sql As String
        Dim Conexion As String = CStr(Application("Conexion"))
        Dim suspCond, suspDesp, suspEmpresa, susp_usuario, permiso112, permiso95, permiso131 As Boolean
        Sql = ""

        'menu
        bajas = False
        altas = False
        asigna_produc = False
        suspEmpresa = False
        consulta = False
        bajasCond = False
        altasCond = False
        presupuesto = False
        suspCond = False
        consultaCond = False
        bajasdes = False
        altasdes = False
        adddesp = False
        suspDesp = False
        detallesdesp = False
        bajas_usuario = False
        altas_usuario = False
        susp_usuario = False
        usu_detalles = False
        permiso95 = False
        permiso53 = False
        permitido = False
        permiso111 = False
        permiso112 = False
        permiso113 = False
        permiso114 = False
        permiso91 = False
        permiso101 = False
        permiso65 = False
        permiso67 = False
        permiso107 = False
        permiso57 = False
        permiso59 = False
        permiso61 = False
        permiso63 = False
        permiso73 = False
        permiso75 = False
        permiso77 = False
        permiso79 = False
        permiso81 = False
        permiso83 = False
        permiso85 = False
        permiso87 = False
        permiso89 = False
        permiso130 = False
        permiso131 = False
        inventario = False

        cn = New SqlConnection(Conexion)
        Try
        cn.Open()
        cm.Connection = cn
        Sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        cm.CommandText = Sql
        cm.Parameters.AddWithValue("@identificador", If(Usuario, ""))
        Rs = cm.ExecuteReader()
        Dim Opcion As Object
        While Rs.Read
            Opcion = If(IsDBNull(Rs("opcion")), "", Rs("opcion"))
            Select Case Opcion
                Case "11" : bajas = True
                Case "12" : altas = True
                Case "13" : asigna_produc = True
                Case "14" : suspEmpresa = True
                Case "15" : consulta = True
                Case "31" : bajasCond = True
                Case "32" : altasCond = True
                Case "93" : presupuesto = True
                Case "33" : suspCond = True
                Case "34" : consultaCond = True
                Case "21" : bajasdes = True
                Case "22" : altasdes = True
                Case "23" : adddesp = True
                Case "24" : suspDesp = True
                Case "25" : detallesdesp = True
                Case "41" : bajas_usuario = True
                Case "42" : altas_usuario = True
                Case "43" : susp_usuario = True
                Case "44" : usu_detalles = True
                Case "69" : inventario = True
                Case "95" : permiso95 = True
                Case "53" : permiso53 = True
                Case "91" : permiso91 = True
                Case "101" : permiso101 = True
                Case "65" : permiso65 = True
                Case "67" : permiso67 = True
                Case "111" : permiso111 = True
                Case "112" : permiso112 = True
                Case "113" : permiso113 = True
                Case "114" : permiso114 = True
                Case "57" : permiso57 = True
                Case "59" : permiso59 = True
                Case "61" : permiso61 = True
                Case "63" : permiso63 = True
                Case "73" : permiso73 = True
                Case "75" : permiso75 = True
                Case "77" : permiso77 = True
                Case "79" : permiso79 = True
                Case "81" : permiso81 = True
                Case "83" : permiso83 = True
                Case "85" : permiso85 = True
                Case "87" : permiso87 = True
                Case "89" : permiso89 = True
                Case "130" : permiso130 = True
                Case "131" : permiso131 = True
                Case "107" : permiso107 = True
            End Select
        End While
        Rs.Close()

        'obtenes los centros del administrador
        Sql = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        cm.CommandText = Sql
        Rs = cm.ExecuteReader
        cadena = ""
        While Rs.Read()
            cadena = cadena & "," & Chr(34) & Trim(Rs("Descripcion")) & Chr(34) & "," & Chr(34) & "http://" & Trim(Rs("IPClientes")) & "/centro/remotogas/" & Chr(34) & ",,,1"
        End While
        permitido = True
        If Not inventario And Not permiso95 And altas And Not permiso53 And permiso114 Then
            permitido = False
        End If
        Rs.Close()

        Finally
        cn.Close()
        End Try
        Me.WriteUTF8ResourceString(__w, 35461, 2482, True)
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        If inventario Then
            __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If altas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
        End If
        If bajas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/empresas/listar_empresas.aspx?opcion=11;"");" & vbCrLf)
        End If
        If consulta Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/empresas/listar_empresas.aspx?opcion=15;"");" & vbCrLf)
        End If
        If altas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/empresas/listar_empresas.aspx?opcion=12;"");" & vbCrLf)
        End If
        If suspEmpresa Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/empresas/listar_empresas.aspx?opcion=14;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If altasCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/conductores/listar_alta_conductor.aspx;"");" & vbCrLf)
        End If
        If bajasCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=31;"");" & vbCrLf)
        End If
        If consultaCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=34;"");" & vbCrLf)
        End If
        If altasCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32;"");" & vbCrLf)
        End If
        If presupuesto Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=93;"");" & vbCrLf)
        End If
        If suspCond Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=33;"");" & vbCrLf)
        End If
        If altasCond Then
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vehiculos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If altasCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/vehiculos/listar_alta_vehiculo.aspx;"");" & vbCrLf)
        End If
        If bajasCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31;"");" & vbCrLf)
        End If
        If consultaCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34;"");" & vbCrLf)
        End If
        If altasCond Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32;"");" & vbCrLf)
        End If
        If presupuesto Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93;"");" & vbCrLf)
        End If
        If suspCond Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33;"");" & vbCrLf)
        End If
        If altasCond Then
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Despachadores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If altasdes Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/despachadores/alta_despachador.aspx;"");" & vbCrLf)
        End If
        If bajasdes Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/despachadores/listar_despachadores.aspx?opcion=21;"");" & vbCrLf)
        End If
        If detallesdesp Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/despachadores/listar_despachadores.aspx?opcion=25;"");" & vbCrLf)
        End If
        If altasdes Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/despachadores/listar_despachadores.aspx?opcion=22;"");" & vbCrLf)
        End If
        If suspDesp Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/despachadores/listar_despachadores.aspx?opcion=24;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Usuarios"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If altas_usuario Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/usuarios/alta_usuario.aspx;"");" & vbCrLf)
        End If
        If bajas_usuario Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/usuarios/listar_usuarios.aspx?opcion=41;"");" & vbCrLf)
        End If
        If usu_detalles Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/usuarios/listar_usuarios.aspx?opcion=44;"");" & vbCrLf)
        End If
        If altas_usuario Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/usuarios/listar_usuarios.aspx?opcion=42;"");" & vbCrLf)
        End If
        If susp_usuario Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/usuarios/listar_usuarios.aspx?opcion=43;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}</script>")
        Me.WriteUTF8ResourceString(__w, 37943, 1622, False)
        __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -658218162
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
