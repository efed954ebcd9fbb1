Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configuracion_vf_terminal_vf_aspx
        Inherits Global.gasolinera_configuracion_vf_terminal_vf
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object


        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/vf/terminal_vf.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies As String() = New String(3) {}
                dependencies(0) = "~/gasolinera/configuracion/vf/terminal_vf.aspx"
                dependencies(1) = "~/gasolinera/configuracion/vf/terminal_vf.aspx.vb"
                dependencies(2) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencies(3) = "~/comunes/idents.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
            Me.AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            idenvalidar = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As Label = New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Modificar Terminal VF"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As Label = New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumTerminal() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumTerminal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumTerminal"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            ctrl.ReadOnly = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCPrograma() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CPrograma = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPrograma"
            ctrl.MaxLength = 16
            ctrl.Columns = 40
            ctrl.ReadOnly = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CDescripcion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
            REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCVersion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CVersion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CVersion"
            ctrl.MaxLength = 16
            ctrl.Columns = 40
            ctrl.ReadOnly = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDireccionIP() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CDireccionIP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDireccionIP"
            ctrl.Columns = 20
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoTerminal() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            CTipoTerminal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoTerminal"
            ctrl.DataTextField = "Descripcion"
            ctrl.DataValueField = "TipoTerminal"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumSerie() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CNumSerie = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumSerie"
            ctrl.MaxLength = 16
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVDescripcion0() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            VDescripcion0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion0"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CNumSerie"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoTransaccion() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            CTipoTransaccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoTransaccion"
            ctrl.DataTextField = "Descripcion"
            ctrl.DataValueField = "TipoTransaccion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "0"
            item.Text = "Desconectada"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As ListItem = New ListItem()
            item.Selected = True
            item.Value = "1"
            item.Text = "Conexion OK"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "2"
            item.Text = "Conexion Error"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal items As ListItemCollection)
            Dim itemDesconectada As ListItem = __BuildControl__control3()
            items.Add(itemDesconectada)
            Dim itemConexionOK As ListItem = __BuildControl__control4()
            items.Add(itemConexionOK)
            Dim itemConexionError As ListItem = __BuildControl__control5()
            items.Add(itemConexionError)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCEstadoConexion() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            CEstadoConexion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEstadoConexion"
            __BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCAutorizacion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            CAutorizacion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CAutorizacion"
            ctrl.Columns = 40
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion1() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion1"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion2() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion2"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion3() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion3"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion4() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion4"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion5() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion5 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion5"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion6() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion6 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion6"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion7() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion7 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion7"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion8() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion8 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion8"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion9() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion9 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion9"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion10() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion10 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion10"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion11() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion11 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion11"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion12() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion12 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion12"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion13() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion13 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion13"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion14() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion14 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion14"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion15() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion15 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion15"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion16() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion16 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion16"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion17() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion17 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion17"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion18() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion18 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion18"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion19() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion19 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion19"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCOpcion20() As TextBox
            Dim ctrl As TextBox = New TextBox()
            COpcion20 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "COpcion20"
            ctrl.Columns = 2
            ctrl.MaxLength = 1
            ctrl.Text = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As Button = New Button()
            BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            ctrl.Text = "Aceptar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctrl As Button = New Button()
            BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            ctrl.Text = "Cancelar"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            Dim hiddenIdenvalidar As HtmlInputHidden = __BuildControlidenvalidar()
            parser.AddParsedSubObject(hiddenIdenvalidar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim hiddenIdenvalidar2 As HtmlInputHidden = __BuildControlidenvalidar2()
            parser.AddParsedSubObject(hiddenIdenvalidar2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim hiddenAdaptador As HtmlInputHidden = __BuildControladaptador()
            parser.AddParsedSubObject(hiddenAdaptador)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim hiddenOpcion As HtmlInputHidden = __BuildControlopcion()
            parser.AddParsedSubObject(hiddenOpcion)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17216, 1003, True))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            Dim labelTitulo As Label = __BuildControlTitulo()
            parser.AddParsedSubObject(labelTitulo)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            Dim textNumUsuario As TextBox = __BuildControlCNumUsuario()
            parser.AddParsedSubObject(textNumUsuario)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            Dim labelUsuario As Label = __BuildControlLUsuario()
            parser.AddParsedSubObject(labelUsuario)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Terminal</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim textNumTerminal As TextBox = __BuildControlCNumTerminal()
            parser.AddParsedSubObject(textNumTerminal)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Programa</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim textPrograma As TextBox = __BuildControlCPrograma()
            parser.AddParsedSubObject(textPrograma)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim textDescripcion As TextBox = __BuildControlCDescripcion()
            parser.AddParsedSubObject(textDescripcion)
            Dim validatorDescripcion As RequiredFieldValidator = __BuildControlVDescripcion()
            parser.AddParsedSubObject(validatorDescripcion)
            Dim regexDescripcion As RegularExpressionValidator = __BuildControlREDescripcion()
            parser.AddParsedSubObject(regexDescripcion)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Version</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim textVersion As TextBox = __BuildControlCVersion()
            parser.AddParsedSubObject(textVersion)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Direccion IP</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim textDireccionIP As TextBox = __BuildControlCDireccionIP()
            parser.AddParsedSubObject(textDireccionIP)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Tipo Terminal</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim listTipoTerminal As DropDownList = __BuildControlCTipoTerminal()
            parser.AddParsedSubObject(listTipoTerminal)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Serie</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim textNumSerie As TextBox = __BuildControlCNumSerie()
            parser.AddParsedSubObject(textNumSerie)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
            Dim validatorNumSerie As RequiredFieldValidator = __BuildControlVDescripcion0()
            parser.AddParsedSubObject(validatorNumSerie)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Tipo Transaccion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim listTipoTransaccion As DropDownList = __BuildControlCTipoTransaccion()
            parser.AddParsedSubObject(listTipoTransaccion)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Estado Conexion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim listEstadoConexion As DropDownList = __BuildControlCEstadoConexion()
            parser.AddParsedSubObject(listEstadoConexion)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Autorizacion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim textAutorizacion As TextBox = __BuildControlCAutorizacion()
            parser.AddParsedSubObject(textAutorizacion)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18219, 392, True))
            Dim textOpcion1 As TextBox = __BuildControlCOpcion1()
            parser.AddParsedSubObject(textOpcion1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Impresion de Tickets</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion2 As TextBox = __BuildControlCOpcion2()
            parser.AddParsedSubObject(textOpcion2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Facturar</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion3 As TextBox = __BuildControlCOpcion3()
            parser.AddParsedSubObject(textOpcion3)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Configuracion</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion4 As TextBox = __BuildControlCOpcion4()
            parser.AddParsedSubObject(textOpcion4)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 5</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion5 As TextBox = __BuildControlCOpcion5()
            parser.AddParsedSubObject(textOpcion5)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 6</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion6 As TextBox = __BuildControlCOpcion6()
            parser.AddParsedSubObject(textOpcion6)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 7</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion7 As TextBox = __BuildControlCOpcion7()
            parser.AddParsedSubObject(textOpcion7)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 8</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion8 As TextBox = __BuildControlCOpcion8()
            parser.AddParsedSubObject(textOpcion8)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 9</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion9 As TextBox = __BuildControlCOpcion9()
            parser.AddParsedSubObject(textOpcion9)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 10</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion10 As TextBox = __BuildControlCOpcion10()
            parser.AddParsedSubObject(textOpcion10)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 11</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion11 As TextBox = __BuildControlCOpcion11()
            parser.AddParsedSubObject(textOpcion11)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 12</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion12 As TextBox = __BuildControlCOpcion12()
            parser.AddParsedSubObject(textOpcion12)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 13</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion13 As TextBox = __BuildControlCOpcion13()
            parser.AddParsedSubObject(textOpcion13)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 14</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion14 As TextBox = __BuildControlCOpcion14()
            parser.AddParsedSubObject(textOpcion14)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 15</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion15 As TextBox = __BuildControlCOpcion15()
            parser.AddParsedSubObject(textOpcion15)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 16</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion16 As TextBox = __BuildControlCOpcion16()
            parser.AddParsedSubObject(textOpcion16)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 17</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion17 As TextBox = __BuildControlCOpcion17()
            parser.AddParsedSubObject(textOpcion17)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 18</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion18 As TextBox = __BuildControlCOpcion18()
            parser.AddParsedSubObject(textOpcion18)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 19</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion19 As TextBox = __BuildControlCOpcion19()
            parser.AddParsedSubObject(textOpcion19)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 20</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & Space(44)))
            Dim textOpcion20 As TextBox = __BuildControlCOpcion20()
            parser.AddParsedSubObject(textOpcion20)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(44) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(10, vbTab) & "</fieldset></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
            Dim buttonAceptar As Button = __BuildControlBtnAceptar()
            parser.AddParsedSubObject(buttonAceptar)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            Dim buttonCancelar As Button = __BuildControlBtnCancelar()
            parser.AddParsedSubObject(buttonCancelar)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As gasolinera_configuracion_vf_terminal_vf_aspx)
            Me.InitializeCulture()
            Dim form As HtmlForm = __BuildControlforma()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(form)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 18611, 431, True)
            Dim Opcion130, MenuDepto, MenuVales As Boolean
            Dim cmd As SqlCommand
            Dim cn As SqlConnection
            Dim MenuConfiguracion, ConsultaCentros As Boolean
            Dim rousuario As String
            Dim ModificarCentros, ImportarEmp, BajaCentros As Boolean
            Dim identvalidar As String = CStr(Session("idenvalidar"))
            cn = Nothing
            cmd = New SqlCommand()
            Dim Opcion61, Opcion69, AjusteSaldoOpc As Boolean
            Dim dr As SqlDataReader = Nothing
            Dim Opcion57, Opcion59, MenuReportes As Boolean
            Dim Consulta As String
            Dim cnnstring As String = CStr(Application("Conexion"))
            Consulta = ""
            rousuario = ""
            ImportarEmp = False
            Dim CierreVentas As Boolean
            Dim TransferirDepto As Boolean = False
            MenuDepto = False
            BajaCentros = False
            CierreVentas = False
            ModificarCentros = False
            ConsultaCentros = False
            MenuConfiguracion = False
            AjusteSaldoOpc = False
            Opcion57 = False
            Opcion59 = False
            Opcion61 = False
            MenuReportes = False
            MenuVales = False
            Opcion130 = False
            Dim Opcion131 As Boolean = False
            Opcion69 = False
            cn = New SqlConnection(cnnstring)
            Try
            cn.Open()
            cmd.Connection = cn
            Consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd.CommandText = Consulta
            cmd.Parameters.AddWithValue("@identificador", If(identvalidar, String.Empty))
            dr = cmd.ExecuteReader()
            While dr.Read()
                Select Case dr("opcion").ToString()
                    Case "12"
                        ImportarEmp = True
                    Case "69"
                        Opcion69 = True
                    Case "95"
                        TransferirDepto = True
                    Case "91"
                        MenuConfiguracion = True
                    Case "111"
                        BajaCentros = True
                    Case "112"
                        CierreVentas = True
                    Case "113"
                        ModificarCentros = True
                    Case "114"
                        ConsultaCentros = True
                    Case "57"
                        Opcion57 = True
                    Case "59"
                        Opcion59 = True
                    Case "61"
                        Opcion61 = True
                    Case "63"
                        MenuReportes = True
                    Case "137"
                        MenuVales = True
                    Case "130"
                        Opcion130 = True
                    Case "131"
                        Opcion131 = True
                    Case "107"
                        AjusteSaldoOpc = True
                End Select
            End While
            Finally
                If dr IsNot Nothing Then dr.Close()
                cn.Close()
            End Try
            Me.WriteUTF8ResourceString(__w, 19042, 2017, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            If MenuConfiguracion Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If MenuReportes Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If MenuConfiguracion Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If MenuVales Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 21059, 1846, True)
            If ModificarCentros Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If BajaCentros Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If ConsultaCentros Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If ModificarCentros Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            If ModificarCentros Or BajaCentros Or ConsultaCentros Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 22905, 736, True)
            If TransferirDepto Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If ImportarEmp Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            If CierreVentas Then
                Me.WriteUTF8ResourceString(__w, 23641, 567, True)
            End If
            If MenuConfiguracion Then
                Me.WriteUTF8ResourceString(__w, 24208, 321, True)
            End If
            If AjusteSaldoOpc Then
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 24529, 1140, False)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<script language=""JavaScript"" src=""/privivan/js/ocultar.js""></script>" & vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/privivan/js/listas3.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 474026821
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
