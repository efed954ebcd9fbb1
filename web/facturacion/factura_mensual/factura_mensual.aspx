<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura_mensual" %>
<html>
<head><title>Selvoto Flotillas - Reporte para Factura Mensual</title></head>
<body>
<form id="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Reporte para Factura Mensual" />
<asp:Label ID="LUsuario" runat="server" />
<asp:DropDownList ID="CProducto" runat="server" DataTextField="Descripcion" DataValueField="Producto" />
<input type="text" id="CFechaInicial" runat="server" />
<asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="([01]?\d|2[0-3])[0-5]\d" ErrorMessage="hhmm" />
<input type="text" id="CFechaFinal" runat="server" />
<asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="([01]?\d|2[0-3])[0-5]\d" ErrorMessage="hhmm" />
<asp:Button ID="BtnBuscarMovimientos" runat="server" Text="Buscar" />
<table>
<tr><td>Ventas Contado</td><td><asp:Label ID="LVentasContado" runat="server" /></td></tr>
<tr><td>Ventas Contado Empresas</td><td><asp:Label ID="LVentasContadoEmpresas" runat="server" /></td></tr>
<tr><td>Ventas Total</td><td><asp:Label ID="LVentasTotal" runat="server" /></td></tr>
<tr><td>Facturado Contado</td><td><asp:Label ID="LFacturadoContado" runat="server" /></td></tr>
<tr><td>Facturado Contado</td><td><asp:Label ID="LFacturadoContado2" runat="server" /></td></tr>
<tr><td>Ventas Jarreo</td><td><asp:Label ID="LVentasJarreo" runat="server" /></td></tr>
<tr><td>Ventas Auto Jarreo</td><td><asp:Label ID="LVentasAutoJarreo" runat="server" /></td></tr>
<tr><td>Ventas Consignacion</td><td><asp:Label ID="LVentasConsignacion" runat="server" /></td></tr>
<tr><td>Ventas no Facturables</td><td><asp:Label ID="LVentasTipoVenta" runat="server" /></td></tr>
<tr><td>Sugerido a Facturar</td><td><asp:Label ID="LSugerido" runat="server" /></td></tr>
<tr><td>Ventas Empresas</td><td><asp:Label ID="LVentasEmpresas2" runat="server" /></td></tr>
<tr><td>Ventas Contado</td><td><asp:Label ID="LVentasContado2" runat="server" /></td></tr>
<tr><td>Manual Tickets</td><td><asp:Label ID="LManualTickets" runat="server" /></td></tr>
<tr><td>Manual Contado</td><td><asp:Label ID="LManualContado" runat="server" /></td></tr>
<tr><td>Manual Empresas</td><td><asp:Label ID="LManualEmpresas" runat="server" /></td></tr>
<tr><td>Ventas Empresas Total</td><td><asp:Label ID="LVentasEmpresasTotal" runat="server" /></td></tr>
<tr><td>Ventas Contado Total</td><td><asp:Label ID="LVentasContadoTotal" runat="server" /></td></tr>
<tr><td>Facturado Credito</td><td><asp:Label ID="LFacturadoCredito" runat="server" /></td></tr>
<tr><td>Facturado Debito</td><td><asp:Label ID="LFacturadoDebito" runat="server" /></td></tr>
<tr><td>Facturado Empresas</td><td><asp:Label ID="LFacturadoEmpresas" runat="server" /></td></tr>
</table>
</form>
</body>
</html>
