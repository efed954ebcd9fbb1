<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_solo_vehiculos" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
<title>Vehiculos</title>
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
<input id="CLocalizacion" type="hidden" name="CLocalizacion" value="1" runat="server" />
<asp:HiddenField ID="hdnAccion" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumVehiculo" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcion" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:Label ID="CSiglas" runat="server" Visible="False" />
<asp:Label ID="CRazonSocial" runat="server" Visible="False" />
<asp:Label ID="CRFC" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Vehiculo: <asp:TextBox ID="CBusqueda2" runat="server" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" />
<asp:Button ID="BtnBuscarVehiculo" runat="server" Text="Buscar" />
<asp:Button ID="BtnAlta" runat="server" Text="Alta" /></td></tr>
</table>
<asp:DataGrid ID="DatosVehiculo" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumVehiculo" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Empresa"></asp:BoundColumn>
<asp:BoundColumn DataField="Placas" HeaderText="Placas"></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible"></asp:BoundColumn>
<asp:BoundColumn DataField="Depto" HeaderText="Depto."></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Edit"></asp:ButtonColumn>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No. Empresa"></asp:BoundColumn>
<asp:ButtonColumn Text="Vehiculos de la Empresa" CommandName="Delete"></asp:ButtonColumn>
<asp:BoundColumn DataField="UnidadDeSaldo" HeaderText="Unidad"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoSaldo" HeaderText="Tipo Saldo"></asp:BoundColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form>
</body>
</html>
