<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Conductores / Alta del menú: elegir la empresa del conductor nuevo, como listar_empresas_conductor elige la
    ' de los conductores a listar; la empresa elegida abre alta_conductor. Opción 32, como el menú.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim ObjectSelvoto As New ClassSelvoto
        Select Case ObjectSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 32)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Conductor"
                Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = ObjectSelvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select
        If Not Page.IsPostBack Then DoDataBind()
    End Sub

    Sub DoDataBind()
        Dim Sql As String = "Select NumEmpresa, Siglas, RazonSocial, RFC, EstadoOper From TEmpresas Where TipoEmpresa in (0, 1, 2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & _
                            "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') Order By RazonSocial"
        Dim ds As New DataSet
        Try
            Using da As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                da.SelectCommand.Parameters.AddWithValue("@Busqueda", CBusqueda.Text)
                da.Fill(ds, "TEmpresas")
            End Using
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        DatosEmpresa.DataSource = ds.Tables("TEmpresas").DefaultView
        DatosEmpresa.DataBind()
    End Sub

    Sub BtnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs)
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind()
    End Sub

    Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As DataGridPageChangedEventArgs)
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub
</script>
<html><head><title>Conductores</title></head>
<body><form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<table width="100%">
<tr><td align="center">Selección de Empresas para Alta de Conductores</td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" OnClick="BtnBuscar_Click" /></td></tr>
</table>
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%" OnPageIndexChanged="DatosEmpresa_PageIndexChanged">
<Columns>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
<asp:HyperLinkColumn Text="Elegir" DataNavigateUrlField="NumEmpresa" DataNavigateUrlFormatString="/privivan/conductores/alta_conductor.aspx?NumEmpresa={0}"></asp:HyperLinkColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form></body></html>
