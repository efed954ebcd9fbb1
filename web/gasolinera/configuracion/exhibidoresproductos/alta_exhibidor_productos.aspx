<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.alta_exhibidor_productos" %>
<html><head><title>Alta de Exhibidor de Productos</title>
<script type="text/javascript">
function mover(origen, destino) {
  var o = document.getElementById(origen), d = document.getElementById(destino);
  for (var i = o.options.length - 1; i >= 0; i--) if (o.options[i].selected) d.appendChild(o.options[i]);
}
function subm() {
  var a = document.getElementById('ProductosAut');
  for (var i = 0; i < a.options.length; i++) a.options[i].selected = true;
}
</script></head>
<body>
<form id="forma" method="post" runat="server" onsubmit="subm();">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Alta de Exhibidor de Productos</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:TextBox id="CNumUsuario" runat="server" Visible="False" />
<table>
<tr><td>Numero</td><td><asp:TextBox id="CNumExhibidorProductos" runat="server" MaxLength="5" />
<asp:RequiredFieldValidator id="VNumExhibidorProductos" runat="server" ControlToValidate="CNumExhibidorProductos" ErrorMessage="*" />
<asp:RegularExpressionValidator id="RENumExhibidorProductos" runat="server" ControlToValidate="CNumExhibidorProductos" ValidationExpression="\d+" ErrorMessage="Error" /></td></tr>
<tr><td>Estacion</td><td><asp:DropDownList id="CNumEs" runat="server" DataValueField="NumEs" DataTextField="Siglas" />
<asp:RequiredFieldValidator id="VNumEs" runat="server" ControlToValidate="CNumEs" ErrorMessage="*" /></td></tr>
<tr><td>Descripcion</td><td><asp:TextBox id="CDescripcion" runat="server" MaxLength="100" />
<asp:RequiredFieldValidator id="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:RegularExpressionValidator id="REDescripcion" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']*" ErrorMessage="Error" /></td></tr>
<tr><td>Productos</td><td><select id="ProductosDisp" runat="server" multiple="true" size="8"></select>
<input id="BtnProductosAgregadas" type="button" runat="server" value="&gt;&gt;" onclick="mover('ProductosDisp','ProductosAut')" />
<input type="button" value="&lt;&lt;" onclick="mover('ProductosAut','ProductosDisp')" />
<select id="ProductosAut" runat="server" multiple="true" size="8"></select></td></tr>
</table>
<asp:Button id="BtnAceptar" runat="server" Text="Aceptar" /> <asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body></html>
