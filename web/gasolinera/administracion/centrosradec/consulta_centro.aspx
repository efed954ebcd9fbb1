<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.consulta_centro" %>
<html>
<head><title>Consulta de Centro</title></head>
<body>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<table>
<tr><td colspan="2"><asp:Label ID="Titulo" runat="server">Consulta de Centro</asp:Label></td><td>Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Numero de Centro</td><td><asp:Label ID="CNumCentro" runat="server" /></td></tr>
<tr><td>Descripcion</td><td><asp:Label ID="CDescripcion" runat="server" /></td></tr>
<tr><td>IP</td><td><asp:Label ID="CIP" runat="server" /></td></tr>
<tr><td>Puerto</td><td><asp:Label ID="CPuerto" runat="server" /></td></tr>
<tr><td>Empresa</td><td><asp:Label ID="CRazonSocial" runat="server" /></td></tr>
<tr><td><asp:Button ID="BtnCancelar" runat="server" Text="Regresar" /></td></tr>
</table>
</form>
</body>
</html>
