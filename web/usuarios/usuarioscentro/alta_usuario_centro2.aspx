<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.alta_usuario_centro2" %>
<html>
<head><title>Selvoto Flotillas - Alta de Usuario en Centro Selvoto</title></head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Alta de Usuario en Centro Selvoto" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CIPClientes" runat="server" Visible="False" />
Usuario: <asp:Label ID="LUsuario" runat="server" />
<table>
<tr><td>Identificador</td><td><asp:Label ID="CIdentificador" runat="server" /></td></tr>
<tr><td>Nombre</td><td><asp:Label ID="CNombre" runat="server" /></td></tr>
<tr><td>SobreNombre</td><td><asp:Label ID="CSobreNombre" runat="server" /></td></tr>
<tr><td>Estado</td><td><asp:Label ID="CEstadoOper" runat="server" /></td></tr>
<tr><td>Centro Selvoto</td><td><asp:DropDownList ID="CNumCentro" runat="server" AutoPostBack="True" /></td></tr>
</table>
<asp:Label ID="LMensaje" runat="server" />
<asp:CheckBoxList ID="chkOpcionesRemoto" runat="server">
  <asp:ListItem Value="1">Opcion 1</asp:ListItem>
  <asp:ListItem Value="2">Opcion 2</asp:ListItem>
  <asp:ListItem Value="3">Opcion 3</asp:ListItem>
  <asp:ListItem Value="4">Opcion 4</asp:ListItem>
  <asp:ListItem Value="5">Opcion 5</asp:ListItem>
  <asp:ListItem Value="6">Opcion 6</asp:ListItem>
  <asp:ListItem Value="7">Opcion 7</asp:ListItem>
  <asp:ListItem Value="8">Opcion 8</asp:ListItem>
  <asp:ListItem Value="9">Opcion 9</asp:ListItem>
  <asp:ListItem Value="10">Opcion 10</asp:ListItem>
</asp:CheckBoxList>
<asp:Button ID="BtnAsignarlo" runat="server" Text="Asignarlo" Enabled="False" />
</form>
</body>
</html>
