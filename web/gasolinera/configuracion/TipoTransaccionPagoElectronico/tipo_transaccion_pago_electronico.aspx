<%@ Page Language="VB" AutoEventWireup="false" Inherits="gasolinera_configuracion_tipotransaccionpagoelectronico_tipo_transaccion_pago_electronico" %>
<html>
	<head>
		<title>Selvoto Flotillas - Tipos de Transaccion de Pago Electronico</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<input type="hidden" id="idenvalidar" runat="server">
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<asp:DataGrid id="DatosTipoTransaccion" runat="server" AutoGenerateColumns="False">
				<Columns>
					<asp:BoundColumn DataField="TipoTransaccion" HeaderText="No."></asp:BoundColumn>
					<asp:HyperLinkColumn DataTextField="Descripcion" HeaderText="Descripcion" DataNavigateUrlField="TipoTransaccion" DataNavigateUrlFormatString="/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion={0}"></asp:HyperLinkColumn>
					<asp:BoundColumn DataField="Empresa" HeaderText="Empresa"></asp:BoundColumn>
					<asp:BoundColumn DataField="TipoVenta" HeaderText="Tipo de Venta"></asp:BoundColumn>
					<asp:BoundColumn DataField="SiglasEmpCentro" HeaderText="Centro"></asp:BoundColumn>
				</Columns>
			</asp:DataGrid>
			<a href="/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion=0">Nuevo</a>
		</form>
	</body>
</html>
