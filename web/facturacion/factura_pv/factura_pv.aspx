<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura_pv" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura Punto de Venta</title></head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura Punto de Venta" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CTipoEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CTotal" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CTipoProducto" runat="server" Visible="False" />
<asp:TextBox ID="CProductos" runat="server" Visible="False" />
<asp:TextBox ID="CCombustibles" runat="server" Visible="False" />
<asp:TextBox ID="CVales" runat="server" Visible="False" />
<asp:TextBox ID="CServicios" runat="server" Visible="False" />
<asp:TextBox ID="CIEPS" runat="server" Visible="False" />
<asp:TextBox ID="CTotalIEPS" runat="server" Visible="False" />
<asp:TextBox ID="CTotalIVA" runat="server" Visible="False" />
<asp:TextBox ID="CPermitirTicketsReImpresos" runat="server" Visible="False" />
<asp:TextBox ID="CCantidad" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcion" runat="server" Visible="False" />
<asp:TextBox ID="CPrecio" runat="server" Visible="False" />
<asp:TextBox ID="CImporte" runat="server" Visible="False" />
<asp:TextBox ID="CTipo" runat="server" Visible="False" />
<asp:TextBox ID="CDisponiblesANT" runat="server" Visible="False" />
<asp:TextBox ID="CCodigo" runat="server" Visible="False" />
<asp:TextBox ID="CNumMov" runat="server" Visible="False" />
<asp:TextBox ID="CProducto" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CFechaCaducidad" runat="server" Visible="False" />
<asp:TextBox ID="CTicketsAgregados" runat="server" Visible="False" Text="0" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LRFC" runat="server" />
Factura <asp:Label ID="LNumFactura" runat="server" />
Fecha de Emision <asp:Label ID="LFechaEmision" runat="server" />
<asp:Label ID="Label1" runat="server" Text="Productos de la Factura" />
<asp:Label ID="LNingun" runat="server" Text="Ningun Producto en la Factura" />
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False" ShowFooter="True">
  <Columns>
    <asp:BoundColumn DataField="Codigo" HeaderText="Codigo" />
    <asp:BoundColumn DataField="Cantidad" HeaderText="Cantidad" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Precio" HeaderText="Precio" />
    <asp:BoundColumn DataField="Importe" HeaderText="Importe" />
    <asp:ButtonColumn Text="Eliminar" CommandName="Delete" />
    <asp:BoundColumn DataField="Producto" Visible="False" />
    <asp:BoundColumn DataField="NumMov" Visible="False" />
    <asp:BoundColumn DataField="Tipo" Visible="False" />
    <asp:BoundColumn DataField="IEPS" Visible="False" />
    <asp:BoundColumn DataField="TotalIEPS" Visible="False" />
    <asp:BoundColumn DataField="TotalIVA" Visible="False" />
    <asp:BoundColumn DataField="ID" Visible="False" />
  </Columns>
</asp:DataGrid>
<asp:Panel ID="pnlBuscarProducto" runat="server">
<asp:Label ID="LProducto" runat="server" Text="Cantidad*Codigo o Ticket" />
<asp:TextBox ID="CBuscarProducto" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Agregar" CausesValidation="False" />
<asp:Button ID="BtnListarProductos" runat="server" Text="Lista de Productos" CausesValidation="False" />
<asp:Label ID="LCodigoDeBarras" runat="server" Text="Codigo de Barras" />
</asp:Panel>
<asp:DropDownList ID="CTipoPago" runat="server" AutoPostBack="True" />
<asp:Label ID="lblNumCtaPago" runat="server" Text="Cuenta de Pago" />
<asp:TextBox ID="txtNumCtaPago" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtNumCtaPago" ValidationExpression="\d{4,}" ErrorMessage="Al menos 4 digitos" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<cc2:BotonEnviar ID="BtnRealizarFactura" runat="server" Text="Realizar Factura" />
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<asp:DataGrid ID="DatosFacturaAUX" runat="server" AutoGenerateColumns="False" style="display:none">
  <Columns>
    <asp:BoundColumn DataField="Codigo" />
    <asp:BoundColumn DataField="Cantidad" />
    <asp:BoundColumn DataField="Descripcion" />
    <asp:BoundColumn DataField="Precio" />
    <asp:BoundColumn DataField="Importe" />
    <asp:ButtonColumn Text="Eliminar" CommandName="Delete" />
    <asp:BoundColumn DataField="Producto" />
    <asp:BoundColumn DataField="NumMov" />
    <asp:BoundColumn DataField="Tipo" />
    <asp:BoundColumn DataField="IEPS" />
    <asp:BoundColumn DataField="TotalIEPS" />
    <asp:BoundColumn DataField="TotalIVA" />
    <asp:BoundColumn DataField="ID" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
