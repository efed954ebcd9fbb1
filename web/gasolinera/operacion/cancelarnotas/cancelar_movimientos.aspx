<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.cancelar_movimientos" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc1" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<html>
<head><title>Ajuste de Saldo por Facturar</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa2" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CTickets" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumMov" runat="server" Visible="False" />
<asp:TextBox ID="CMensaje" runat="server" Visible="False" />
<asp:TextBox ID="CTipoMov" runat="server" Visible="False" />
<asp:TextBox ID="CNumKioscoSelvoto" runat="server" Visible="False" />
<asp:TextBox ID="CNumMovFact" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CFechaFact" runat="server" Visible="False" />
<asp:TextBox ID="CNumPosCarga" runat="server" Visible="False" />
<asp:TextBox ID="CNumDepto" runat="server" Visible="False" />
<asp:TextBox ID="BanderaEmpresa" runat="server" Visible="False" Text="0" />
<asp:TextBox ID="CCanceladoX" runat="server" Visible="False" />
<asp:TextBox ID="CProducto" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro2" runat="server" Visible="False" />
<asp:TextBox ID="CIPClientes" runat="server" Visible="False" />
<asp:TextBox ID="CIPClientes2" runat="server" Visible="False" />
<asp:TextBox ID="CCodigo" runat="server" Visible="False" />
<asp:TextBox ID="CTipo" runat="server" Visible="False" />
<asp:TextBox ID="CNumMovNuevo" runat="server" Visible="False" />
<asp:TextBox ID="CDescripcion" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" Text="Ajuste de Saldo por Facturar" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
</table>
<asp:Panel ID="PanelBusquedaRapida" runat="server">
<asp:Panel ID="PanelTipoBusqueda" runat="server">
<asp:RadioButtonList ID="RadioTipoBusqueda" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="True">Por Folio</asp:ListItem>
<asp:ListItem Value="2">Por Empresa</asp:ListItem>
</asp:RadioButtonList>
<asp:Panel ID="PanelBusquedaFolio" runat="server">
Folio: <asp:TextBox ID="CFolios" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="CFolios" ValidationExpression="\d+" ErrorMessage="Folio no valido" />
<asp:Button ID="BtnFolios" runat="server" Text="Buscar" />
</asp:Panel>
</asp:Panel>
<asp:Panel ID="PanelBusquedaEmpresas" runat="server" Visible="False">
<asp:Panel ID="PanelEmpresa" runat="server">
Empresa: <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" CausesValidation="False" />
<asp:Button ID="BtnRegresar1" runat="server" Text="Regresar" CausesValidation="False" />
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
<asp:BoundColumn DataField="Saldo" HeaderText="Saldo"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoEmpresa" HeaderText="Tipo"></asp:BoundColumn>
<asp:BoundColumn DataField="FechaUltCargo" HeaderText="Ult. Cargo"></asp:BoundColumn>
<asp:BoundColumn DataField="NumDepto" HeaderText="Depto."></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Edit"></asp:ButtonColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelFechas" runat="server" Visible="False">
<table id="Table2" runat="server">
<tr><td>Empresa:</td><td><asp:Label ID="CRazonSocial" runat="server" /> (<asp:Label ID="CSiglas" runat="server" />) <asp:Label ID="CRFC" runat="server" /></td>
<td><asp:Button ID="BtnRegresar2" runat="server" Text="Regresar" CausesValidation="False" /></td></tr>
</table>
<table id="Table3" runat="server">
<tr><td>Desde:</td><td><input id="CFechaInicial" type="text" size="10" runat="server" />
<asp:TextBox ID="CHoraInicial" runat="server" Columns="4" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="dd/mm/aaaa" Type="Date" Operator="DataTypeCheck" />
<asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="hhmm" ValidationExpression="\d{4}" />
<asp:Button ID="BtnTodas" runat="server" Text="Buscar" /></td></tr>
<tr><td>Hasta:</td><td><input id="CFechaFinal" type="text" size="10" runat="server" />
<asp:TextBox ID="CHoraFinal" runat="server" Columns="4" MaxLength="4" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="dd/mm/aaaa" Type="Date" Operator="DataTypeCheck" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="hhmm" ValidationExpression="\d{4}" />
<asp:Button ID="BtnMediaHora" runat="server" Text="Ultima Media Hora" CausesValidation="False" />
<asp:Button ID="Btn5Minutos" runat="server" Text="Ultimos 5 Minutos" CausesValidation="False" /></td></tr>
</table>
<asp:DataGrid ID="DatosTickets" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumEs" HeaderText="Es"></asp:BoundColumn>
<asp:BoundColumn DataField="NumMov" HeaderText="Folio"></asp:BoundColumn>
<asp:BoundColumn DataField="Volumen" HeaderText="Cantidad"></asp:BoundColumn>
<asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:c}"></asp:BoundColumn>
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha"></asp:BoundColumn>
<asp:BoundColumn DataField="NumFactura" HeaderText="Factura"></asp:BoundColumn>
<asp:BoundColumn DataField="Empresa" HeaderText="Empresa"></asp:BoundColumn>
<asp:BoundColumn DataField="DescripcionProducto" HeaderText="Producto"></asp:BoundColumn>
<asp:ButtonColumn Text="Cancelar" CommandName="Delete"></asp:ButtonColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</asp:Panel>
</asp:Panel>
</asp:Panel>
<asp:Panel ID="PanelNota" runat="server" Visible="False">
<table>
<tr><td>Movimiento:</td><td><asp:Label ID="LTipoMov" runat="server" /></td></tr>
<tr><td>Folio:</td><td><asp:Label ID="LNumMov" runat="server" /> Folio CR: <asp:Label ID="CFolioCR" runat="server" /></td></tr>
<tr><td>Fecha:</td><td><asp:Label ID="LFecha" runat="server" /></td></tr>
<tr><td>Producto:</td><td><asp:Label ID="LProducto" runat="server" /> Cantidad: <asp:Label ID="LVolumen" runat="server" /> Precio: <asp:Label ID="LPrecio" runat="server" /></td></tr>
<tr><td>Monto:</td><td><asp:Label ID="LMonto" runat="server" /></td></tr>
<tr><td><asp:Label ID="LAfectado" runat="server" />:</td><td><asp:Label ID="LAfectadoNombre" runat="server" /> <asp:Label ID="LConn1" runat="server" /></td></tr>
<tr><td>Saldo:</td><td><asp:Label ID="LSaldoAnt1" runat="server" /> / <asp:Label ID="LMonto1" runat="server" /> / <asp:Label ID="LSaldo1" runat="server" /></td></tr>
</table>
<asp:Panel ID="PanelAfectado2" runat="server" Visible="False">
<table>
<tr><td><asp:Label ID="LAfectadoNombre2" runat="server" /> <asp:Label ID="LConn2" runat="server" /></td></tr>
<tr><td>Saldo: <asp:Label ID="LSaldoAnt2" runat="server" /> / <asp:Label ID="LMonto2" runat="server" /> / <asp:Label ID="LSaldo2" runat="server" /></td></tr>
</table>
</asp:Panel>
<asp:Label ID="LMensaje" runat="server" /><br />
<cc1:BotonEnviar ID="BtnCancelarNota" runat="server" Text="Cancelar Movimiento" CausesValidation="False" />
<asp:Button ID="BtnSalir" runat="server" Text="Salir" CausesValidation="False" />
</asp:Panel>
</form>
</body>
</html>
