<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.gasolinera_administracion_corteturno_reporte_movimientos_corte" %>
<html><head><title>Movimientos de Corte</title></head>
<body><form id="Form1" runat="server">
<asp:Label ID="Titulo" runat="server" Text="Movimientos de Corte" /><br />
Corte de Turno: <asp:Label ID="LDescripcion" runat="server" /> Fecha: <asp:Label ID="LFecha" runat="server" /><br />
Despachador: <asp:Label ID="LNombre" runat="server" /> (<asp:Label ID="LSobreNombre" runat="server" />)<br />
Fecha Inicial: <asp:Label ID="LFechaIni" runat="server" /> Fecha Final: <asp:Label ID="LFechaFin" runat="server" /><br />
Ventas Basadas en Ticket: <asp:Label ID="LVentasBasadasTicket" runat="server" />
Ventas Empresas: <asp:Label ID="LVentasEmpresas" runat="server" /><br />
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="false">
<Columns>
<asp:BoundColumn DataField="NumMov" HeaderText="Mov" />
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
<asp:BoundColumn DataField="Empresa" HeaderText="Empresa" />
<asp:BoundColumn DataField="Conductor" HeaderText="Conductor" />
<asp:BoundColumn DataField="Vehiculo" HeaderText="Vehiculo" />
<asp:BoundColumn DataField="NumPosCarga" HeaderText="PC" />
<asp:BoundColumn DataField="Producto" HeaderText="Producto" />
<asp:BoundColumn DataField="Volumen" HeaderText="Volumen" />
<asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:C}" />
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
<asp:BoundColumn DataField="NumFactura" HeaderText="Factura" />
<asp:BoundColumn DataField="NumMovFact" HeaderText="Mov Fact" />
<asp:BoundColumn DataField="FechaFact" HeaderText="Fecha Fact" />
</Columns>
</asp:DataGrid>
</form></body></html>
