Option Explicit On

Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class usuarios_modifica_usuario_aspx
        Inherits privivan.modifica_usuario
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object


        <DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/usuarios/modifica_usuario.aspx"
            If Not usuarios_modifica_usuario_aspx.__initialized Then
                usuarios_modifica_usuario_aspx.__stringResource = Nothing
                Dim dependencies As String() = New String(6) {}
                dependencies(0) = "~/usuarios/modifica_usuario.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/usuarios/modifica_usuario.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba.aspx"
                dependencies(5) = "~/comunes/arriba.asp"
                dependencies(6) = "~/comunes/idents.asp"
                usuarios_modifica_usuario_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                usuarios_modifica_usuario_aspx.__initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
            Me.AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.idenvalidar = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar"
            __ctrl.Name = "idenvalidar"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.idenvalidar2 = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar2"
            __ctrl.Name = "idenvalidar2"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.adaptador = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "adaptador"
            __ctrl.Name = "adaptador"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.opcion = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "opcion"
            __ctrl.Name = "opcion"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As Label = New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(" Modificar Usuarios"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCIdentificadorAnt() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.CIdentificadorAnt = __ctrl
            __ctrl.ID = "CIdentificadorAnt"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.Name = "CIdentificadorAnt"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCLocalizacion() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.CLocalizacion = __ctrl
            __ctrl.ID = "CLocalizacion"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.Name = "CLocalizacion"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuarioMaster() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumUsuarioMaster = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuarioMaster"
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCClaveAnt() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CClaveAnt = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CClaveAnt"
            __ctrl.Columns = 13
            __ctrl.MaxLength = 10
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As Label = New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCIdentificador() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CIdentificador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CIdentificador"
            __ctrl.Columns = 30
            __ctrl.MaxLength = 16
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVIdentificador() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VIdentificador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VIdentificador"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CIdentificador"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlREIdentificador() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REIdentificador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REIdentificador"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CIdentificador"
            __ctrl.ValidationExpression = "([a-fA-F0-9]*)*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtnLeer() As Button
            Dim __ctrl As Button = New Button()
            Me.BtnLeer = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnLeer"
            __ctrl.CausesValidation = False
            __ctrl.Text = "Leer"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCEstadoOper() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.CEstadoOper = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CEstadoOper"
            __ctrl.DataTextField = "Descripcion"
            __ctrl.DataValueField = "EstadoOper"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCNombre() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNombre"
            __ctrl.Columns = 30
            __ctrl.MaxLength = 30
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVNombre() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VNombre"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CNombre"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlRENombre() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.RENombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RENombre"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CNombre"
            __ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCSobreNombre() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CSobreNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CSobreNombre"
            __ctrl.Columns = 13
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVSobreNombre() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VSobreNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VSobreNombre"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CSobreNombre"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlRESobreNombre() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.RESobreNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RESobreNombre"
            __ctrl.ErrorMessage = "Error"
            __ctrl.ControlToValidate = "CSobreNombre"
            __ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCDias() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CDias = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDias"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            __ctrl.Columns = 1
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVCDias() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VCDias = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VCDias"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CDias"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlRangeValidator2() As RangeValidator
            Dim __ctrl As RangeValidator = New RangeValidator()
            Me.RangeValidator2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RangeValidator2"
            __ctrl.ErrorMessage = "0 Dias - 365 Dias"
            __ctrl.ControlToValidate = "CDias"
            __ctrl.MaximumValue = "365"
            __ctrl.MinimumValue = "0"
            __ctrl.Type = ValidationDataType.Integer
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "0"
            __ctrl.Text = "SIN ASIGNAR"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "1"
            __ctrl.Text = "A"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "2"
            __ctrl.Text = "B"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim itemSinAsignar As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(itemSinAsignar)
            Dim itemA As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(itemA)
            Dim itemB As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(itemB)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCTipoPantalla() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.CTipoPantalla = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CTipoPantalla"
            Me.__BuildControl__control2(__ctrl.Items)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCHoras() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CHoras = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CHoras"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            __ctrl.Columns = 1
            __ctrl.MaxLength = 4
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVHoras() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VHoras = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VHoras"
            __ctrl.ErrorMessage = "*"
            __ctrl.ControlToValidate = "CHoras"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlREHoraInicial() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            Me.REHoraInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REHoraInicial"
            __ctrl.ControlToValidate = "CHoras"
            __ctrl.ErrorMessage = "hhmm"
            __ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCClave() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CClave = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CClave"
            __ctrl.Columns = 13
            __ctrl.MaxLength = 10
            __ctrl.TextMode = TextBoxMode.Password
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCOpciones() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.COpciones = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ToolTip = "1.NO Facturar Tickets Reimpresos\n2.ReImpresion Tickets solo 30 Minutos"
            __ctrl.ID = "COpciones"
            __ctrl.Columns = 13
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtnOpcionesAutorizadas() As HtmlInputButton
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnOpcionesAutorizadas = __ctrl
            __ctrl.ID = "BtnOpcionesAutorizadas"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',9);")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "Opciones Autorizadas"
            __ctrl.Name = "BtnOpcionesAutorizadas"
            CType(__ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtnTipoProdAutorizados() As HtmlInputButton
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnTipoProdAutorizados = __ctrl
            __ctrl.ID = "BtnTipoProdAutorizados"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',10);")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "Tipo Productos Autorizados"
            __ctrl.Name = "BtnTipoProdAutorizados"
            CType(__ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtnAceptar() As Button
            Dim __ctrl As Button = New Button()
            Me.BtnAceptar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAceptar"
            __ctrl.Text = "Aceptar"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlOpcionesDisp() As HtmlSelect
            Dim __ctrl As HtmlSelect = New HtmlSelect()
            Me.OpcionesDisp = __ctrl
            __ctrl.ID = "OpcionesDisp"
            __ctrl.Multiple = True
            __ctrl.Size = 15
            __ctrl.Name = "OpcionesDisp"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlOpcionesAut() As HtmlSelect
            Dim __ctrl As HtmlSelect = New HtmlSelect()
            Me.OpcionesAut = __ctrl
            __ctrl.ID = "OpcionesAut"
            __ctrl.Multiple = True
            __ctrl.Size = 15
            __ctrl.Name = "OpcionesAut"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlProductosDisp() As HtmlSelect
            Dim __ctrl As HtmlSelect = New HtmlSelect()
            Me.ProductosDisp = __ctrl
            __ctrl.ID = "ProductosDisp"
            __ctrl.Multiple = True
            __ctrl.Size = 10
            __ctrl.Name = "ProductosDisp"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlProductosAut() As HtmlSelect
            Dim __ctrl As HtmlSelect = New HtmlSelect()
            Me.ProductosAut = __ctrl
            __ctrl.ID = "ProductosAut"
            __ctrl.Multiple = True
            __ctrl.Size = 10
            __ctrl.Name = "ProductosAut"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            Dim ctlIdenvalidar As HtmlInputHidden = Me.__BuildControlidenvalidar()
            __parser.AddParsedSubObject(ctlIdenvalidar)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlIdenvalidar2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            __parser.AddParsedSubObject(ctlIdenvalidar2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlAdaptador As HtmlInputHidden = Me.__BuildControladaptador()
            __parser.AddParsedSubObject(ctlAdaptador)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlOpcion As HtmlInputHidden = Me.__BuildControlopcion()
            __parser.AddParsedSubObject(ctlOpcion)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26876, 1003, True))
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            __parser.AddParsedSubObject(ctlTitulo)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>"))
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            __parser.AddParsedSubObject(ctlCNumUsuario)
            Dim ctlCIdentificadorAnt As HtmlInputHidden = Me.__BuildControlCIdentificadorAnt()
            __parser.AddParsedSubObject(ctlCIdentificadorAnt)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            Dim ctlCLocalizacion As HtmlInputHidden = Me.__BuildControlCLocalizacion()
            __parser.AddParsedSubObject(ctlCLocalizacion)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            Dim ctlCNumUsuarioMaster As TextBox = Me.__BuildControlCNumUsuarioMaster()
            __parser.AddParsedSubObject(ctlCNumUsuarioMaster)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim ctlCClaveAnt As TextBox = Me.__BuildControlCClaveAnt()
            __parser.AddParsedSubObject(ctlCClaveAnt)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(ctlLUsuario)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Identificador</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCIdentificador As TextBox = Me.__BuildControlCIdentificador()
            __parser.AddParsedSubObject(ctlCIdentificador)
            Dim ctlVIdentificador As RequiredFieldValidator = Me.__BuildControlVIdentificador()
            __parser.AddParsedSubObject(ctlVIdentificador)
            Dim ctlREIdentificador As RegularExpressionValidator = Me.__BuildControlREIdentificador()
            __parser.AddParsedSubObject(ctlREIdentificador)
            Dim ctlBtnLeer As Button = Me.__BuildControlBtnLeer()
            __parser.AddParsedSubObject(ctlBtnLeer)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Estado Operacion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCEstadoOper As DropDownList = Me.__BuildControlCEstadoOper()
            __parser.AddParsedSubObject(ctlCEstadoOper)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Nombre</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCNombre As TextBox = Me.__BuildControlCNombre()
            __parser.AddParsedSubObject(ctlCNombre)
            Dim ctlVNombre As RequiredFieldValidator = Me.__BuildControlVNombre()
            __parser.AddParsedSubObject(ctlVNombre)
            Dim ctlRENombre As RegularExpressionValidator = Me.__BuildControlRENombre()
            __parser.AddParsedSubObject(ctlRENombre)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Nombre Corto</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCSobreNombre As TextBox = Me.__BuildControlCSobreNombre()
            __parser.AddParsedSubObject(ctlCSobreNombre)
            Dim ctlVSobreNombre As RequiredFieldValidator = Me.__BuildControlVSobreNombre()
            __parser.AddParsedSubObject(ctlVSobreNombre)
            Dim ctlRESobreNombre As RegularExpressionValidator = Me.__BuildControlRESobreNombre()
            __parser.AddParsedSubObject(ctlRESobreNombre)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(12, vbTab) & "<hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Facturar Movimientos</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCDias As TextBox = Me.__BuildControlCDias()
            __parser.AddParsedSubObject(ctlCDias)
            __parser.AddParsedSubObject(New LiteralControl("Dias" & vbCrLf & StrDup(12, vbTab)))
            Dim ctlVCDias As RequiredFieldValidator = Me.__BuildControlVCDias()
            __parser.AddParsedSubObject(ctlVCDias)
            Dim ctlRangeValidator2 As RangeValidator = Me.__BuildControlRangeValidator2()
            __parser.AddParsedSubObject(ctlRangeValidator2)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Opcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCTipoPantalla As DropDownList = Me.__BuildControlCTipoPantalla()
            __parser.AddParsedSubObject(ctlCTipoPantalla)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Anteriores a</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCHoras As TextBox = Me.__BuildControlCHoras()
            __parser.AddParsedSubObject(ctlCHoras)
            __parser.AddParsedSubObject(New LiteralControl("Horas " & vbCrLf & StrDup(12, vbTab) & "con Minutos&nbsp;" & vbCrLf & StrDup(12, vbTab)))
            Dim ctlVHoras As RequiredFieldValidator = Me.__BuildControlVHoras()
            __parser.AddParsedSubObject(ctlVHoras)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
            Dim ctlREHoraInicial As RegularExpressionValidator = Me.__BuildControlREHoraInicial()
            __parser.AddParsedSubObject(ctlREHoraInicial)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Clave</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCClave As TextBox = Me.__BuildControlCClave()
            __parser.AddParsedSubObject(ctlCClave)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Opciones</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCOpciones As TextBox = Me.__BuildControlCOpciones()
            __parser.AddParsedSubObject(ctlCOpciones)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(12, vbTab) & "<hr>" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
            Dim ctlBtnOpcionesAutorizadas As HtmlInputButton = Me.__BuildControlBtnOpcionesAutorizadas()
            __parser.AddParsedSubObject(ctlBtnOpcionesAutorizadas)
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(12, vbTab)))
            Dim ctlBtnTipoProdAutorizados As HtmlInputButton = Me.__BuildControlBtnTipoProdAutorizados()
            __parser.AddParsedSubObject(ctlBtnTipoProdAutorizados)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlBtnAceptar As Button = Me.__BuildControlBtnAceptar()
            __parser.AddParsedSubObject(ctlBtnAceptar)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27879, 2671, True))
            Dim ctlOpcionesDisp As HtmlSelect = Me.__BuildControlOpcionesDisp()
            __parser.AddParsedSubObject(ctlOpcionesDisp)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30550, 354, True))
            __parser.AddParsedSubObject(New LiteralControl("<input type=""button"" value=""&gt;&gt;"" onclick=""mover('OpcionesDisp','OpcionesAut');"" /><input type=""button"" value=""&lt;&lt;"" onclick=""mover('OpcionesAut','OpcionesDisp');"" />"))
            Dim ctlOpcionesAut As HtmlSelect = Me.__BuildControlOpcionesAut()
            __parser.AddParsedSubObject(ctlOpcionesAut)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30904, 2733, True))
            Dim ctlProductosDisp As HtmlSelect = Me.__BuildControlProductosDisp()
            __parser.AddParsedSubObject(ctlProductosDisp)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33637, 354, True))
            __parser.AddParsedSubObject(New LiteralControl("<input type=""button"" value=""&gt;&gt;"" onclick=""mover('ProductosDisp','ProductosAut');"" /><input type=""button"" value=""&lt;&lt;"" onclick=""mover('ProductosAut','ProductosDisp');"" />"))
            Dim ctlProductosAut As HtmlSelect = Me.__BuildControlProductosAut()
            __parser.AddParsedSubObject(ctlProductosAut)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33991, 543, True))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As usuarios_modifica_usuario_aspx)
            Me.InitializeCulture()
            Dim ctlForma As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(ctlForma)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 34534, 431, True)
            __w.Write("<script type=""text/javascript"">" & vbCrLf & "function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }" & vbCrLf & "function ver(tabla, n) { var l = n == 9 ? [""OpcionesDisp"", ""OpcionesAut""] : [""ProductosDisp"", ""ProductosAut""]; for (var i = 0; i < l.length; i++) { var e = document.getElementById(l[i]); e.style.display = e.style.display == ""none"" ? """" : ""none""; } }" & vbCrLf & "function subm() { var l = [""OpcionesAut"", ""ProductosAut""]; for (var i = 0; i < l.length; i++) { var s = document.getElementById(l[i]); for (var j = 0; j < s.options.length; j++) s.options[j].selected = true; } }" & vbCrLf & "</script>" & vbCrLf)
            Dim idenvalidar As String = Session("idenvalidar")
            Dim cn4 As SqlConnection
            Dim cm4 As SqlCommand
            Dim Centros As String
            cn4 = Nothing
            cm4 = New SqlCommand
            Dim cr4 As SqlDataReader = Nothing
            Dim conn1 As String = Application("Conexion")
            Dim sql4 As String = ""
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
            Dim permitido As Boolean = False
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

            cn4 = New SqlConnection(conn1)
            Try
            cn4.Open()
            cm4.Connection = cn4

            sql4 = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"

            cm4.CommandText = sql4
            cm4.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
            cr4 = cm4.ExecuteReader

            While cr4.Read
                Select Case Convert.ToString(cr4.Item("opcion"))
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

            cr4.Close()

            'aqui cargo los centros, para que se puedan autorizar o no..
            sql4 = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cm4.CommandText = sql4
            cr4 = cm4.ExecuteReader

            Centros = ""
            While cr4.Read()
                Centros = Centros & ",""" & Trim(cr4.Item("Descripcion")) _
                & """,""" & "http://" & Trim(cr4.Item("IPClientes")) & "/centro/remotogas/"",,,1"
            End While

            permitido = True

            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
                permitido = False
            End If
            cr4.Close()
            cn4.Close()
            Finally
                If cr4 IsNot Nothing Then cr4.Close()
                cn4.Close()
            End Try

            'fin del script para validar opciones
            Me.WriteUTF8ResourceString(__w, 34965, 2482, True)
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
            Me.WriteUTF8ResourceString(__w, 37447, 1622, False)
            Me.WriteUTF8ResourceString(__w, 39069, 538, True)
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(usuarios_modifica_usuario_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(usuarios_modifica_usuario_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1871464619
        End Function

        <DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
