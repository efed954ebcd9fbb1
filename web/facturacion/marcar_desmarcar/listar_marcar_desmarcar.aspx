<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_marcar_desmarcar" %>
<html>
<head>
<title>Ajuste de Saldo por Facturar</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" Text="Ajuste de Saldo por Facturar" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Buscar: <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" /></td></tr>
</table>
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
<asp:BoundColumn DataField="Direccion" HeaderText="Direccion"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoEmpresa" HeaderText="Tipo"></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Edit"></asp:ButtonColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form>
</body>
</html>
