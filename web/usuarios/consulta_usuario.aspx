<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.consulta_usuario" %>
<html><head><title>Consulta de Usuario</title></head>
<body><form id="forma" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label ID="Titulo" runat="server">Consulta de Usuario</asp:Label>
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table>
<tr><td>Usuario:</td><td><asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Identificador</td><td><asp:Label ID="CIdentificador" runat="server" /></td>
<td>Estado Operacion</td><td><asp:Label ID="CEstadoOper" runat="server" /></td></tr>
<tr><td>Nombre</td><td><asp:Label ID="CNombre" runat="server" /></td>
<td>Nombre Corto</td><td><asp:Label ID="CSobreNombre" runat="server" /></td></tr>
<tr><td>Facturar Movimientos</td><td><asp:Label ID="LDias" runat="server" /></td>
<td>Anteriores a</td><td><asp:Label ID="LHoras" runat="server" /></td></tr>
<tr><td colspan="2"><input id="BtnOpcionesAutorizadas" type="button" runat="server" value="Opciones Autorizadas" />
<input id="BtnTipoProdAutorizados" type="button" runat="server" value="Tipo Productos Autorizados" /></td>
<td colspan="2"><asp:Button ID="BtnCancelar" runat="server" Text="Regresar" /></td></tr>
</table>
<asp:ListBox ID="OpcionesAut" runat="server" Rows="15" /> <asp:ListBox ID="ProductosAut" runat="server" Rows="10" />
</form></body></html>
