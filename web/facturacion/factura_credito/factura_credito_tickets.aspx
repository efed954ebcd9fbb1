<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura_credito_tickets" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura Credito Tickets</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura Credito Tickets" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CIVA" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumFormatoFactura" runat="server" Visible="False" />
<asp:TextBox ID="CTickets" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcionSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="TipoBusqueda" runat="server" Visible="False" Text="1" />
<asp:TextBox ID="CNumMov" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LRFC" runat="server" />
<asp:Panel ID="PanelBusquedaRapida" runat="server">
<asp:TextBox ID="CFolios" runat="server" TextMode="MultiLine" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="CFolios" ValidationExpression="[\d, ]*" ErrorMessage="Folios separados por comas" />
<asp:Button ID="BtnFolios" runat="server" Text="Buscar Folios" />
<asp:TextBox ID="CFoliosCentro" runat="server" TextMode="MultiLine" />
<asp:RegularExpressionValidator ID="REFoliosCentro" runat="server" ControlToValidate="CFoliosCentro" ValidationExpression="[\d, ]*" ErrorMessage="Folios separados por comas" />
<asp:Button ID="BtnImportarFolios" runat="server" Text="Importar Folios del Centro" />
<asp:LinkButton ID="LnkBusquedaTickets" runat="server" Text="Busqueda de Tickets" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="PanelTickets" runat="server" Visible="False">
<asp:ListBox ID="Tickets" runat="server" SelectionMode="Multiple" DataTextField="NumMov" DataValueField="NumMov" />
<asp:Button ID="BtnBuscarTickets" runat="server" Text="Buscar Tickets" />
<asp:LinkButton ID="LnkCambiarRapida" runat="server" Text="Busqueda Rapida" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="PanelResumen" runat="server" Visible="False">
Para facturar: <asp:Label ID="LCuantosEmpresa" runat="server" />
De contado de la empresa: <asp:Label ID="LCuantosEmpresaContado" runat="server" />
De contado: <asp:Label ID="LCuantosContado" runat="server" />
No encontrados: <asp:Label ID="LNoEncontrados" runat="server" />
Facturados: <asp:Label ID="LCuantosFacturados" runat="server" />
Otros de la empresa: <asp:Label ID="LCuantosEmpresaOtros" runat="server" />
De otra empresa: <asp:Label ID="LCuantosOtraEmpresa" runat="server" />
</asp:Panel>
<asp:Panel ID="PanelFactura" runat="server" Visible="False">
<asp:Label ID="LNumFactura" runat="server" />
<asp:Label ID="LFechaEmision" runat="server" Text="Fecha de Emision" />
<input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
<asp:DataGrid ID="DatosTicketsFacturar" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:TemplateColumn HeaderText="Facturar">
      <ItemTemplate><asp:CheckBox ID="ChkFacturar" runat="server" Checked="True" /></ItemTemplate>
    </asp:TemplateColumn>
    <asp:BoundColumn DataField="NumEs" HeaderText="Estacion" />
    <asp:BoundColumn DataField="NumMov" HeaderText="Ticket" />
    <asp:BoundColumn DataField="NumPosCarga" HeaderText="Posicion" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn DataField="Volumen" HeaderText="Volumen" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="Despachador" HeaderText="Despachador" />
  </Columns>
</asp:DataGrid>
<asp:Button ID="BtnEliminar" runat="server" Text="Facturar solo los marcados" CausesValidation="False" />
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Volumen" HeaderText="Cantidad" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Producto" />
    <asp:BoundColumn DataField="PrecioDesglosado" HeaderText="Precio" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="MontoDesglosado" HeaderText="Importe" DataFormatString="{0:N2}" />
  </Columns>
</asp:DataGrid>
<asp:DropDownList ID="CTipoPago" runat="server" AutoPostBack="True" />
<asp:Label ID="lblNumCtaPago" runat="server" Text="Cuenta de Pago" />
<asp:TextBox ID="txtNumCtaPago" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtNumCtaPago" ValidationExpression="\d{4,}" ErrorMessage="Al menos 4 digitos" />
<asp:TextBox ID="CInfoAdicional" runat="server" />
<asp:CheckBox ID="ChkComentarios" runat="server" Text="Comentarios es el Concepto de la Factura" />
<asp:Label ID="lblComentariosMetodoPago" runat="server" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<asp:Label ID="LSubtotal" runat="server" />
<asp:Label ID="LIVA" runat="server" />
<asp:CheckBox ID="ChkRedondeo" runat="server" AutoPostBack="True" Text="Redondear" />
<asp:Label ID="LTotal" runat="server" />
<input type="checkbox" id="ChkMismaImpresora" runat="server" />
<cc2:BotonEnviar ID="BtnRealizarFactura" runat="server" Text="Realizar Factura" />
<asp:Button ID="BtnAgregarQuitarTickets" runat="server" Text="Agregar/Quitar Tickets" CausesValidation="False" />
<asp:DataGrid ID="DatosFacturaAux" runat="server" AutoGenerateColumns="False" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Volumen" />
    <asp:BoundColumn DataField="Descripcion" />
    <asp:BoundColumn DataField="Precio" />
    <asp:BoundColumn DataField="IEPS" />
    <asp:BoundColumn DataField="Monto" />
    <asp:BoundColumn DataField="PrecioDesglosado" />
    <asp:BoundColumn DataField="MontoDesglosado" />
    <asp:BoundColumn DataField="TotalIEPS" />
    <asp:BoundColumn DataField="TotalIVA" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Button ID="BtnCambiarSerie" runat="server" Text="Cambiar Serie" CausesValidation="False" />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
