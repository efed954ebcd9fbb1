<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.corte_empresas" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Corte de Saldo a Empresa</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CImportePagoFacturas" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center" colspan="2"><asp:Label ID="Titulo" runat="server" Text="Corte de Saldo a Empresa" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Empresa:</td><td colspan="2"><asp:Label ID="LRazonSocial" runat="server" /> (<asp:Label ID="LSiglas" runat="server" />) <asp:Label ID="LRFC" runat="server" /></td></tr>
<tr><td>Direccion:</td><td colspan="2"><asp:Label ID="LDireccion" runat="server" /></td></tr>
<tr><td>Saldo:</td><td colspan="2"><asp:Label ID="lblSaldo" runat="server" /></td></tr>
<tr><td>Hasta:</td><td colspan="2"><input id="CFechaHasta" type="text" size="10" runat="server" />
<asp:RequiredFieldValidator ID="VFechaHasta" runat="server" ControlToValidate="CFechaHasta" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaHasta" runat="server" ControlToValidate="CFechaHasta" ErrorMessage="dd/mm/aaaa" Type="Date" Operator="DataTypeCheck" />
<asp:TextBox ID="CHoraHasta" runat="server" Columns="4" MaxLength="4" />
<asp:RequiredFieldValidator ID="VHoraHasta" runat="server" ControlToValidate="CHoraHasta" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraHasta" runat="server" ControlToValidate="CHoraHasta" ErrorMessage="hhmm" ValidationExpression="\d{4}" />
<asp:Button ID="BtnActualizar" runat="server" Text="Actualizar" /></td></tr>
<tr><td>Saldo por Facturar:</td><td><asp:Label ID="lblSaldoPorFacturar" runat="server" Text="0" /></td>
<td>Saldo Deseado: <asp:TextBox ID="txtSaldoDeseado" runat="server" /> <asp:Button ID="btnAjustarSaldoPorFacturar" runat="server" Text="Ajustar" CausesValidation="False" /></td></tr>
<tr><td>Saldo Facturado:</td><td><asp:Label ID="lblSaldoFacturado" runat="server" /></td>
<td>Saldo Deseado: <asp:TextBox ID="txtSaldoDeseadoFacturado" runat="server" />
<asp:RangeValidator ID="Range" runat="server" ControlToValidate="txtSaldoDeseadoFacturado" Type="Double" MinimumValue="0" MaximumValue="0" />
<asp:Button ID="BtnAjustarSaldoFacturado" runat="server" Text="Ajustar" CausesValidation="False" /></td></tr>
</table>
<asp:DataGrid ID="dgFacturas" runat="server" AutoGenerateColumns="False" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumFactura" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="NumSerie" HeaderText="Serie"></asp:BoundColumn>
<asp:BoundColumn DataField="Factura" HeaderText="Factura"></asp:BoundColumn>
<asp:BoundColumn DataField="Fecha_Emision" HeaderText="Emision"></asp:BoundColumn>
<asp:BoundColumn DataField="Monto" HeaderText="Monto"></asp:BoundColumn>
<asp:BoundColumn DataField="Adeudo" HeaderText="Adeudo"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
<asp:DataGrid ID="dgFacturasAUX" runat="server" AutoGenerateColumns="True" Width="100%"></asp:DataGrid>
</form>
</body>
</html>
