<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.crear_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
<title>Crear Vales</title>
<script type="text/javascript">
function Numero(id) { var v = parseInt(document.getElementById(id).value, 10); return isNaN(v) ? 0 : v; }
function CambioValeInicial() { document.getElementById('CValeFinal').value = Numero('CValeInicial') + Numero('CCantidad') - 1; }
function CambioValeFinal() { document.getElementById('CCantidad').value = Numero('CValeFinal') - Numero('CValeInicial') + 1; }
function CambioCantidad() { document.getElementById('CValeFinal').value = Numero('CValeInicial') + Numero('CCantidad') - 1; }
</script>
</head>
<body id="Cuerpo" runat="server">
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server"></cc1:msgBox>
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label id="Titulo" runat="server">Crear Vales</asp:Label>
<asp:TextBox id="CNumUsuario" runat="server" style="display:none"></asp:TextBox>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<asp:Panel id="PanelBusqueda" runat="server">
<table>
<tr><td>Producto</td><td><asp:DropDownList id="CProducto" runat="server" AutoPostBack="True" DataTextField="Descripcion" DataValueField="Producto"></asp:DropDownList></td></tr>
<tr><td>Vale Inicial</td><td><asp:TextBox id="CValeInicial" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator3" runat="server" ControlToValidate="CValeInicial" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
<tr><td>Vale Final</td><td><asp:TextBox id="CValeFinal" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator2" runat="server" ControlToValidate="CValeFinal" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
<tr><td>Cantidad</td><td><asp:TextBox id="CCantidad" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="CCantidad" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="Rangevalidator1" runat="server" ControlToValidate="CCantidad" Type="Integer" MinimumValue="1" MaximumValue="9999999" ErrorMessage="Cantidad no valida"></asp:RangeValidator></td></tr>
<tr><td colspan="2"><asp:RadioButtonList id="RadioOcupaImprimir" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="True">Imprimir Vales</asp:ListItem>
<asp:ListItem Value="0">Vales ya Impresos (a Facturar)</asp:ListItem>
</asp:RadioButtonList>
<asp:CheckBox id="ChkMandarImprimir" runat="server" Text="Mandar Imprimir" Checked="True"></asp:CheckBox></td></tr>
<tr><td colspan="2"><asp:Label id="LError" runat="server" ForeColor="Red"></asp:Label></td></tr>
<tr><td colspan="2"><asp:Button id="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
<asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button></td></tr>
</table>
</asp:Panel>
</form>
</body>
</html>
