<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.modifica_facturas" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Modificar Facturas</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="Bandera" runat="server" />
<asp:Label ID="Titulo" runat="server">Modificar Facturas</asp:Label>
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumFacturaAnt" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerieAnt" runat="server" Visible="False" />
<asp:TextBox ID="CTipoFactura" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
Serie <asp:DropDownList ID="CNumSerie" runat="server" />
Factura <asp:TextBox ID="CBusquedaFact" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="CBusquedaFact" ErrorMessage="Factura" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="CBusquedaFact" ValidationExpression="\d+" ErrorMessage="Factura" Display="Dynamic">*</asp:RegularExpressionValidator>
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:Button ID="BtnCancel" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Panel ID="Panel" runat="server" Visible="False">
<table>
<tr><td>Factura</td><td><asp:Label ID="LNumFactura" runat="server" /></td></tr>
<tr><td>Razon Social</td><td><asp:Label ID="LRazonSocial" runat="server" /></td></tr>
<tr><td>Direccion</td><td><asp:Label ID="LDireccion" runat="server" /></td></tr>
<tr><td>Ciudad</td><td><asp:Label ID="LCiudad" runat="server" /></td></tr>
<tr><td>RFC</td><td><asp:Label ID="LRFC" runat="server" /></td></tr>
<tr><td>Fecha de Emision</td><td><asp:Label ID="LFecha_Emision" runat="server" /></td></tr>
</table>
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Cantidad" HeaderText="Cantidad" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Precio" HeaderText="Precio" DataFormatString="{0:C}" />
    <asp:BoundColumn DataField="Monto" HeaderText="Importe" DataFormatString="{0:C}" />
  </Columns>
</asp:DataGrid>
Subtotal <asp:Label ID="LSubtotal" runat="server" />
IVA <asp:Label ID="LIVA" runat="server" />
Total <asp:Label ID="LTotal" runat="server" />
Nuevo Folio <asp:TextBox ID="CNumFacturaNuevo" runat="server" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="CNumFacturaNuevo" ErrorMessage="Nuevo Folio" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="Regularexpressionvalidator2" runat="server" ControlToValidate="CNumFacturaNuevo" ValidationExpression="\d+" ErrorMessage="Nuevo Folio" Display="Dynamic">*</asp:RegularExpressionValidator>
<asp:Button ID="BtnCambiarFolio" runat="server" Text="Cambiar Folio" />
</asp:Panel>
<asp:Panel ID="PanelNo" runat="server" Visible="False">No se encontro la Factura</asp:Panel>
</form>
</body>
</html>
