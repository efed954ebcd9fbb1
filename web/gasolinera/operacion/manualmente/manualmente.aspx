<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.manualmente" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Finalizar Manualmente una Venta</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server" />
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<input id="submi" type="hidden" runat="server" />
<asp:TextBox id="CNumCambioDePrecio" runat="server" Visible="False" /><asp:TextBox id="CNumUsuario" runat="server" Visible="False" />
<asp:Label id="Titulo" runat="server">Finalizar Manualmente una Venta</asp:Label> <asp:Label id="LUsuario" runat="server" /><br />
<asp:Label id="CRazonSocialES" runat="server" />
<asp:DataGrid id="DatosPosCarga" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
  <Columns>
    <asp:BoundColumn DataField="NumPosCarga" HeaderText="Pos. Carga" />
    <asp:BoundColumn DataField="NumEs" HeaderText="Es" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Siglas" HeaderText="Empresa" />
    <asp:BoundColumn DataField="SobreNombre" HeaderText="Despachador" />
    <asp:TemplateColumn HeaderText="Cantidad"><ItemTemplate><asp:TextBox id="Cantidad" runat="server" /></ItemTemplate></asp:TemplateColumn>
    <asp:ButtonColumn CommandName="Edit" Text="Finalizar" />
    <asp:BoundColumn DataField="FechaMov" HeaderText="Ultimo Movimiento" />
    <asp:BoundColumn DataField="Precio" HeaderText="Precio" />
    <asp:BoundColumn DataField="Totalizador" HeaderText="Totalizador" />
    <asp:BoundColumn DataField="NumCentro" HeaderText="Centro" />
  </Columns>
</asp:DataGrid>
</form></body></html>
