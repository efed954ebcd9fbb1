<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.factura" %>
<html>
<head><title>Selvoto Flotillas - Consulta de Factura</title></head>
<body>
<form id="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Consulta de Factura</asp:Label>
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumFactura" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<table>
<tr><td>Factura</td><td><asp:Label ID="LFactura" runat="server" /> <asp:Label ID="LCancelada" runat="server" Visible="False" ForeColor="Red" /></td></tr>
<tr><td>Razon Social</td><td><asp:Label ID="LRazonSocial" runat="server" /></td></tr>
<tr><td>RFC</td><td><asp:Label ID="LRFC" runat="server" /></td></tr>
<tr><td>Direccion</td><td><asp:Label ID="LDireccion" runat="server" /></td></tr>
<tr><td>Ciudad</td><td><asp:Label ID="LCiudad" runat="server" /></td></tr>
<tr><td>Concepto</td><td><asp:Label ID="LConcepto" runat="server" /></td></tr>
<tr><td>Info. Adicional</td><td><asp:Label ID="LInfoAdicional" runat="server" /></td></tr>
<tr><td>Tipo de Pago</td><td><asp:Label ID="LTipoPago" runat="server" /></td></tr>
<tr><td>Tipo de Factura</td><td><asp:Label ID="LTipoFactura" runat="server" /></td></tr>
<tr><td>Fecha de Emision</td><td><asp:Label ID="LFecha_Emision" runat="server" /></td></tr>
<tr><td>Fecha Real</td><td><asp:Label ID="LFecha_Real" runat="server" /></td></tr>
<tr><td>Fecha de Vencimiento</td><td><asp:Label ID="LFecha_Vencimiento" runat="server" /></td></tr>
<tr><td>Fecha de Pago</td><td><asp:Label ID="LFecha_Pago" runat="server" /></td></tr>
<tr><td>Usuario</td><td><asp:Label ID="LUsuarioF" runat="server" /></td></tr>
<tr><td>Monto</td><td><asp:Label ID="LMonto" runat="server" /></td></tr>
<tr><td>Monto Pagado</td><td><asp:Label ID="LMontoPagado" runat="server" /></td></tr>
<tr><td>Adeudo</td><td><asp:Label ID="LAdeudo" runat="server" /></td></tr>
<tr><td>Factura Electronica</td><td><asp:Label ID="LFacturaElectronica" runat="server" /></td></tr>
</table>
<asp:DataGrid ID="DatosPagos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
  <Columns>
    <asp:BoundColumn DataField="NumMov" HeaderText="Movimiento" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:C}" />
    <asp:BoundColumn DataField="TipoMov" HeaderText="Tipo" />
    <asp:BoundColumn DataField="Usuario" HeaderText="Usuario" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="DatosFacturaElectronica" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
    <asp:BoundColumn DataField="noCertificado" HeaderText="Certificado" />
    <asp:BoundColumn DataField="CadenaOriginal" HeaderText="Cadena Original" />
  </Columns>
</asp:DataGrid>
<asp:TextBox ID="CResultado" runat="server" TextMode="MultiLine" ReadOnly="True" />
<asp:Button ID="BtnCerrar" runat="server" Text="Cerrar" />
</form>
</body>
</html>
