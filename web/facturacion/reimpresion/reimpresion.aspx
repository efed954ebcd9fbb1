<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.reimpresion_facturas" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - ReImpresion de Facturas</title></head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">ReImpresion de Facturas</asp:Label>
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNoEncontradas" runat="server" Visible="False" />
<asp:TextBox ID="CCanceladas" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
Serie <asp:DropDownList ID="CSerie" runat="server" />
Factura Inicial <asp:TextBox ID="CFacturaInicial" runat="server" />
<asp:RequiredFieldValidator ID="VFacturaInicial" runat="server" ControlToValidate="CFacturaInicial" ErrorMessage="Factura Inicial" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REFacturaInicial" runat="server" ControlToValidate="CFacturaInicial" Type="Integer" MinimumValue="0" MaximumValue="999999999" ErrorMessage="Factura Inicial" Display="Dynamic">*</asp:RangeValidator>
Factura Final <asp:TextBox ID="CFacturaFinal" runat="server" />
<asp:RequiredFieldValidator ID="VFacturaFinal" runat="server" ControlToValidate="CFacturaFinal" ErrorMessage="Factura Final" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REFacturaFinal" runat="server" ControlToValidate="CFacturaFinal" Type="Integer" MinimumValue="0" MaximumValue="999999999" ErrorMessage="Factura Final" Display="Dynamic">*</asp:RangeValidator>
<asp:CompareValidator ID="CmpFacturas" runat="server" ControlToValidate="CFacturaFinal" ControlToCompare="CFacturaInicial" Operator="GreaterThanEqual" Type="Integer" ErrorMessage="La Factura Final debe ser mayor o igual a la Inicial" Display="Dynamic">*</asp:CompareValidator>
<asp:Button ID="BtnBuscarFacturas" runat="server" Text="Buscar" />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Panel ID="PanelFacturas" runat="server" Visible="False">
<asp:DataGrid ID="DatosFacturas" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumFactura" Visible="False" />
    <asp:BoundColumn DataField="NumSerie" Visible="False" />
    <asp:BoundColumn DataField="Factura" HeaderText="Factura" />
    <asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social" />
    <asp:BoundColumn DataField="Concepto" HeaderText="Concepto" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" />
    <asp:TemplateColumn HeaderText="ReImprimir"><ItemTemplate><asp:CheckBox ID="ChkFacturar" runat="server" Checked="True" /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="Cancelada" Visible="False" />
  </Columns>
</asp:DataGrid>
<asp:CheckBox ID="ChkFacturasKiosco" runat="server" Text="Facturas 2 x 1" />
<asp:CheckBox ID="ChkNuevoFolio" runat="server" Text="Con Nuevo Folio" />
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<asp:Button ID="BtnRealizarFacturas" runat="server" Text="ReImprimir" />
<asp:Button ID="BtnCancel" runat="server" Text="Cancelar" CausesValidation="False" />
</asp:Panel>
<asp:Label ID="lblEjecutar" runat="server" />
</form>
</body>
</html>
