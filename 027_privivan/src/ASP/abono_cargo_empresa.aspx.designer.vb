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

            Dim opcion11, opcion12, opcion13, opcion14, opcion15, opcion31, opcion32, opcion93, opcion33, opcion34 As Boolean
            Dim opcion21, opcion22, opcion23, opcion24, opcion25, opcion41, opcion42, opcion43, opcion44 As Boolean
            Dim opcion69, opcion53, opcion91, opcion101, opcion65, opcion67, opcion95 As Boolean
            Dim opcion111, opcion112, opcion113, opcion114, opcion57, opcion59, opcion61, opcion63, opcion73 As Boolean
            Dim opcion75, opcion77, opcion79, opcion81, opcion83, opcion85, opcion87, opcion89 As Boolean
            Dim opcion130, opcion131, opcion107, mostrar As Boolean

            SQL = ""
            opcion11 = False
            opcion12 = False
            opcion13 = False
            opcion14 = False
            opcion15 = False
            opcion31 = False
            opcion32 = False
            opcion93 = False
            opcion33 = False
            opcion34 = False
            opcion21 = False
            opcion22 = False
            opcion23 = False
            opcion24 = False
            opcion25 = False
            opcion41 = False
            opcion42 = False
            opcion43 = False
            opcion44 = False
            opcion95 = False
            opcion53 = False
            mostrar = False
            opcion111 = False
            opcion112 = False
            opcion113 = False
            opcion114 = False
            opcion91 = False
            opcion101 = False
            opcion65 = False
            opcion67 = False
            opcion107 = False
            opcion57 = False
            opcion59 = False
            opcion61 = False
            opcion63 = False
            opcion73 = False
            opcion75 = False
            opcion77 = False
            opcion79 = False
            opcion81 = False
            opcion83 = False
            opcion85 = False
            opcion87 = False
            opcion89 = False
            opcion130 = False
            opcion131 = False
            opcion69 = False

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
            rs2.Close()

            SQL = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd2.CommandText = SQL
            rs2 = cmd2.ExecuteReader()

            menu = ""
            While rs2.Read()
                menu = menu & "," & Chr(34) & Trim(rs2.Item("Descripcion")) & Chr(34) & "," & Chr(34) & "http://" & Trim(rs2.Item("IPClientes")) & "/centro/remotogas/" & Chr(34) & ",,,1"
            End While
            mostrar = True
            If opcion69 = False And opcion95 = False And opcion12 = True And opcion53 = False And opcion114 = True Then mostrar = False

            Finally
                If rs2 IsNot Nothing Then rs2.Close()
                CONN2.Close()
            End Try

            Me.WriteUTF8ResourceString(__w, 16842, 2482, True)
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
