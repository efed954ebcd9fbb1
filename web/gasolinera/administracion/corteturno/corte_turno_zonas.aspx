<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.corte_turno_zonas" %>
<html><head><title>Corte de Turno por Zonas</title>
<script type="text/javascript">
function valor(id) { var v = parseFloat(document.getElementById(id).value); return isNaN(v) ? 0 : v; }
function SumaEfectivo() {
  document.getElementById('CTotal').value = valor('CDinero') + valor('CVales') + valor('CTarjeta') + valor('COtros');
}
</script>
</head>
<body><form id="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Recibir Corte de Turno" /><br />
<div style="display:none">
<asp:TextBox ID="CNumCorteTurno" runat="server" /><asp:TextBox ID="CNumDespachador" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" /><asp:TextBox ID="CNumEs" runat="server" />
</div>
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Despachador: <asp:Label ID="LDespachador" runat="server" />
Inicio: <asp:Label ID="LFechaIni" runat="server" /> Fin: <asp:Label ID="LFecha" runat="server" /><br />
<asp:DataGrid ID="DatosPosCargas" runat="server" AutoGenerateColumns="false" ShowFooter="true">
<Columns>
<asp:BoundColumn DataField="NumPosCarga" HeaderText="PC" />
<asp:BoundColumn DataField="Producto" HeaderText="Producto" />
<asp:BoundColumn DataField="TotalizadorInicial" HeaderText="Inicial" />
<asp:BoundColumn DataField="TotalizadorFinal" HeaderText="Final" />
<asp:BoundColumn DataField="Venta" HeaderText="Venta" />
<asp:BoundColumn DataField="MontoVentas" HeaderText="Importe" />
</Columns>
</asp:DataGrid>
<asp:DataGrid ID="DatosExhibidores" runat="server" AutoGenerateColumns="false" ShowFooter="true">
<Columns>
<asp:BoundColumn DataField="NumExhibidorProductos" HeaderText="Exhibidor" />
<asp:BoundColumn DataField="Producto" HeaderText="Producto" />
<asp:BoundColumn DataField="TotalizadorInicial" HeaderText="Inicial" />
<asp:BoundColumn DataField="Entradas" HeaderText="Entradas" />
<asp:BoundColumn DataField="Salidas" HeaderText="Salidas" />
<asp:BoundColumn DataField="TotalizadorFinal" HeaderText="Final" />
<asp:BoundColumn DataField="Venta" HeaderText="Venta" />
<asp:BoundColumn DataField="MontoVentas" HeaderText="Importe" />
</Columns>
</asp:DataGrid>
Credito: <asp:Label ID="LTotalCredito" runat="server" />
Debito: <asp:Label ID="LTotalDebito" runat="server" />
Empresas: <asp:Label ID="LTotalEmpresas" runat="server" />
Efectivo: <asp:Label ID="LTotalEfectivo" runat="server" /><br />
Dinero: <asp:TextBox ID="CDinero" runat="server" Text="0" />
<asp:RequiredFieldValidator ID="VDinero" runat="server" ControlToValidate="CDinero" ErrorMessage="*" />
<asp:RangeValidator ID="REDinero" runat="server" ControlToValidate="CDinero" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Vales: <asp:TextBox ID="CVales" runat="server" Text="0" />
<asp:RequiredFieldValidator ID="VVales" runat="server" ControlToValidate="CVales" ErrorMessage="*" />
<asp:RangeValidator ID="REVales" runat="server" ControlToValidate="CVales" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Tarjeta: <asp:TextBox ID="CTarjeta" runat="server" Text="0" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator1" runat="server" ControlToValidate="CTarjeta" ErrorMessage="*" />
<asp:RangeValidator ID="Rangevalidator1" runat="server" ControlToValidate="CTarjeta" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Otros: <asp:TextBox ID="COtros" runat="server" Text="0" />
<asp:RequiredFieldValidator ID="VOtros" runat="server" ControlToValidate="COtros" ErrorMessage="*" />
<asp:RangeValidator ID="REOtros" runat="server" ControlToValidate="COtros" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Total: <asp:TextBox ID="CTotal" runat="server" Text="0" />
<asp:RequiredFieldValidator ID="VTotal" runat="server" ControlToValidate="CTotal" ErrorMessage="*" />
<asp:RangeValidator ID="RETotal" runat="server" ControlToValidate="CTotal" Type="Double" MinimumValue="-999999999" MaximumValue="999999999" ErrorMessage="*" /><br />
Descripcion: <asp:TextBox ID="CDescripcion" runat="server" />
<asp:RequiredFieldValidator ID="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" /><br />
<asp:CheckBox ID="ChkSuspender" runat="server" Text="Suspender" />
<asp:Button ID="BtnRecibir" runat="server" Text="Recibir" />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="false" />
</form></body></html>
