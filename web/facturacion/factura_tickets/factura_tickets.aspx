<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura_tickets" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Factura Tickets</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Factura Tickets" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CTipoEmpresa" runat="server" Visible="False" />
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
<asp:TextBox ID="CFechaCaducidad" runat="server" Visible="False" />
<asp:TextBox ID="CPermitirTicketsReImpresos" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LRFC" runat="server" />
<asp:Panel ID="PanelBusquedaRapida" runat="server">
<asp:TextBox ID="CFolios" runat="server" TextMode="MultiLine" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="CFolios" ValidationExpression="[\d, ]*" ErrorMessage="Folios separados por comas" />
<asp:Button ID="BtnFolios" runat="server" Text="Buscar Folios" />
<input type="text" id="CFechaInicial" runat="server" />
<asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="([01]\d|2[0-3])[0-5]\d" ErrorMessage="hhmm" />
<asp:Button ID="BtnTodas" runat="server" Text="Buscar" />
<input type="text" id="CFechaFinal" runat="server" />
<asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Type="Date" Operator="DataTypeCheck" ErrorMessage="dd/mm/aaaa" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="([01]\d|2[0-3])[0-5]\d" ErrorMessage="hhmm" />
<asp:Button ID="BtnMediaHora" runat="server" Text="Ultima Media Hora" CausesValidation="False" />
<asp:Button ID="Btn5Minutos" runat="server" Text="Ultimos 5 Minutos" CausesValidation="False" />
<asp:DataGrid ID="DatosTickets" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
  <Columns>
    <asp:ButtonColumn Text="Facturar" CommandName="Delete" />
    <asp:BoundColumn DataField="NumEs" HeaderText="Estacion" />
    <asp:BoundColumn DataField="NumMov" HeaderText="Ticket" />
    <asp:BoundColumn DataField="NumPosCarga" HeaderText="Posicion" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn DataField="Volumen" HeaderText="Volumen" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="Despachador" HeaderText="Despachador" />
  </Columns>
</asp:DataGrid>
<asp:LinkButton ID="LnkBusquedaTickets" runat="server" Text="Busqueda de Tickets" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="pnlX" runat="server" Visible="False"><asp:Button ID="btnX" runat="server" CausesValidation="False" /></asp:Panel>
<asp:Panel ID="PanelTickets" runat="server" Visible="False">
<asp:ListBox ID="Tickets" runat="server" SelectionMode="Multiple" DataTextField="NumMov" DataValueField="NumMov" />
<asp:Button ID="BtnBuscarTickets" runat="server" Text="Buscar Tickets" CausesValidation="False" />
<asp:LinkButton ID="LnkCambiarRapida" runat="server" Text="Busqueda Rapida" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="PanelMedio" runat="server" Visible="False">
<asp:TextBox ID="CFoliosEncontrados" runat="server" />
<asp:RegularExpressionValidator ID="Regularexpressionvalidator2" runat="server" ControlToValidate="CFoliosEncontrados" ValidationExpression="[\d, ]*" ErrorMessage="Folios separados por comas" />
<asp:Button ID="BtnFolios2" runat="server" Text="Facturar los Encontrados" CausesValidation="False" />
No encontrados: <asp:Label ID="LTicketsNoEncontrados" runat="server" />
<asp:DataGrid ID="DatosTicketsMalos" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumEs" HeaderText="Estacion" />
    <asp:BoundColumn DataField="NumMov" HeaderText="Ticket" />
    <asp:BoundColumn DataField="Volumen" HeaderText="Volumen" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="Despachador" HeaderText="Despachador" />
    <asp:BoundColumn DataField="Factura" HeaderText="Factura" />
    <asp:BoundColumn DataField="RazonSocial" HeaderText="Empresa" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn HeaderText="Motivo" />
    <asp:BoundColumn DataField="NumEmpresa" Visible="False" />
    <asp:BoundColumn DataField="NumFactura" Visible="False" />
    <asp:BoundColumn DataField="NumImpresiones" Visible="False" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelFactura" runat="server" Visible="False">
<asp:DropDownList ID="DropNumSerie" runat="server" AutoPostBack="True" />
<asp:Label ID="LFechaEmision" runat="server" Text="Fecha de Emision" />
<input type="text" id="CFechaEmision" runat="server" />
<asp:RequiredFieldValidator ID="VFechaEmision" runat="server" ControlToValidate="CFechaEmision" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaEmision" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="GreaterThanEqual" />
<asp:CompareValidator ID="REFechaEmision2" runat="server" ControlToValidate="CFechaEmision" Type="Date" Operator="LessThanEqual" ErrorMessage="No mayor a hoy" />
<asp:DataGrid ID="DatosTicketsFacturar" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumEs" HeaderText="Estacion" />
    <asp:BoundColumn DataField="NumMov" HeaderText="Ticket" />
    <asp:BoundColumn DataField="NumPosCarga" HeaderText="Posicion" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn DataField="Volumen" HeaderText="Volumen" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="Despachador" HeaderText="Despachador" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Volumen" HeaderText="Cantidad" DataFormatString="{0:N3}" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Producto" />
    <asp:BoundColumn DataField="PrecioDesglosado" HeaderText="Precio" DataFormatString="{0:N2}" />
    <asp:BoundColumn DataField="MontoDesglosado" HeaderText="Importe" DataFormatString="{0:N2}" />
  </Columns>
</asp:DataGrid>
<asp:Label ID="LSubtotal" runat="server" />
<asp:DropDownList ID="CTipoPago" runat="server" AutoPostBack="True" />
<asp:Label ID="lblNumCtaPago" runat="server" Text="Cuenta de Pago" />
<asp:TextBox ID="txtNumCtaPago" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtNumCtaPago" ValidationExpression="\d{4,}" ErrorMessage="Al menos 4 digitos" />
<asp:TextBox ID="CInfoAdicional" runat="server" />
<asp:CheckBox ID="ChkComentarios" runat="server" Text="Comentarios es el Concepto de la Factura" />
<asp:Label ID="lblComentariosMetodoPago" runat="server" />
<uc1:controles_controlfacturacionelectronica_ascx ID="controlFacturacionElectronica" runat="server" />
<asp:Label ID="LIVA" runat="server" />
<asp:CheckBox ID="ChkRedondeo" runat="server" AutoPostBack="True" Text="Redondear" />
<asp:Label ID="LTotal" runat="server" />
<cc2:BotonEnviar ID="BtnRealizarFactura" runat="server" Text="Realizar Factura" />
<asp:Button ID="BtnAgregarQuitarTickets" runat="server" Text="Agregar/Quitar Tickets" CausesValidation="False" />
<asp:DataGrid ID="DatosFacturaAux" runat="server" AutoGenerateColumns="False" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Volumen" />
    <asp:BoundColumn DataField="Descripcion" />
    <asp:BoundColumn DataField="Precio" />
    <asp:BoundColumn DataField="Monto" />
    <asp:BoundColumn DataField="PrecioDesglosado" />
    <asp:BoundColumn DataField="MontoDesglosado" />
    <asp:BoundColumn DataField="IEPS" />
    <asp:BoundColumn DataField="TotalIEPS" />
    <asp:BoundColumn DataField="TotalIVA" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
