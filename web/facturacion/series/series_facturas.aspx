<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.series_facturas" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Series de Facturas</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Series de Facturas</asp:Label>
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CFormatoAux" runat="server" Visible="False" />
<asp:TextBox ID="CSerie" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocialES" runat="server" />
<asp:DataGrid ID="DatosSeries" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="50">
  <Columns>
    <asp:BoundColumn DataField="NumSerie" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="NumEs" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Serie" ReadOnly="True" />
    <asp:TemplateColumn HeaderText="Siguiente Factura">
      <ItemTemplate><asp:Label ID="LNumFacturaSerie" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.NumFacturaSerie") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="CNumFacturaSerie" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.NumFacturaSerie") %>' /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:BoundColumn DataField="SerieElectronica" HeaderText="Electronica" ReadOnly="True" />
    <asp:BoundColumn DataField="FormatoFactura" HeaderText="Formato" ReadOnly="True" />
    <asp:EditCommandColumn EditText="Modificar" UpdateText="Actualizar" CancelText="Cancelar" />
    <asp:BoundColumn DataField="Facturas" HeaderText="Facturas" ReadOnly="True" />
    <asp:BoundColumn DataField="NumFormatoFactura" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Facturas" ReadOnly="True" Visible="False" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
