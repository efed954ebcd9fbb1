Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configuracion_zonasgasolinera_listar_zonas_aspx
        Inherits privivan.listar_zonas
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx"
            If (__initialized = False) Then
                __stringResource = Nothing
                Dim dependencies() As String = New String(6) {}
                dependencies(0) = "~/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba_configuracion.aspx"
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

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim ctrl As New Global.BunnyBear.msgBox()
            Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Configuracion Zonas de Gasolinera"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumZonaGasolinera() As TextBox
            Dim ctrl As New TextBox()
            CNumZonaGasolinera = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumZonaGasolinera"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As New TextBox()
            CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As TextBox
            Dim ctrl As New TextBox()
            CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            __ctrl.Wrap = False
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "NumZonaGasolinera"
            column.HeaderText = "No. Zona"
            Me.__BuildControl__control6(column.HeaderStyle)
            Me.__BuildControl__control7(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "NumEs"
            column.HeaderText = "No. ES"
            Me.__BuildControl__control9(column.HeaderStyle)
            Me.__BuildControl__control10(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(35.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            Me.__BuildControl__control12(column.HeaderStyle)
            Me.__BuildControl__control13(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Text = "Eliminar"
            column.HeaderText = "Eliminar"
            column.CommandName = "Delete"
            Me.__BuildControl__control15(column.HeaderStyle)
            Me.__BuildControl__control16(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Text = "Modificar"
            column.HeaderText = "Modificar"
            column.CommandName = "Edit"
            Me.__BuildControl__control18(column.HeaderStyle)
            Me.__BuildControl__control19(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As BoundColumn
            Dim column As New BoundColumn()
            column.Visible = False
            column.DataField = "PosCargas"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As DataGridColumnCollection)
            Dim colZona As BoundColumn = Me.__BuildControl__control5()
            __ctrl.Add(colZona)
            Dim colEs As BoundColumn = Me.__BuildControl__control8()
            __ctrl.Add(colEs)
            Dim colDescripcion As BoundColumn = Me.__BuildControl__control11()
            __ctrl.Add(colDescripcion)
            Dim colEliminar As ButtonColumn = Me.__BuildControl__control14()
            __ctrl.Add(colEliminar)
            Dim colModificar As ButtonColumn = Me.__BuildControl__control17()
            __ctrl.Add(colModificar)
            Dim colPosCargas As BoundColumn = Me.__BuildControl__control20()
            __ctrl.Add(colPosCargas)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosZonas() As DataGrid
            Dim ctrl As New DataGrid()
            DatosZonas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosZonas"
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.AutoGenerateColumns = False
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.ShowFooter = True
            Me.__BuildControl__control2(ctrl.ItemStyle)
            Me.__BuildControl__control3(ctrl.HeaderStyle)
            Me.__BuildControl__control4(ctrl.Columns)
            Me.__BuildControl__control21(ctrl.PagerStyle)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAlta() As Button
            Dim ctrl As New Button()
            BtnAlta = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAlta"
            ctrl.Text = "Agregar Zona"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ctrl.Method = "post"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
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
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11701, 1003, True))
            Dim ctlMensaje As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
            parser.AddParsedSubObject(ctlMensaje)
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(ctlTitulo)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            Dim ctlCNumZonaGasolinera As TextBox = Me.__BuildControlCNumZonaGasolinera()
            parser.AddParsedSubObject(ctlCNumZonaGasolinera)
            Dim ctlCDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(ctlCDescripcion)
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctlCNumUsuario)
            Dim ctlCNumEs As TextBox = Me.__BuildControlCNumEs()
            parser.AddParsedSubObject(ctlCNumEs)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecVerde"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(8, vbTab) & "<td width=""80%"">Zonas de Gasolinera</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctlLUsuario)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td align=""middle"" colSpan=""2"">&nbsp;" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td align=""middle"" colSpan=""2"">"))
            Dim ctlDatosZonas As DataGrid = Me.__BuildControlDatosZonas()
            parser.AddParsedSubObject(ctlDatosZonas)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            Dim ctlBtnAlta As Button = Me.__BuildControlBtnAlta()
            parser.AddParsedSubObject(ctlBtnAlta)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_zonasgasolinera_listar_zonas_aspx)
            Me.InitializeCulture()
            Dim ctlForma As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctlForma)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 12704, 431, True)

            Dim iden As String = Session("idenvalidar")
            Dim g_objConexion As SqlConnection = Nothing
            Dim command As New SqlCommand
            Dim reader As SqlDataReader = Nothing
            Dim sql As String
            Dim conexion As String = Application("Conexion")
            Dim cadena As String
            sql = ""
            cadena = ""
            Dim opcion112 As Boolean = False
            Dim opcion111 As Boolean = False
            Dim opcion114 As Boolean = False
            Dim opcion57 As Boolean = False
            Dim opcion113 As Boolean = False
            Dim opcion12 As Boolean = False
            Dim opcion95 As Boolean = False
            Dim opcion91 As Boolean = False
            Dim opcion137 As Boolean = False
            Dim opcion59 As Boolean = False
            Dim opcion130 As Boolean = False
            Dim opcion61 As Boolean = False
            Dim opcion63 As Boolean = False
            Dim opcion69 As Boolean = False
            Dim opcion131 As Boolean = False
            Dim opcion107 As Boolean = False
            Dim oplimconsumo As Boolean = False


            g_objConexion = New SqlConnection(conexion)
            g_objConexion.Open()
            command.Connection = g_objConexion
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            command.CommandText = sql
            command.Parameters.AddWithValue("@identificador", If(iden, ""))
            reader = command.ExecuteReader()
            While reader.Read()

                Select Case reader.Item("opcion")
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
            reader.Close()
            g_objConexion.Close()

            Me.WriteUTF8ResourceString(__w, 13135, 2017, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 15152, 1846, True)
            If opcion113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If opcion111 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If opcion114 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If opcion113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            If opcion113 Or opcion111 Or opcion114 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 16998, 736, True)
            If opcion95 Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If opcion12 Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion112 Then
                Me.WriteUTF8ResourceString(__w, 17734, 567, True)
            End If
            If opcion91 Then
                Me.WriteUTF8ResourceString(__w, 18301, 321, True)
            End If
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 18622, 1140, False)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/privivan/js/seleccion_ck.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<BODY>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            __w.Write("<br />" & vbCrLf & StrDup(2, vbTab))
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</BODY>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 418610954
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
