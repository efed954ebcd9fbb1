<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.selecciona_impresora" %>
<html>
<head><title>Selvoto Flotillas - Serie de Facturas</title></head>
<body>
<form id="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Seleccione la Serie de Facturas</asp:Label>
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="CRazonSocialES" runat="server" />
<asp:DataGrid ID="DatosSeries" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
  <Columns>
    <asp:BoundColumn DataField="NumSerie" Visible="False" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Serie" />
    <asp:BoundColumn DataField="NumFacturaSerie" HeaderText="Siguiente Factura" />
    <asp:EditCommandColumn EditText="Seleccionar" />
    <asp:BoundColumn DataField="SerieElectronica" Visible="False" />
  </Columns>
</asp:DataGrid>
<asp:Button ID="BtnCerrar" runat="server" Text="Cerrar" CausesValidation="False" />
</form>
</body>
</html>
