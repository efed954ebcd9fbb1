<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.formatos1" %>
<html>
<head><title>Formatos</title></head>
<body>
<form id="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label id="Titulo" runat="server">Formatos</asp:Label>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<asp:DataGrid id="DatosFormatos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
<Columns>
<asp:BoundColumn DataField="NumFormatoVale" HeaderText="Formato"></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
<asp:BoundColumn DataField="TamanoVale" HeaderText="Renglones"></asp:BoundColumn>
<asp:EditCommandColumn EditText="Modificar"></asp:EditCommandColumn>
</Columns>
</asp:DataGrid>
<asp:Button id="BtnAlta" runat="server" Text="Alta"></asp:Button>
<asp:Button id="BtnCerrar" runat="server" Text="Cerrar"></asp:Button>
</form>
</body>
</html>
