<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.compras_productos" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Compras de Productos</title></head>
<body>
<form id="forma" method="post" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<uc1:msgBox id="Mensaje" runat="server" />
<asp:Label id="Titulo" runat="server">Compras de Productos</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:TextBox id="CNumUsuario" runat="server" Visible="False" /><asp:TextBox id="CNumEs" runat="server" Visible="False" />
<asp:DataGrid id="DatosProductos" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Producto" HeaderText="Producto" />
    <asp:BoundColumn DataField="Codigo" HeaderText="Codigo" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:TemplateColumn HeaderText="Cantidad">
      <ItemTemplate><asp:TextBox id="CCantidad" runat="server" Text="0" /></ItemTemplate>
    </asp:TemplateColumn>
  </Columns>
</asp:DataGrid>
Descripcion <asp:TextBox id="CDescripcion" runat="server" MaxLength="100" />
<asp:RequiredFieldValidator id="RRazonSocial" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:RegularExpressionValidator id="VRazonSocial" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']*" ErrorMessage="Error" />
<asp:Button id="BtnAceptar" runat="server" Text="Aceptar" /> <asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body></html>
