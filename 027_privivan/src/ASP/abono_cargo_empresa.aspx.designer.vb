Imports privivan
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class empresas_abono_cargo_empresa_aspx
        Inherits Global.privivan.abono_cargo_empresa
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/empresas/abono_cargo_empresa.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(4) As String
                dependencies(0) = "~/empresas/abono_cargo_empresa.aspx"
                dependencies(1) = "~/empresas/abono_cargo_empresa.aspx.vb"
                dependencies(2) = "~/comunes/menu_arriba.aspx"
                dependencies(3) = "~/comunes/arriba.asp"
                dependencies(4) = "~/comunes/idents.asp"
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

        <DebuggerNonUserCode()> _
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim ctrl As New Global.BunnyBear.msgBox()
            Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            idenvalidar = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" Cargo o Abono a Empresas"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCNumEmpresa() As TextBox
            Dim ctrl As New TextBox()
            CNumEmpresa = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEmpresa"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCRazonSocial() As Label
            Dim ctrl As New Label()
            CRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRazonSocial"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCSiglas() As Label
            Dim ctrl As New Label()
            CSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSiglas"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCRFC() As Label
            Dim ctrl As New Label()
            CRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRFC"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCSaldo() As Label
            Dim ctrl As New Label()
            CSaldo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSaldo"
            ctrl.Font.Bold = True
            ctrl.ForeColor = System.Drawing.Color.Gray
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCCreditoMaximo() As Label
            Dim ctrl As New Label()
            CCreditoMaximo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCreditoMaximo"
            ctrl.Font.Bold = True
            ctrl.ForeColor = System.Drawing.Color.Gray
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCMonto() As TextBox
            Dim ctrl As New TextBox()
            CMonto = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CMonto"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.CssClass = "Cargo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVMonto() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VMonto = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VMonto"
            ctrl.ControlToValidate = "CMonto"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlREMonto() As RangeValidator
            Dim ctrl As New RangeValidator()
            REMonto = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REMonto"
            ctrl.ControlToValidate = "CMonto"
            ctrl.ErrorMessage = "5600.99"
            ctrl.Type = ValidationDataType.Double
            ctrl.MinimumValue = "0"
            ctrl.MaximumValue = "922337203685477.5807"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As New TextBox()
            CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 30
            ctrl.Rows = 1
            ctrl.MaxLength = 30
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REDescripcion"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim item As New ListItem()
            item.Value = "1"
            item.Selected = True
            item.Text = "Cargo"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "Abono"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim itemCargo As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(itemCargo)
            Dim itemAbono As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(itemAbono)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlTipoMovimiento() As RadioButtonList
            Dim ctrl As New RadioButtonList()
            TipoMovimiento = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "TipoMovimiento"
            ctrl.CssClass = "Labels"
            ctrl.AutoPostBack = True
            Me.__BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlChkImprimir() As CheckBox
            Dim ctrl As New CheckBox()
            ChkImprimir = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ChkImprimir"
            ctrl.Text = "Imprimir Comprobante"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As New Button()
            BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Text = "Aceptar"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ctrl.Method = "post"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            Dim hiddenIdenvalidar As HtmlInputHidden = Me.__BuildControlidenvalidar()
            parser.AddParsedSubObject(hiddenIdenvalidar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim hiddenIdenvalidar2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(hiddenIdenvalidar2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim hiddenAdaptador As HtmlInputHidden = Me.__BuildControladaptador()
            parser.AddParsedSubObject(hiddenAdaptador)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim hiddenOpcion As HtmlInputHidden = Me.__BuildControlopcion()
            parser.AddParsedSubObject(hiddenOpcion)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14504, 1003, True))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            Dim labelTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(labelTitulo)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            Dim textNumEmpresa As TextBox = Me.__BuildControlCNumEmpresa()
            parser.AddParsedSubObject(textNumEmpresa)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            Dim textNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(textNumUsuario)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td width=""80%"">Datos de la Empresa</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            Dim labelUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(labelUsuario)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td width=""15%"">&nbsp;Razon Social:</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""55%"">"))
            Dim labelRazonSocial As Label = Me.__BuildControlCRazonSocial()
            parser.AddParsedSubObject(labelRazonSocial)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""15%"">Nombre Corto:</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""15%"">"))
            Dim labelSiglas As Label = Me.__BuildControlCSiglas()
            parser.AddParsedSubObject(labelSiglas)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;RFC:</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim labelRFC As Label = Me.__BuildControlCRFC()
            parser.AddParsedSubObject(labelRFC)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(12, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td><font color=""#000099"">Saldo:</font></td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""right"">"))
            Dim labelSaldo As Label = Me.__BuildControlCSaldo()
            parser.AddParsedSubObject(labelSaldo)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td><font color=""#000099"">Credito Maximo:</font></td>" & vbCrLf & StrDup(14, vbTab) & "<td align=""right"">"))
            Dim labelCreditoMaximo As Label = Me.__BuildControlCCreditoMaximo()
            parser.AddParsedSubObject(labelCreditoMaximo)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15507, 587, True))
            Dim textMonto As TextBox = Me.__BuildControlCMonto()
            parser.AddParsedSubObject(textMonto)
            Dim validatorMonto As RequiredFieldValidator = Me.__BuildControlVMonto()
            parser.AddParsedSubObject(validatorMonto)
            Dim rangeMonto As RangeValidator = Me.__BuildControlREMonto()
            parser.AddParsedSubObject(rangeMonto)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim textDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(textDescripcion)
            Dim validatorDescripcion As RequiredFieldValidator = Me.__BuildControlVDescripcion()
            parser.AddParsedSubObject(validatorDescripcion)
            Dim regexDescripcion As RegularExpressionValidator = Me.__BuildControlREDescripcion()
            parser.AddParsedSubObject(regexDescripcion)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Tipo Movimiento</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim listTipoMovimiento As RadioButtonList = Me.__BuildControlTipoMovimiento()
            parser.AddParsedSubObject(listTipoMovimiento)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim checkImprimir As CheckBox = Me.__BuildControlChkImprimir()
            parser.AddParsedSubObject(checkImprimir)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim buttonAceptar As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(buttonAceptar)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16094, 317, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As empresas_abono_cargo_empresa_aspx)
            Me.InitializeCulture()
            Dim ctrlMensaje As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim ctrlForma As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctrlMensaje)
            ctrlForma = Me.__BuildControlforma()
            parser.AddParsedSubObject(ctrlForma)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 16411, 431, True)
            Dim idx As String
            idx = CStr(Session("idenvalidar"))
            Dim SQL As String
            Dim CONN2 As SqlClient.SqlConnection
            Dim cmd2 As New SqlClient.SqlCommand
            Dim rs2 As SqlClient.SqlDataReader
            Dim menu As String
            Dim BD As String = CStr(Application("Conexion"))

            Dim aut1, aut2, aut3, aut4, aut5, aut6, aut7, aut8, aut9, aut10 As Boolean
            Dim aut11, aut12, aut13, aut14, aut15, aut16, aut17, aut18, aut19 As Boolean
            Dim aut20, aut21, aut22, aut23, aut24, aut25, aut27 As Boolean
            Dim aut28, aut29, aut30, aut31, aut32, aut33, aut34, aut35, aut36 As Boolean
            Dim aut37, aut38, aut39, aut40, aut41, aut42, aut43, aut44 As Boolean
            Dim aut45, aut46, aut47, aut48 As Boolean

            SQL = ""
            aut1 = False
            aut2 = False
            aut3 = False
            aut4 = False
            aut5 = False
            aut6 = False
            aut7 = False
            aut8 = False
            aut9 = False
            aut10 = False
            aut11 = False
            aut12 = False
            aut13 = False
            aut14 = False
            aut15 = False
            aut16 = False
            aut17 = False
            aut18 = False
            aut19 = False
            aut27 = False
            aut21 = False
            aut48 = False
            aut28 = False
            aut29 = False
            aut30 = False
            aut31 = False
            aut22 = False
            aut23 = False
            aut24 = False
            aut25 = False
            aut47 = False
            aut32 = False
            aut33 = False
            aut34 = False
            aut35 = False
            aut36 = False
            aut37 = False
            aut38 = False
            aut39 = False
            aut40 = False
            aut41 = False
            aut42 = False
            aut43 = False
            aut44 = False
            aut45 = False
            aut46 = False
            aut20 = False

            CONN2 = New SqlClient.SqlConnection(BD)
            Try
            CONN2.Open()
            cmd2.Connection = CONN2

            SQL = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd2.CommandText = SQL
            cmd2.Parameters.AddWithValue("@identificador", If(idx, ""))
            rs2 = cmd2.ExecuteReader()

            While rs2.Read()
                If rs2.IsDBNull(rs2.GetOrdinal("opcion")) Then Continue While
                Select Case rs2.Item("opcion")
                    Case "11"
                        aut1 = True
                    Case "12"
                        aut2 = True
                    Case "13"
                        aut3 = True
                    Case "14"
                        aut4 = True
                    Case "15"
                        aut5 = True
                    Case "31"
                        aut6 = True
                    Case "32"
                        aut7 = True
                    Case "93"
                        aut8 = True
                    Case "33"
                        aut9 = True
                    Case "34"
                        aut10 = True
                    Case "21"
                        aut11 = True
                    Case "22"
                        aut12 = True
                    Case "23"
                        aut13 = True
                    Case "24"
                        aut14 = True
                    Case "25"
                        aut15 = True
                    Case "41"
                        aut16 = True
                    Case "42"
                        aut17 = True
                    Case "43"
                        aut18 = True
                    Case "44"
                        aut19 = True
                    Case "69"
                        aut20 = True
                    Case "95"
                        aut27 = True
                    Case "53"
                        aut21 = True
                    Case "91"
                        aut22 = True
                    Case "101"
                        aut23 = True
                    Case "65"
                        aut24 = True
                    Case "67"
                        aut25 = True
                    Case "111"
                        aut28 = True
                    Case "112"
                        aut29 = True
                    Case "113"
                        aut30 = True
                    Case "114"
                        aut31 = True
                    Case "57"
                        aut32 = True
                    Case "59"
                        aut33 = True
                    Case "61"
                        aut34 = True
                    Case "63"
                        aut35 = True
                    Case "73"
                        aut36 = True
                    Case "75"
                        aut37 = True
                    Case "77"
                        aut38 = True
                    Case "79"
                        aut39 = True
                    Case "81"
                        aut40 = True
                    Case "83"
                        aut41 = True
                    Case "85"
                        aut42 = True
                    Case "87"
                        aut43 = True
                    Case "89"
                        aut44 = True
                    Case "130"
                        aut45 = True
                    Case "131"
                        aut46 = True
                    Case "107"
                        aut47 = True
                End Select
            End While
            rs2.Close()

            SQL = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd2.CommandText = SQL
            rs2 = cmd2.ExecuteReader()

            menu = ""
            While rs2.Read()
                menu = menu & "," & Chr(34) & Trim(rs2.Item("Descripcion")) & Chr(34) & "," & Chr(34) & "http://" & Trim(rs2.Item("IPClientes")) & "/centro/remotogas/" & Chr(34) & ",,,1"
            End While
            aut48 = True
            If aut20 = False And aut27 = False And aut2 = True And aut21 = False And aut31 = True Then aut48 = False

            Finally
                If rs2 IsNot Nothing Then rs2.Close()
                CONN2.Close()
            End Try

            Me.WriteUTF8ResourceString(__w, 16842, 2482, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            If aut20 Then
                __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If aut2 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
            End If
            If aut1 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/empresas/listar_empresas.aspx?opcion=11;"");" & vbCrLf)
            End If
            If aut5 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/empresas/listar_empresas.aspx?opcion=15;"");" & vbCrLf)
            End If
            If aut2 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/empresas/listar_empresas.aspx?opcion=12;"");" & vbCrLf)
            End If
            If aut4 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/empresas/listar_empresas.aspx?opcion=14;"");" & vbCrLf)
            End If

            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If aut7 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/conductores/listar_alta_conductor.aspx;"");" & vbCrLf)
            End If
            If aut6 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=31;"");" & vbCrLf)
            End If
            If aut10 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=34;"");" & vbCrLf)
            End If
            If aut7 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32;"");" & vbCrLf)
            End If
            If aut8 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=93;"");" & vbCrLf)
            End If
            If aut9 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=33;"");" & vbCrLf)
            End If
            If aut7 Then
                __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
            End If

            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vehiculos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If aut7 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/vehiculos/listar_alta_vehiculo.aspx;"");" & vbCrLf)
            End If
            If aut6 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31;"");" & vbCrLf)
            End If
            If aut10 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34;"");" & vbCrLf)
            End If
            If aut7 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32;"");" & vbCrLf)
            End If
            If aut8 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93;"");" & vbCrLf)
            End If
            If aut9 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33;"");" & vbCrLf)
            End If
            If aut7 Then
                __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1;"");" & vbCrLf)
            End If

            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Despachadores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If aut12 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/despachadores/alta_despachador.aspx;"");" & vbCrLf)
            End If
            If aut11 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/despachadores/listar_despachadores.aspx?opcion=21;"");" & vbCrLf)
            End If
            If aut15 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/despachadores/listar_despachadores.aspx?opcion=25;"");" & vbCrLf)
            End If
            If aut12 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/despachadores/listar_despachadores.aspx?opcion=22;"");" & vbCrLf)
            End If
            If aut14 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/despachadores/listar_despachadores.aspx?opcion=24;"");" & vbCrLf)
            End If

            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Usuarios"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If aut17 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/usuarios/alta_usuario.aspx;"");" & vbCrLf)
            End If
            If aut16 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/usuarios/listar_usuarios.aspx?opcion=41;"");" & vbCrLf)
            End If
            If aut19 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/usuarios/listar_usuarios.aspx?opcion=44;"");" & vbCrLf)
            End If
            If aut17 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/usuarios/listar_usuarios.aspx?opcion=42;"");" & vbCrLf)
            End If
            If aut18 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/usuarios/listar_usuarios.aspx?opcion=43;"");" & vbCrLf)
            End If

            __w.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(__w, 19324, 1622, False)
            __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/privivan/js/seleccion_ck.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<BODY>" & vbCrLf & vbTab & vbTab)
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            __w.Write("</font>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & vbTab & "document.forma.CMonto.focus();" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</BODY>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -167758721
        End Function

        <DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
