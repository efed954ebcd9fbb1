<%@ Page Language="C#" AutoEventWireup="false" Inherits="privivan.factura_deposito" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura Deposito</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura Deposito" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LRFC" runat="server" />
<asp:Label ID="LNumFactura" runat="server" />
<asp:Label ID="LFechaEmision" runat="server" Text="Fecha de Emision" />
<input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
<asp:TextBox ID="CMonto" runat="server" />
<asp:RequiredFieldValidator ID="VMonto" runat="server" ControlToValidate="CMonto" ErrorMessage="*" />
<asp:RangeValidator ID="REMonto" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0.01" MaximumValue="999999999" ErrorMessage="Monto incorrecto" />
<asp:TextBox ID="CConcepto" runat="server" />
<asp:RequiredFieldValidator ID="VConcepto" runat="server" ControlToValidate="CConcepto" ErrorMessage="*" />
<asp:CheckBox ID="ChkUsarProducto" runat="server" AutoPostBack="True" Text="Usar Producto" />
<asp:DropDownList ID="CProducto" runat="server" Visible="False" />
<asp:DropDownList ID="CTipoPago" runat="server" AutoPostBack="True" />
<asp:Label ID="lblNumCtaPago" runat="server" Text="Cuenta de Pago" />
<asp:TextBox ID="txtNumCtaPago" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtNumCtaPago" ValidationExpression="\d{4,}" ErrorMessage="Al menos 4 digitos" />
<asp:TextBox ID="CInfoAdicional" runat="server" />
<asp:Label ID="lblComentariosMetodoPago" runat="server" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<cc2:BotonEnviar ID="BtnAceptar" runat="server" Text="Realizar Factura" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
