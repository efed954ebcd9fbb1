<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.facturacion_factura_mensual_factura_mensual_realizar" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura Mensual</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura Mensual" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumFormatoFactura" runat="server" Visible="False" />
<asp:TextBox ID="CTotal" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="Agrego" runat="server" Visible="False" />
<asp:TextBox ID="CProducto" runat="server" Visible="False" />
<asp:TextBox ID="CPrecioFact" runat="server" Visible="False" />
<asp:TextBox ID="CIEPSFact" runat="server" Visible="False" />
<asp:TextBox ID="CCantidad" runat="server" Visible="False" />
<asp:TextBox ID="CFechaInicial" runat="server" Visible="False" />
<asp:TextBox ID="CFechaFinal" runat="server" Visible="False" />
<asp:TextBox ID="CProductoDescripcion" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LRFC" runat="server" />
Serie <asp:DropDownList ID="DropNumSerie" runat="server" AutoPostBack="True" />
Fecha de Emision <input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" ErrorMessage="Fecha fuera de periodo" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
Periodo <asp:Label ID="lblFechaInicial" runat="server" /> - <asp:Label ID="lblFechaFinal" runat="server" />
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:TemplateColumn HeaderText="Cantidad">
      <ItemTemplate><asp:Label ID="LCantidad" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Cantidad") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="CCantidad" runat="server" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Producto">
      <ItemTemplate><asp:Label ID="LProducto" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Descripcion") %>' /></ItemTemplate>
      <EditItemTemplate><asp:DropDownList ID="CProducto" runat="server" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Precio">
      <ItemTemplate><asp:Label ID="LPrecioFact" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "PrecioFact") %>' /></ItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Importe">
      <ItemTemplate><asp:Label ID="LImporte" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "ImporteDesglosado") %>' /></ItemTemplate>
      <EditItemTemplate><asp:Button ID="BtnAgregar" runat="server" Text="Agregar" CommandName="Agregar" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn />
    <asp:BoundColumn DataField="Producto" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Tipo" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Importe" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="IEPSFact" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="TotalIEPS" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="TotalIVA" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="PrecioReal" ReadOnly="True" Visible="False" />
  </Columns>
</asp:DataGrid>
Tipo de Pago <asp:DropDownList ID="CTipoPago" runat="server" />
Comentarios <asp:TextBox ID="CInfoAdicional" runat="server" />
<asp:CheckBox ID="ChkComentarios" runat="server" Text="Comentarios es el Concepto de la Factura" />
Subtotal <asp:Label ID="LSubtotal" runat="server" />
IVA <asp:Label ID="LIVA" runat="server" />
Total <asp:Label ID="LTotal" runat="server" />
<cc2:BotonEnviar ID="BtnRealizarFactura" runat="server" Text="Realizar Factura" />
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
</form>
</body>
</html>
