<%@ Page Language="vb" AutoEventWireup="false" Inherits="facturacion_cobrar1porciento_cobrar1porciento" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Facturar 1%</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body id="Cuerpo" runat="server">
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="Avance" runat="server" />
<asp:Label ID="Titulo" runat="server">Facturar 1%</asp:Label>
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CMontoAUX" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CFechaEmisionANT" runat="server" Visible="False" />
<asp:TextBox ID="CNumFacturaANT" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerieANT" runat="server" Visible="False" />
<asp:Label ID="lblEjecutar" runat="server" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Panel ID="PanelBusqueda" runat="server">
Empresa <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="PanelEmpresas" runat="server" Visible="False">
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumEmpresa" HeaderText="Empresa" />
    <asp:BoundColumn DataField="EstadoOper" Visible="False" />
    <asp:BoundColumn DataField="Siglas" HeaderText="Siglas" />
    <asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social" />
    <asp:BoundColumn DataField="RFC" HeaderText="RFC" />
    <asp:BoundColumn DataField="Saldo" HeaderText="Saldo" DataFormatString="{0:C}" />
    <asp:ButtonColumn Text="Seleccionar" CommandName="Select" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelEmpresa" runat="server" Visible="False">
<asp:Label ID="LSiglas" runat="server" /> <asp:Label ID="LRazonSocial" runat="server" />
Factura <asp:TextBox ID="CNumFacturaBuscar" runat="server" />
<asp:RangeValidator ID="Rangevalidator1" runat="server" ControlToValidate="CNumFacturaBuscar" Type="Integer" MinimumValue="0" MaximumValue="999999999" ErrorMessage="Factura" Display="Dynamic">*</asp:RangeValidator>
<asp:Button ID="BtnBuscarFactura" runat="server" Text="Buscar Factura" CausesValidation="False" />
<asp:Button ID="BtnBuscarPorMonto" runat="server" Text="Facturas con otro IVA" CausesValidation="False" />
Siguiente Factura <asp:Label ID="LFactura" runat="server" />
Fecha de Emision <input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="Fecha de Emision" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" ErrorMessage="Fecha fuera de periodo" Display="Dynamic">*</asp:CompareValidator>
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" Display="Dynamic">*</asp:CompareValidator>
Tipo de Pago <asp:DropDownList ID="CTipoPago" runat="server" />
</asp:Panel>
<asp:Panel ID="PanelMovimiento" runat="server" Visible="False">
<asp:Panel ID="PanelResultadosFacturas" runat="server" Visible="False">
<asp:DataGrid ID="DatosFacturas" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
  <Columns>
    <asp:BoundColumn DataField="NumFactura" Visible="False" />
    <asp:BoundColumn DataField="NumSerie" Visible="False" />
    <asp:BoundColumn DataField="Factura" HeaderText="Factura" />
    <asp:BoundColumn DataField="FechaEmision" HeaderText="Fecha de Emision" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:C}" />
    <asp:BoundColumn DataField="Adeudo" HeaderText="Adeudo" DataFormatString="{0:C}" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Tipo" />
    <asp:BoundColumn DataField="UnoPorciento" HeaderText="1%" />
    <asp:BoundColumn DataField="NumFacturaIVA" HeaderText="Factura 1%" />
    <asp:ButtonColumn Text="Facturar 1%" CommandName="Select" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelResultadosMonto" runat="server" Visible="False">
<asp:DataGrid ID="DatosFacturasPorPagos" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumFactura" Visible="False" />
    <asp:BoundColumn DataField="NumSerie" Visible="False" />
    <asp:BoundColumn DataField="Factura" HeaderText="Factura" />
    <asp:BoundColumn DataField="FechaEmision" HeaderText="Fecha de Emision" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="Adeudo" HeaderText="Adeudo" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Tipo" />
    <asp:BoundColumn DataField="UnoPorciento" HeaderText="1%" />
    <asp:TemplateColumn HeaderText="Facturar"><ItemTemplate><asp:CheckBox ID="ChkPagar" runat="server" /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="NumFacturaIVA" HeaderText="Factura 1%" />
  </Columns>
</asp:DataGrid>
<asp:Button ID="BtnPagarEstasFacturas" runat="server" Text="Facturar 1% de estas Facturas" />
</asp:Panel>
</asp:Panel>
<asp:Label ID="LUltimoMovimiento" runat="server" />
</form>
</body>
</html>
