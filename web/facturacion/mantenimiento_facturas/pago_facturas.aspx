<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.pago_facturas" %>
<%@ Register TagPrefix="cc1" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Aplicar Pago a Factura</title></head>
<body>
<form id="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Aplicar Pago a Factura</asp:Label>
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CPasarPago" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<table>
<tr><td>Factura</td><td><asp:Label ID="LFactura" runat="server" /> <asp:Label ID="LCancelada" runat="server" Visible="False" ForeColor="Red" /></td></tr>
<tr><td>Razon Social</td><td><asp:Label ID="LRazonSocial" runat="server" /></td></tr>
<tr><td>RFC</td><td><asp:Label ID="LRFC" runat="server" /></td></tr>
<tr><td>Direccion</td><td><asp:Label ID="LDireccion" runat="server" /></td></tr>
<tr><td>Ciudad</td><td><asp:Label ID="LCiudad" runat="server" /></td></tr>
<tr><td>Concepto</td><td><asp:Label ID="LConcepto" runat="server" /></td></tr>
<tr><td>Info. Adicional</td><td><asp:Label ID="LInfoAdicional" runat="server" /></td></tr>
<tr><td>Tipo de Pago</td><td><asp:Label ID="LTipoPago" runat="server" /></td></tr>
<tr><td>Tipo de Factura</td><td><asp:Label ID="LTipoFactura" runat="server" /></td></tr>
<tr><td>Fecha de Emision</td><td><asp:Label ID="LFecha_Emision" runat="server" /></td></tr>
<tr><td>Fecha Real</td><td><asp:Label ID="LFecha_Real" runat="server" /></td></tr>
<tr><td>Fecha de Pago</td><td><asp:Label ID="LFecha_Pago" runat="server" /></td></tr>
<tr><td>Usuario</td><td><asp:Label ID="LUsuarioF" runat="server" /></td></tr>
<tr><td>Monto</td><td><asp:Label ID="LMonto" runat="server" /></td></tr>
<tr><td>Monto Pagado</td><td><asp:Label ID="LMontoPagado" runat="server" /></td></tr>
<tr><td>Adeudo</td><td><asp:Label ID="LAdeudo" runat="server" /></td></tr>
</table>
<asp:RadioButtonList ID="rbTipoPago" runat="server" AutoPostBack="True">
  <asp:ListItem Value="1" Selected="True">Pago</asp:ListItem>
  <asp:ListItem Value="2">Nota de Credito</asp:ListItem>
</asp:RadioButtonList>
<asp:Panel ID="pnlMonto" runat="server">
Monto <asp:TextBox ID="CMonto" runat="server" />
<asp:RequiredFieldValidator ID="RCreditoMaximo" runat="server" ControlToValidate="CMonto" ErrorMessage="Monto" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REMonto" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0" MaximumValue="0" ErrorMessage="El Monto no puede ser mayor al Adeudo" Display="Dynamic">El Monto no puede ser mayor al Adeudo</asp:RangeValidator>
</asp:Panel>
<asp:Panel ID="pnlNotaCredito" runat="server" Visible="False">
Serie <asp:DropDownList ID="ddNumSerieNC" runat="server" DataTextField="SerieBF" DataValueField="NumSerieNC" />
Nota de Credito <asp:TextBox ID="txtNumNotaCredito" runat="server" />
</asp:Panel>
Descripcion <asp:TextBox ID="CDescripcion" runat="server" MaxLength="30" />
Fecha <input type="text" id="CFecha" runat="server" />
Hora <asp:TextBox ID="CHora" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaCaducidad" runat="server" ControlToValidate="CFecha" ErrorMessage="Fecha" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RequiredFieldValidator ID="VHoraDeEjecucion" runat="server" ControlToValidate="CHora" ErrorMessage="Hora" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REHora" runat="server" ControlToValidate="CHora" Type="Integer" MinimumValue="0" MaximumValue="2359" ErrorMessage="Hora" Display="Dynamic">*</asp:RangeValidator>
<asp:CompareValidator ID="REFechaCaducidadMayor" runat="server" ControlToValidate="CFecha" Operator="LessThanEqual" Type="Date" ErrorMessage="La fecha no puede ser posterior a hoy" Display="Dynamic">*</asp:CompareValidator>
<asp:CompareValidator ID="REFechaCaducidadMenor" runat="server" ControlToValidate="CFecha" Operator="GreaterThanEqual" Type="Date" ErrorMessage="La fecha no puede ser de hace mas de un mes" Display="Dynamic">*</asp:CompareValidator>
<asp:Label ID="lblMensajeAplicarNotaCredito" runat="server" ForeColor="Red" />
<cc1:BotonEnviar ID="BtnAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
