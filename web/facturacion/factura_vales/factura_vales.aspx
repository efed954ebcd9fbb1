<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura de Vales</title>
<script type="text/javascript">
function Campo(Nombre) { return document.querySelector("input[id$='" + Nombre + "']"); }
function CambioValeInicial() {
  var c = parseInt(Campo("CCantidad").value, 10), i = parseInt(Campo("CValeInicial").value, 10);
  if (!isNaN(c) && !isNaN(i)) { Campo("CValeFinal").value = i + c - 1; }
}
function CambioValeFinal() {
  var i = parseInt(Campo("CValeInicial").value, 10), f = parseInt(Campo("CValeFinal").value, 10);
  if (!isNaN(i) && !isNaN(f)) { Campo("CCantidad").value = f - i + 1; }
}
function CambioCantidad() { CambioValeInicial(); }
</script>
</head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura de Vales" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CTipoEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumFormatoFactura" runat="server" Visible="False" />
<asp:TextBox ID="CTotal" runat="server" Visible="False" />
<asp:TextBox ID="NotIn" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CVales" runat="server" Visible="False" />
<asp:TextBox ID="CFolioVales" runat="server" Visible="False" />
<asp:TextBox ID="Agrego" runat="server" Visible="False" />
<asp:TextBox ID="FactCredito" runat="server" Visible="False" />
<asp:TextBox ID="CFolioInicial" runat="server" Visible="False" Text="0" />
<asp:TextBox ID="CFolioFinal" runat="server" Visible="False" Text="0" />
<asp:TextBox ID="CProductos" runat="server" Visible="False" />
<asp:TextBox ID="CCombustibles" runat="server" Visible="False" />
<asp:TextBox ID="Textbox1" runat="server" Visible="False" />
<asp:TextBox ID="CServicios" runat="server" Visible="False" />
<asp:TextBox ID="CTiposProductos" runat="server" Visible="False" />
<asp:TextBox ID="ValesSeleccionadosANT" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LRFC" runat="server" />
<asp:DropDownList ID="DropNumSerie" runat="server" AutoPostBack="True" />
<asp:Label ID="LFechaEmision" runat="server" Text="Fecha de Emision" />
<input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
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
    <asp:TemplateColumn HeaderText="Vale Inicial">
      <ItemTemplate><asp:Label ID="LValeInicial" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "ValeInicial") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="CValeInicial" runat="server" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Vale Final">
      <ItemTemplate><asp:Label ID="LValeFinal" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "ValeFinal") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="CValeFinal" runat="server" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Precio">
      <ItemTemplate><asp:Label ID="LPrecioFact" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "PrecioFact") %>' /></ItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Importe">
      <ItemTemplate><asp:Label ID="LImporte" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "ImporteDesglosado") %>' /></ItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn>
      <EditItemTemplate><asp:Button ID="BtnAgregar" runat="server" Text="Agregar" CommandName="Agregar" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Eliminar">
      <ItemTemplate><asp:CheckBox ID="ChkEliminar" runat="server" /></ItemTemplate>
    </asp:TemplateColumn>
    <asp:BoundColumn DataField="Producto" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Tipo" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Importe" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="IEPSFact" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="TotalIEPS" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="TotalIVA" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="PrecioReal" ReadOnly="True" Visible="False" />
  </Columns>
</asp:DataGrid>
<asp:Button ID="BtnEliminar" runat="server" Text="Eliminar" CausesValidation="False" />
<asp:DropDownList ID="CTipoPago" runat="server" AutoPostBack="True" />
<asp:Label ID="lblNumCtaPago" runat="server" Text="Cuenta de Pago" />
<asp:TextBox ID="txtNumCtaPago" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtNumCtaPago" ValidationExpression="\d{4,}" ErrorMessage="Al menos 4 digitos" />
<asp:TextBox ID="CInfoAdicional" runat="server" />
<asp:CheckBox ID="ChkComentarios" runat="server" Text="Comentarios es el Concepto de la Factura" />
<asp:Label ID="lblComentariosMetodoPago" runat="server" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<asp:TextBox ID="CMonto" runat="server" />
<asp:RangeValidator ID="REMonto" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="Monto incorrecto" />
<asp:CheckBox ID="chkDesglosarIVA" runat="server" AutoPostBack="True" Checked="True" Text="Desglosar IVA" />
<asp:Label ID="LSubtotal" runat="server" />
<asp:Label ID="LNumDepto" runat="server" Text="Departamento" Visible="False" />
<asp:DropDownList ID="CNumDepto" runat="server" Visible="False" />
<asp:Label ID="LIVA" runat="server" />
<asp:Label ID="LProductoX" runat="server" Text="Producto" Visible="False" />
<asp:DropDownList ID="CProductoX" runat="server" Visible="False" />
<asp:Label ID="LTotal" runat="server" />
<div id="div1_BtnBueno" runat="server"><asp:Button ID="BtnRealizarFactura" runat="server" Text="Realizar Factura" /></div>
<div id="div2_BtnMalo" runat="server"><asp:Button ID="BtnMalo" runat="server" Text="Realizar Factura" Enabled="False" /></div>
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<asp:DataGrid ID="CPrecioFact" runat="server" AutoGenerateColumns="False" style="display:none">
  <Columns>
    <asp:BoundColumn DataField="Producto2" />
    <asp:BoundColumn DataField="Descripcion" />
    <asp:BoundColumn DataField="Tipo" />
    <asp:BoundColumn DataField="PrecioFact" />
    <asp:BoundColumn DataField="FolioVales" />
    <asp:BoundColumn DataField="IEPSFact" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
