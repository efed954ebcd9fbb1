<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.movimientos" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Ultimos Movimientos</title>
<script type="text/javascript">
function mostrar(t) { t.style.display = ''; }
function quitar(t) { t.style.display = 'none'; }
</script></head>
<body>
<form id="Raton" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server" />
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Ultimos Movimientos</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:Panel id="PanelBusqueda" runat="server">
<asp:TextBox id="CNumEs" runat="server" Visible="False" /><asp:TextBox id="CNumMov" runat="server" Visible="False" />
<asp:TextBox id="CNumDespachador" runat="server" Visible="False" /><asp:TextBox id="CNumPosCarga" runat="server" Visible="False" />
<asp:DataGrid id="DatosTickets" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
<Columns>
<asp:TemplateColumn><ItemTemplate><asp:Label id="lblImg" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumPosCarga" HeaderText="Pos. Carga" />
<asp:BoundColumn DataField="NumMov" HeaderText="Folio" />
<asp:BoundColumn DataField="Volumen" HeaderText="Volumen" />
<asp:BoundColumn DataField="Monto" HeaderText="Monto" />
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
<asp:BoundColumn DataField="Producto" HeaderText="Producto" />
<asp:BoundColumn DataField="TipoMov" Visible="False" />
<asp:BoundColumn DataField="Empresa" Visible="False" />
<asp:BoundColumn DataField="Vehiculo" Visible="False" />
<asp:BoundColumn DataField="Conductor" Visible="False" />
<asp:BoundColumn DataField="Despachador" Visible="False" />
<asp:BoundColumn DataField="Factura" Visible="False" />
<asp:BoundColumn DataField="EmpresaFactura" Visible="False" />
<asp:BoundColumn DataField="Producto" Visible="False" />
<asp:BoundColumn DataField="DescTipoMov" Visible="False" />
<asp:BoundColumn DataField="Precio" Visible="False" />
<asp:BoundColumn DataField="NumMovFact" Visible="False" />
<asp:BoundColumn DataField="FechaIni" Visible="False" />
<asp:BoundColumn DataField="Fecha" Visible="False" />
<asp:BoundColumn DataField="EmpresaReasignado" Visible="False" />
</Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Label id="lblTablas" runat="server" />
</form></body></html>
