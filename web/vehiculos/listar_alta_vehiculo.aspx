<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_alta_vehiculo" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Vehiculos</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" /></td></tr>
</table>
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoEmpresa" HeaderText="Tipo"></asp:BoundColumn>
<asp:BoundColumn DataField="Saldo" HeaderText="Saldo" DataFormatString="{0:c}"></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Edit"></asp:ButtonColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form>
</body>
</html>
