<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.ed_corte_turno" %>
<html><head><title>Editar Corte de Turno</title>
<script type="text/javascript">
function valor(id) { var v = parseFloat(document.getElementById(id).value); return isNaN(v) ? 0 : v; }
function RestaDinero() {
  document.getElementById('CTotal').value = valor('CDinero') + valor('CVales') + valor('CTarjeta') + valor('COtros');
}
</script>
</head>
<body><form id="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="CDineroAUX" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Editar Corte de Turno" /><br />
<div style="display:none">
<asp:TextBox ID="CTotal" runat="server" Text="0" /><asp:TextBox ID="CNumDespachador" runat="server" />
<asp:TextBox ID="CNumCorteTurno" runat="server" /><asp:TextBox ID="CNumUsuario" runat="server" />
<asp:TextBox ID="CTotalCredito" runat="server" /><asp:TextBox ID="CTotalDebito" runat="server" />
<asp:TextBox ID="CTotalContado" runat="server" /><asp:TextBox ID="CDespachadores" runat="server" />
</div>
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Despachador: <asp:Label ID="LNombre" runat="server" /> (<asp:Label ID="LSobreNombre" runat="server" />)
Saldo: <asp:Label ID="LSaldo" runat="server" /><br />
Inicio: <asp:Label ID="LFechaIni" runat="server" /> Fin: <asp:Label ID="LFechaFin" runat="server" /><br />
Credito: <asp:Label ID="LTotalCredito" runat="server" />
Debito: <asp:Label ID="LTotalDebito" runat="server" />
Empresas: <asp:Label ID="LTotalEmpresas" runat="server" />
Efectivo: <asp:Label ID="LTotalEfectivo" runat="server" /><br />
Dinero: <asp:TextBox ID="CDinero" runat="server" />
<asp:RequiredFieldValidator ID="VDinero" runat="server" ControlToValidate="CDinero" ErrorMessage="*" />
<asp:RangeValidator ID="REDinero" runat="server" ControlToValidate="CDinero" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Vales: <asp:TextBox ID="CVales" runat="server" />
<asp:RequiredFieldValidator ID="VVales" runat="server" ControlToValidate="CVales" ErrorMessage="*" />
<asp:RangeValidator ID="REVales" runat="server" ControlToValidate="CVales" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Tarjeta: <asp:TextBox ID="CTarjeta" runat="server" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator1" runat="server" ControlToValidate="CTarjeta" ErrorMessage="*" />
<asp:RangeValidator ID="Rangevalidator1" runat="server" ControlToValidate="CTarjeta" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Otros: <asp:TextBox ID="COtros" runat="server" />
<asp:RequiredFieldValidator ID="VOtros" runat="server" ControlToValidate="COtros" ErrorMessage="*" />
<asp:RangeValidator ID="REOtros" runat="server" ControlToValidate="COtros" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /><br />
Descripcion: <asp:TextBox ID="CDescripcion" runat="server" />
<asp:RequiredFieldValidator ID="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" /><br />
<asp:Button ID="BtnRecibir" runat="server" Text="Guardar" />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="false" />
</form></body></html>
