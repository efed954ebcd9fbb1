<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura_automatica" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Facturacion Automatica</title></head>
<body>
<form id="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="submi" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Facturacion Automatica" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:Label ID="lblEjecutar" runat="server" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LSerie" runat="server" />
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<asp:Label ID="LDiaFacturacionMensual" runat="server" />
<asp:Label ID="LDiaFacturacionSemanal" runat="server" />
<asp:RadioButtonList ID="CTipoEmpresa" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
  <asp:ListItem Value="0" Selected="True">Efectivo</asp:ListItem>
  <asp:ListItem Value="2">Credito</asp:ListItem>
</asp:RadioButtonList>
<input type="text" id="CFechaFinal" runat="server" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="([01]\d|2[0-3])[0-5]\d" ErrorMessage="hhmm" />
<asp:Label ID="LFechaEmision" runat="server" Text="Fecha de Emision" />
<input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" ErrorMessage="Fecha fuera de periodo" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
<asp:DropDownList ID="CTipoPago" runat="server" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<asp:Button ID="BtnBuscarFacturas" runat="server" Text="Buscar" />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Panel ID="PanelFacturas" runat="server" Visible="False">
<asp:DataGrid ID="DatosFacturas" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumEmpresa" HeaderText="Num" />
    <asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social" />
    <asp:BoundColumn DataField="Concepto" HeaderText="Concepto" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" />
    <asp:TemplateColumn HeaderText="Facturar">
      <ItemTemplate><asp:CheckBox ID="ChkFacturar" runat="server" /></ItemTemplate>
    </asp:TemplateColumn>
    <asp:BoundColumn DataField="TipoPagoDefault" Visible="False" />
    <asp:BoundColumn DataField="NumCtaPagoDefault" Visible="False" />
  </Columns>
</asp:DataGrid>
<cc2:BotonEnviar ID="BtnRealizarFacturas" runat="server" Text="Realizar Facturas" />
<asp:Button ID="BtnCancel" runat="server" Text="Cancelar" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="PanelNo" runat="server" Visible="False">No hay empresas por facturar</asp:Panel>
<asp:Panel ID="PanelResultados" runat="server" Visible="False">Facturas realizadas
<asp:ListBox ID="Resultados" runat="server" />
</asp:Panel>
<asp:DataGrid ID="DataGridAux" runat="server" AutoGenerateColumns="False" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Volumen" />
    <asp:BoundColumn DataField="Descripcion" />
    <asp:BoundColumn DataField="Precio" />
    <asp:BoundColumn DataField="Importe" />
    <asp:BoundColumn DataField="IEPS" />
    <asp:BoundColumn DataField="TotalIEPS" />
    <asp:BoundColumn DataField="TotalIVA" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
