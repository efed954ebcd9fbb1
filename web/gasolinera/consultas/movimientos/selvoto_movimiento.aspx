<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.movimiento" %>
<html><head><title>Movimiento</title></head>
<body>
<form id="forma" method="post" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Consulta de Movimiento</asp:Label> <asp:Label id="LUsuario" runat="server" /><br />
Movimiento <asp:TextBox id="CBusquedaMov" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="CBusquedaMov" ErrorMessage="*" />
<asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="CBusquedaMov" ValidationExpression="\d+" ErrorMessage="Numero no valido" />
<asp:Button id="BtnBuscar" runat="server" Text="Buscar" /> <asp:Button id="BtnCancel" runat="server" Text="Salir" CausesValidation="False" />
<asp:Panel id="Panel" runat="server" Visible="False"><table>
<tr><td>Razon Social</td><td><asp:Label id="LRazonSocial" runat="server" /></td></tr>
<tr><td>Siglas</td><td><asp:Label id="LSiglas" runat="server" /></td></tr>
<tr><td>Tipo</td><td><asp:Label id="LTipoMov" runat="server" /></td></tr>
<tr><td>Departamento</td><td><asp:Label id="LDepartamento" runat="server" /></td></tr>
<tr><td>Descripcion</td><td><asp:Label id="LDescripcion" runat="server" /></td></tr>
<tr><td>Vehiculo</td><td><asp:Label id="LVehiculo" runat="server" /></td></tr>
<tr><td>Fecha Inicial</td><td><asp:Label id="LFechaIni" runat="server" /></td></tr>
<tr><td>Conductor</td><td><asp:Label id="LConductor" runat="server" /></td></tr>
<tr><td>Fecha</td><td><asp:Label id="LFecha" runat="server" /></td></tr>
<tr><td>Sec. Despacho</td><td><asp:Label id="LSecDespacho" runat="server" /></td></tr>
<tr><td>Fecha Factura</td><td><asp:Label id="LFechaFact" runat="server" /></td></tr>
<tr><td>Usuario</td><td><asp:Label id="LUsuarioMov" runat="server" /></td></tr>
<tr><td>Producto</td><td><asp:Label id="LProducto" runat="server" /></td></tr>
<tr><td>Despachador</td><td><asp:Label id="LDespachador" runat="server" /></td></tr>
<tr><td>Volumen</td><td><asp:Label id="LVolumen" runat="server" /></td></tr>
<tr><td>Estacion</td><td><asp:Label id="LNumEs" runat="server" /></td></tr>
<tr><td>Precio</td><td><asp:Label id="LPrecio" runat="server" /></td></tr>
<tr><td>Pos. Carga</td><td><asp:Label id="LPosCarga" runat="server" /></td></tr>
<tr><td>IEPS</td><td><asp:Label id="LIEPS" runat="server" /></td></tr>
<tr><td>Factura</td><td><asp:Label id="LFactura" runat="server" /></td></tr>
<tr><td>Monto</td><td><asp:Label id="LMonto" runat="server" /></td></tr>
<tr><td>Kilometraje</td><td><asp:Label id="LKilometraje" runat="server" /></td></tr>
<tr><td>Monto Aut.</td><td><asp:Label id="LMontoAut" runat="server" /></td></tr>
<tr><td>Folio Centro</td><td><asp:Label id="LFolioCR" runat="server" /></td></tr>
<tr><td>Saldo</td><td><asp:Label id="LSaldo" runat="server" /></td></tr>
<tr><td>Mov. Reasignado</td><td><asp:Label id="LNumMovFact" runat="server" /></td></tr>
<tr><td>Totalizador</td><td><asp:Label id="LTotalizador" runat="server" /></td></tr>
<tr><td>Tipo Venta</td><td><asp:Label id="LTipoVenta" runat="server" /></td></tr>
</table>
<asp:Panel id="PanelAsignado" runat="server" Visible="False">Movimiento Reasignado<table>
<tr><td>Folio</td><td><asp:Label id="LFolio2" runat="server" /></td></tr>
<tr><td>Razon Social</td><td><asp:Label id="LRazonSocial2" runat="server" /></td></tr>
<tr><td>Siglas</td><td><asp:Label id="LSiglas2" runat="server" /></td></tr>
<tr><td>Departamento</td><td><asp:Label id="LDepartamento2" runat="server" /></td></tr>
<tr><td>Descripcion</td><td><asp:Label id="LDescripcion2" runat="server" /></td></tr>
<tr><td>Usuario</td><td><asp:Label id="LUsuarioMov2" runat="server" /></td></tr>
<tr><td>Fecha</td><td><asp:Label id="LFecha2" runat="server" /></td></tr>
<tr><td>Producto</td><td><asp:Label id="LProducto2" runat="server" /></td></tr>
<tr><td>Fecha Factura</td><td><asp:Label id="LFechaFact2" runat="server" /></td></tr>
<tr><td>Factura</td><td><asp:Label id="LFactura2" runat="server" /></td></tr>
<tr><td>Volumen</td><td><asp:Label id="LVolumen2" runat="server" /></td></tr>
<tr><td>Saldo</td><td><asp:Label id="LSaldo2" runat="server" /></td></tr>
<tr><td>Monto</td><td><asp:Label id="LMonto2" runat="server" /></td></tr>
</table></asp:Panel>
</asp:Panel>
<asp:Panel id="PanelNo" runat="server" Visible="False">Movimiento no encontrado</asp:Panel>
</form></body></html>
