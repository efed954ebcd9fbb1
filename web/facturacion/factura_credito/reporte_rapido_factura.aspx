<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.reporte_rapido_factura" %>
<html>
<head><title>Selvoto Flotillas - Reporte Previo a la Factura</title></head>
<body>
<form id="Form1" method="post" runat="server">
<asp:Label ID="Titulo" runat="server" Text="Reporte Previo a la Factura" />
<asp:Label ID="LPeriodo" runat="server" />
<asp:Label ID="LFechaEmision" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LRFC" runat="server" />
<asp:DataGrid ID="DatosFactura" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumMov" HeaderText="Folio" />
    <asp:BoundColumn DataField="NumMovFact" Visible="False" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn DataField="TM" HeaderText="TM" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Conductor" HeaderText="Conductor" />
    <asp:BoundColumn DataField="Vehiculo" HeaderText="Vehiculo" />
    <asp:BoundColumn DataField="Producto" HeaderText="Producto" />
    <asp:BoundColumn DataField="Volumen" HeaderText="Volumen" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:C}" />
  </Columns>
</asp:DataGrid>
<asp:Label ID="LTVentas" runat="server" />
<asp:Label ID="LTCargos" runat="server" />
<asp:Label ID="LTAbonos" runat="server" />
<asp:Label ID="LTotal" runat="server" />
</form>
</body>
</html>
