<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_centros" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
<title>Centros</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<input id="Avance" type="hidden" name="Avance" runat="server" />
<asp:HiddenField ID="hdnAccion" runat="server" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcion" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Buscar: <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:Button ID="BtnAlta" runat="server" Text="Alta" /></td></tr>
</table>
<asp:DataGrid ID="DatosCentro" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumCentro" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
<asp:BoundColumn DataField="IP" HeaderText="IP"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Empresa"></asp:BoundColumn>
<asp:BoundColumn DataField="Saldo" HeaderText="Saldo" DataFormatString="{0:c}"></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Select"></asp:ButtonColumn>
<asp:BoundColumn DataField="TieneIdentificadores" HeaderText="Identificadores"></asp:BoundColumn>
<asp:BoundColumn DataField="FechaUltCargo" HeaderText="Ult. Cargo"></asp:BoundColumn>
<asp:BoundColumn DataField="FechaUltAbono" HeaderText="Ult. Abono"></asp:BoundColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form>
</body>
</html>
