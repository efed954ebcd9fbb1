<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.cancelar_notas" %>
<%@ Register TagPrefix="cc1" Namespace="LorleVel" Assembly="msgBox" %>
<html><head><title>Cancelar Notas</title></head>
<body id="Cuerpo">
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server" />
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Cancelar Notas</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:TextBox id="CNumEmpresa" runat="server" Visible="False" /><asp:TextBox id="CNumEs" runat="server" Visible="False" />
<asp:TextBox id="CTickets" runat="server" Visible="False" /><asp:TextBox id="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox id="CNumMov" runat="server" Visible="False" />
<asp:Panel id="PanelBusquedaRapida" runat="server">
  Folio <asp:TextBox id="CFolios" runat="server" />
  <asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="CFolios" ValidationExpression="\d+" ErrorMessage="Folio no valido" />
  <asp:Button id="BtnFolios" runat="server" Text="Buscar" /><br />
  Desde <asp:TextBox id="CFechaInicial" runat="server" /> <asp:TextBox id="CHoraInicial" runat="server" MaxLength="4" />
  <asp:RequiredFieldValidator id="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
  <asp:CompareValidator id="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" />
  <asp:RequiredFieldValidator id="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" />
  <asp:RegularExpressionValidator id="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="\d{4}" ErrorMessage="Hora no valida" />
  <asp:Button id="BtnTodas" runat="server" Text="Buscar" /><br />
  Hasta <asp:TextBox id="CFechaFinal" runat="server" /> <asp:TextBox id="CHoraFinal" runat="server" MaxLength="4" />
  <asp:RequiredFieldValidator id="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
  <asp:CompareValidator id="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" />
  <asp:RequiredFieldValidator id="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
  <asp:RegularExpressionValidator id="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="\d{4}" ErrorMessage="Hora no valida" />
  <asp:Button id="BtnMediaHora" runat="server" Text="Ultima Media Hora" CausesValidation="False" />
  <asp:Button id="Btn5Minutos" runat="server" Text="Ultimos 5 Minutos" CausesValidation="False" />
  <asp:DataGrid id="DatosTickets" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
    <Columns>
      <asp:BoundColumn DataField="NumEs" HeaderText="Es" />
      <asp:BoundColumn DataField="NumMov" HeaderText="Folio" />
      <asp:BoundColumn DataField="Volumen" HeaderText="Cantidad" />
      <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:c}" />
      <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
      <asp:BoundColumn DataField="Despachador" HeaderText="Despachador" />
      <asp:BoundColumn DataField="Empresa" HeaderText="Empresa" />
      <asp:BoundColumn DataField="DescripcionProducto" HeaderText="Producto" />
      <asp:ButtonColumn CommandName="Delete" Text="Cancelar" />
    </Columns>
  </asp:DataGrid>
</asp:Panel>
<asp:Panel id="PanelNota" runat="server" Visible="False">
  Folio <asp:Label id="LNumMov" runat="server" /> Fecha <asp:Label id="LFecha" runat="server" /><br />
  Producto <asp:Label id="LProducto" runat="server" /> Cantidad <asp:Label id="LVolumen" runat="server" />
  Precio <asp:Label id="LPrecio" runat="server" /> Monto <asp:Label id="LMonto" runat="server" /><br />
  <asp:Label id="LAfectado" runat="server" />: <asp:Label id="LAfectadoNombre" runat="server" />
  Saldo <asp:Label id="LSaldoAnt1" runat="server" /> + <asp:Label id="LMonto1" runat="server" /> = <asp:Label id="LSaldo1" runat="server" /><br />
  <asp:Panel id="PanelAfectado2" runat="server" Visible="False">
    <asp:Label id="LAfectadoNombre2" runat="server" />
    <asp:Label id="LSaldoAnt2" runat="server" /> + <asp:Label id="LMonto2" runat="server" /> = <asp:Label id="LSaldo2" runat="server" />
  </asp:Panel>
  <asp:Button id="BtnCancelarNota" runat="server" Text="Cancelar Nota" CausesValidation="False" />
  <asp:Button id="BtnCancela" runat="server" Text="Regresar" CausesValidation="False" />
</asp:Panel>
</form></body></html>
