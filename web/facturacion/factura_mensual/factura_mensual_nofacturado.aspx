<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.facturacion_factura_mensual_factura_mensual_nofacturado" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura de Ventas de Contado al Publico en General</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="submi" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura de Ventas de Contado al Publico en General" />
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
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" ErrorMessage="Fecha fuera de periodo" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
<input type="text" id="CFechaInicial" runat="server" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<input type="text" id="CFechaFinal" runat="server" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="CFechaFinal" ControlToCompare="CFechaInicial" Type="Date" Operator="GreaterThanEqual" ErrorMessage="La fecha final es anterior a la inicial" />
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<asp:Panel ID="PanelFactura" runat="server" Visible="False">
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Volumen" HeaderText="Cantidad" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Producto" />
    <asp:BoundColumn DataField="PrecioDesglosado" HeaderText="Precio" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="ImporteDesglosado" HeaderText="Importe" DataFormatString="{0:N2}" />
  </Columns>
</asp:DataGrid>
<asp:Label ID="LSubtotal" runat="server" />
<asp:Label ID="LIVA" runat="server" />
<asp:Label ID="LTotal" runat="server" />
<asp:DropDownList ID="CTipoPago" runat="server" />
<asp:TextBox ID="CInfoAdicional" runat="server" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<cc2:BotonEnviar ID="BtnRealizarFactura" runat="server" Text="Realizar Factura" />
</asp:Panel>
</form>
</body>
</html>
