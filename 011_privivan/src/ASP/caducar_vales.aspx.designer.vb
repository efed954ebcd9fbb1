Imports privivan
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class vales_caducar_vales_aspx
    Inherits privivan.vales_caducar_vales
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    Private Shared _initialized As Boolean
    Private Shared _stringResource As Object
    Private Shared _fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/vales/caducar_vales.aspx"
        If Not _initialized Then
            _stringResource = Nothing
            Dim dependencies(4) As String
            dependencies(0) = "~/vales/caducar_vales.aspx"
            dependencies(1) = "~/vales/caducar_vales.aspx.vb"
            dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(3) = "~/comunes/arriba.asp"
            dependencies(4) = "~/comunes/idents.asp"
            _fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            _initialized = True
        End If
        Server.ScriptTimeout = 30000000
        AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function BuildControlMensaje() As BunnyBear.msgBox
        Dim ctrl As New BunnyBear.msgBox()
        Mensaje = ctrl
        CType(ctrl, Control).ApplyStyleSheetSkin(Me)
        CType(ctrl, Control).ID = "Mensaje"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlidenvalidar() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        idenvalidar = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlidenvalidar2() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControladaptador() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlopcion() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" Caducar Vales"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlCNumUsuario() As TextBox
        Dim ctrl As New TextBox()
        CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControltxtDiasCaducidad() As TextBox
        Dim ctrl As New TextBox()
        txtDiasCaducidad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtDiasCaducidad"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlbtnBuscar() As Button
        Dim ctrl As New Button()
        btnBuscar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnBuscar"
        ctrl.Text = "Buscar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildDatosValesItemStyle(ByVal style As TableItemStyle)
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildDatosValesHeaderStyle(ByVal style As TableItemStyle)
        style.BackColor = Color.FromArgb(0, 0, 153)
        style.Font.Bold = True
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        style.Font.Names = fontNames
        style.ForeColor = Color.White
        style.HorizontalAlign = HorizontalAlign.Center
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildControlchkMarcado() As CheckBox
        Dim ctrl As New CheckBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Checked = True
        ctrl.ID = "chkMarcado"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildCaducarItemTemplate(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        parser.AddParsedSubObject(BuildControlchkMarcado())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildCaducarItemStyle(ByVal style As TableItemStyle)
        style.Font.Bold = False
        style.Font.Italic = False
        style.Font.Overline = False
        style.Font.Strikeout = False
        style.Font.Underline = False
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildCaducarColumn() As TemplateColumn
        Dim column As New TemplateColumn()
        column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildCaducarItemTemplate))
        column.HeaderText = "Caducar"
        BuildCaducarItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildValesItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildValesColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Vales"
        column.HeaderText = "Vales"
        BuildValesItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildDescripcionItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildDescripcionColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Descripcion"
        column.HeaderText = "Descripcion"
        BuildDescripcionItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildFacturaItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildFacturaColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Factura"
        column.HeaderText = "Factura"
        BuildFacturaItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildRazonSocialItemStyle(ByVal style As TableItemStyle)
        style.Font.Bold = True
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildRazonSocialColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "RazonSocial"
        column.HeaderText = "RazonSocial"
        BuildRazonSocialItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildFechaTransitoItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildFechaTransitoColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "FechaTransito"
        column.HeaderText = "FechaTransito"
        BuildFechaTransitoItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildDiasVencidoItemStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildDiasVencidoColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "DiasVencido"
        column.HeaderText = "DiasVencidos"
        BuildDiasVencidoItemStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildNumFacturaColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "NumFactura"
        column.Visible = False
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildNumSerieColumn() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "NumSerie"
        column.Visible = False
        Return column
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildDatosValesColumns(ByVal columns As DataGridColumnCollection)
        columns.Add(BuildCaducarColumn())
        columns.Add(BuildValesColumn())
        columns.Add(BuildDescripcionColumn())
        columns.Add(BuildFacturaColumn())
        columns.Add(BuildRazonSocialColumn())
        columns.Add(BuildFechaTransitoColumn())
        columns.Add(BuildDiasVencidoColumn())
        columns.Add(BuildNumFacturaColumn())
        columns.Add(BuildNumSerieColumn())
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildDatosValesPagerStyle(ByVal style As DataGridPagerStyle)
        style.Mode = PagerMode.NumericPages
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildControlDatosVales() As DataGrid
        Dim ctrl As New DataGrid()
        DatosVales = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosVales"
        ctrl.AutoGenerateColumns = False
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        ctrl.Font.Names = fontNames
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Width = New Unit(95.0R, UnitType.Percentage)
        BuildDatosValesItemStyle(ctrl.ItemStyle)
        BuildDatosValesHeaderStyle(ctrl.HeaderStyle)
        BuildDatosValesColumns(ctrl.Columns)
        BuildDatosValesPagerStyle(ctrl.PagerStyle)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControllblError() As Label
        Dim ctrl As New Label()
        lblError = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblError"
        ctrl.ForeColor = Color.Red
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlbtnCaducar() As Button
        Dim ctrl As New Button()
        btnCaducar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnCaducar"
        ctrl.Text = "Caducar Seleccionados"
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlPanelBusqueda() As Panel
        Dim ctrl As New Panel()
        PanelBusqueda = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "PanelBusqueda"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecVerde"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#006600"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""80%"">Caducar Vales</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlLUsuario())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18558, 275, True))
        parser.AddParsedSubObject(BuildControltxtDiasCaducidad())
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                                    "))
        parser.AddParsedSubObject(BuildControlbtnBuscar())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td vAlign=""top"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                "))
        parser.AddParsedSubObject(BuildControlDatosVales())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                   </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                <td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                    "))
        parser.AddParsedSubObject(BuildControllblError())
        parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                "))
        parser.AddParsedSubObject(BuildControlbtnCaducar())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        forma = ctrl
        ctrl.ID = "forma"
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        ctrl.Name = "forma"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlidenvalidar())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(BuildControlidenvalidar2())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(BuildControladaptador())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(BuildControlopcion())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18833, 1003, True))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        parser.AddParsedSubObject(BuildControlTitulo())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlCNumUsuario())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        parser.AddParsedSubObject(BuildControlPanelBusqueda())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildControlCuerpo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("body")
        Cuerpo = ctrl
        ctrl.ID = "Cuerpo"
        Dim mensajeCtrl As BunnyBear.msgBox = BuildControlMensaje()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(mensajeCtrl)
        parser.AddParsedSubObject(BuildControlforma())
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderCuerpo))
        Return ctrl
    End Function

    Private Sub RenderCuerpo(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        writer.Write(vbCrLf & vbTab & vbTab)
        writer.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        writer.Write("</font>" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        parameterContainer.Controls(1).RenderControl(writer)
        writer.Write(vbCrLf & vbTab)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub BuildControlTree(ByVal page As vales_caducar_vales_aspx)
        InitializeCulture()
        Dim body As HtmlGenericControl = BuildControlCuerpo()
        Dim parser As IParserAccessor = page
        parser.AddParsedSubObject(body)
        page.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPage))
    End Sub

    Private Sub RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(writer, 19836, 431, True)
        Dim identificador As String = Session("idenvalidar")
        Dim conexion As SqlConnection = Nothing
        Dim cmd As New SqlCommand()
        Dim lector As SqlDataReader = Nothing
        Dim cadenaConexion As String = Application("Conexion")
        Dim sql As String = ""
        Dim cortesPC As String = ""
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
        Dim modoDespacho As Boolean = False
        Dim permitido As Boolean = False
        Dim opcion111 As Boolean = False
        Dim opcion112 As Boolean = False
        Dim opcion113 As Boolean = False
        Dim opcion114 As Boolean = False
        Dim opcion91 As Boolean = False
        Dim opcion101 As Boolean = False
        Dim opcion139 As Boolean = False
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
        Dim opcion99 As Boolean = False
        Dim opcion133 As Boolean = False
        Dim opcion81 As Boolean = False
        Dim opcion83 As Boolean = False
        Dim opcion85 As Boolean = False
        Dim opcion87 As Boolean = False
        Dim opcion89 As Boolean = False
        Dim opcion130 As Boolean = False
        Dim opcion131 As Boolean = False
        Dim opcion135 As Boolean = False
        Dim opcion137 As Boolean = False
        Dim opcion69 As Boolean = False
        Dim hayCentros As Boolean = False
        Dim opcion127 As Boolean = False
        Dim opcion129 As Boolean = False
        Dim opcion150 As Boolean = False
        Dim centros As String

        Try
        conexion = New SqlConnection(cadenaConexion)
        conexion.Open()
        cmd.Connection = conexion
        sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = cmd.ExecuteReader()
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
                Case "139"
                    opcion139 = True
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
                Case "133"
                    opcion133 = True
                Case "131"
                    opcion131 = True
                Case "135"
                    opcion135 = True
                Case "137"
                    opcion137 = True
                Case "99"
                    opcion99 = True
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
                Case "127"
                    opcion127 = True
                Case "129"
                    opcion129 = True
                Case "150"
                    opcion150 = True
                Case "107"
                    opcion107 = True
            End Select
        End While
        lector.Close()

        sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
            If lector("Opcion") = "1" Then
                cortesPC = "1"
                Session("cortesPC") = "1"
            Else
                cortesPC = "0"
                Session("cortesPC") = "0"
            End If
        End While
        lector.Close()

        sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
        Session("FacturacionElectronica") = "0"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
            If lector("FE") = "1" Or lector("FE") = "2" Then
                Session("FacturacionElectronica") = "1"
                If lector("FE") = "1" Then
                    Session("MetodoFacturacionE") = "BUZONFISCAL"
                Else
                    Session("MetodoFacturacionE") = ""
                End If
            Else
                Session("FacturacionElectronica") = "0"
                Session("MetodoFacturacionE") = ""
            End If
        End While
        lector.Close()

        sql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
            If lector("ModoDeDespacho") = "0" Then
                modoDespacho = False
            Else
                modoDespacho = True
            End If
        End While
        lector.Close()

        centros = ""
        sql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
            centros = centros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(lector("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(lector("NumCentro")) & ";"");"
            hayCentros = True
        End While
        permitido = True
        If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
            permitido = False
        End If
        Finally
            If lector IsNot Nothing Then lector.Close()
            If conexion IsNot Nothing Then conexion.Close()
        End Try

        Me.WriteUTF8ResourceString(writer, 20267, 2127, False)
        writer.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        If opcion129 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
        End If
        writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
        End If
        If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
        End If
        writer.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion13 Then
            writer.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
            If hayCentros Then
                writer.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
            If hayCentros Then
                writer.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
        End If
        If opcion87 Then
            writer.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If opcion85 Then
            writer.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If opcion107 Then
            Me.WriteUTF8ResourceString(writer, 22394, 384, True)
        End If
        If opcion23 Then
            Me.WriteUTF8ResourceString(writer, 22778, 350, True)
        End If
        If opcion53 And cortesPC = "0" Then
            Me.WriteUTF8ResourceString(writer, 23128, 340, True)
        End If
        If opcion53 And cortesPC = "1" Then
            Me.WriteUTF8ResourceString(writer, 23468, 680, True)
        End If
        If opcion101 Then
            writer.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
        End If
        If opcion139 Then
            writer.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
        End If
        If opcion127 Then
            Me.WriteUTF8ResourceString(writer, 24148, 333, True)
        End If
        If opcion65 Then
            writer.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
        End If
        If opcion53 And modoDespacho Then
            writer.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(writer, 24481, 1038, True)
        If opcion57 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
        End If
        If opcion59 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
            writer.Write(centros)
            writer.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
        End If
        If opcion61 Then
            writer.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
        End If
        If opcion137 Then
            writer.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
        End If
        If opcion89 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
        End If
        writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion79 Then
            writer.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
        End If
        If opcion99 Then
            writer.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
        End If
        If opcion150 Then
            writer.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
        End If
        If opcion59 Then
            writer.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
        End If
        If opcion83 Then
            writer.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
        End If
        If opcion87 Then
            writer.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
        End If
        If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            Me.WriteUTF8ResourceString(writer, 25519, 456, True)
        End If
        If opcion81 Then
            writer.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
        End If
        writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion77 Then
            Me.WriteUTF8ResourceString(writer, 25975, 289, True)
        End If
        If opcion75 Then
            writer.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
        End If
        If opcion73 Then
            writer.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
        End If
        If opcion73 Or opcion77 Then
            writer.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
        End If
        writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion131 Or opcion133 Or opcion135 Or opcion137 Then
            writer.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
        End If
        If opcion131 Then
            writer.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
        End If
        If opcion131 Then
            writer.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
        End If
        If opcion133 Then
            writer.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
        End If
        If opcion135 Then
            writer.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
        End If
        If opcion137 Then
            writer.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
        End If
        If opcion137 Then
            writer.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
        End If
        writer.Write(vbCrLf & "}</script>")
        Me.WriteUTF8ResourceString(writer, 26264, 1305, False)
        writer.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab)
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(_stringResource, 0)
        BuildControlTree(Me)
        AddWrappedFileDependencies(_fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1187080921
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        AsyncPageEndProcessRequest(ar)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
