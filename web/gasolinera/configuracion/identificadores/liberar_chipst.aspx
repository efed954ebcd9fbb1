<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.liberar_chipst" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Liberar Identificadores</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CCond" runat="server" Visible="False" />
<asp:TextBox ID="CVehi" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" Text="Liberar Identificadores" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Meses sin consumir: <asp:TextBox ID="txtMesesSinConsumir" runat="server" Text="6" Columns="3" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" /></td></tr>
<tr><td colspan="2"><asp:Label ID="lblResultados" runat="server" /></td></tr>
</table>
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoEmpresa" HeaderText="Tipo"></asp:BoundColumn>
<asp:BoundColumn DataField="Cond" HeaderText="Conductores"></asp:BoundColumn>
<asp:BoundColumn DataField="Vehi" HeaderText="Vehiculos"></asp:BoundColumn>
<asp:ButtonColumn Text="Liberar" CommandName="Edit"></asp:ButtonColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form>
</body>
</html>
