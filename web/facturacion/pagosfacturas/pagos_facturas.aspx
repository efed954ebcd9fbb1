<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.pagos_facturas" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Aplicar Pagos a Facturas</title>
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
<asp:Label ID="Titulo" runat="server">Aplicar Pagos a Facturas</asp:Label>
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CMontoAUX" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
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
Monto a Pagar <asp:TextBox ID="CMonto" runat="server" />
<asp:RangeValidator ID="REPrecioProductoB" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0" MaximumValue="99999999" ErrorMessage="Monto" Display="Dynamic">*</asp:RangeValidator>
<asp:Button ID="BtnBuscarPorMonto" runat="server" Text="Pagar por Monto" CausesValidation="False" />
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
    <asp:ButtonColumn Text="Pagar" CommandName="Select" />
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
    <asp:TemplateColumn HeaderText="Pagar"><ItemTemplate><asp:CheckBox ID="ChkPagar" runat="server" /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="MontoAPagar" HeaderText="Monto a Pagar" DataFormatString="{0:N2}" />
  </Columns>
</asp:DataGrid>
<asp:Button ID="BtnRecalcular" runat="server" Text="Recalcular" CausesValidation="False" />
Total a Pagar <asp:Label ID="LTotalAPagar" runat="server" />
Descripcion <asp:TextBox ID="CDescripcion2" runat="server" MaxLength="27" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="CDescripcion2" ErrorMessage="Descripcion" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="Regularexpressionvalidator1" runat="server" ControlToValidate="CDescripcion2" ValidationExpression="[^']*" ErrorMessage="Descripcion" Display="Dynamic">*</asp:RegularExpressionValidator>
Fecha <input type="text" id="CFecha2" runat="server" />
Hora <asp:TextBox ID="CHora2" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator4" runat="server" ControlToValidate="CFecha2" ErrorMessage="Fecha" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RequiredFieldValidator ID="Requiredfieldvalidator6" runat="server" ControlToValidate="CHora2" ErrorMessage="Hora" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="Rangevalidator2" runat="server" ControlToValidate="CHora2" Type="Integer" MinimumValue="0" MaximumValue="2359" ErrorMessage="Hora" Display="Dynamic">*</asp:RangeValidator>
<asp:CompareValidator ID="REFechaCaducidadMayor2" runat="server" ControlToValidate="CFecha2" Operator="LessThanEqual" Type="Date" ErrorMessage="La fecha no puede ser posterior a hoy" Display="Dynamic">*</asp:CompareValidator>
<asp:CompareValidator ID="REFechaCaducidadMenor2" runat="server" ControlToValidate="CFecha2" Operator="GreaterThanEqual" Type="Date" ErrorMessage="La fecha no puede ser de hace mas de un mes" Display="Dynamic">*</asp:CompareValidator>
<asp:Button ID="BtnPagarEstasFacturas" runat="server" Text="Pagar estas Facturas" />
<asp:Label ID="LMensaje" runat="server" ForeColor="Red" />
</asp:Panel>
<asp:Panel ID="PanelPago" runat="server" Visible="False">
Factura <asp:Label ID="LNumFactura" runat="server" />
Descripcion <asp:TextBox ID="CDescripcion" runat="server" MaxLength="30" />
<asp:RequiredFieldValidator ID="RRazonSocial" runat="server" ControlToValidate="CDescripcion" ErrorMessage="Descripcion" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VRazonSocial" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']*" ErrorMessage="Descripcion" Display="Dynamic">*</asp:RegularExpressionValidator>
Monto <asp:TextBox ID="LMontoPagar" runat="server" />
Fecha <input type="text" id="CFecha" runat="server" />
Hora <asp:TextBox ID="CHora" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaCaducidad" runat="server" ControlToValidate="CFecha" ErrorMessage="Fecha" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RequiredFieldValidator ID="VHoraDeEjecucion" runat="server" ControlToValidate="CHora" ErrorMessage="Hora" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REHora" runat="server" ControlToValidate="CHora" Type="Integer" MinimumValue="0" MaximumValue="2359" ErrorMessage="Hora" Display="Dynamic">*</asp:RangeValidator>
<asp:CompareValidator ID="REFechaCaducidadMayor" runat="server" ControlToValidate="CFecha" Operator="LessThanEqual" Type="Date" ErrorMessage="La fecha no puede ser posterior a hoy" Display="Dynamic">*</asp:CompareValidator>
<asp:CompareValidator ID="REFechaCaducidadMenor" runat="server" ControlToValidate="CFecha" Operator="GreaterThanEqual" Type="Date" ErrorMessage="La fecha no puede ser de hace mas de un mes" Display="Dynamic">*</asp:CompareValidator>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</asp:Panel>
</asp:Panel>
<asp:Label ID="LUltimoMovimiento" runat="server" />
</form>
</body>
</html>
