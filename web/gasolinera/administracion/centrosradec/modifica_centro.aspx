<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.modifica_centro" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Modificar Centro</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:HiddenField ID="TieneIdentificadores" runat="server" /><asp:HiddenField ID="CNumCentroAnt" runat="server" />
<asp:TextBox ID="CNumEmpresaAnt" runat="server" Visible="False" /><asp:TextBox ID="CFechaUltCargo" runat="server" Visible="False" />
<asp:TextBox ID="CSaldo" runat="server" Visible="False" />
<table>
<tr><td colspan="2"><asp:Label ID="Titulo" runat="server">Modificacion de Centro</asp:Label></td><td>Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Descripcion</td><td><asp:TextBox ID="CDescripcion" runat="server" MaxLength="50" />
<asp:RequiredFieldValidator ID="VDescripcion" runat="server" ErrorMessage="*" ControlToValidate="CDescripcion" />
<asp:RegularExpressionValidator ID="REDescripcion" runat="server" ErrorMessage="Error" ControlToValidate="CDescripcion" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*" /></td></tr>
<tr><td>Numero de Centro</td><td><asp:TextBox ID="CNumCentro" runat="server" MaxLength="5" />
<asp:RequiredFieldValidator ID="VNumCentro" runat="server" ErrorMessage="*" ControlToValidate="CNumCentro" />
<asp:RegularExpressionValidator ID="RENumCentro" runat="server" ErrorMessage="Error" ControlToValidate="CNumCentro" ValidationExpression="\d*" /></td></tr>
<tr><td>IP</td><td><asp:TextBox ID="CIP" runat="server" MaxLength="50" />
<asp:RequiredFieldValidator ID="VIP" runat="server" ErrorMessage="*" ControlToValidate="CIP" />
<asp:RegularExpressionValidator ID="REIP" runat="server" ErrorMessage="Error" ControlToValidate="CIP" ValidationExpression="[a-zA-Z0-9.\-:]*" /></td></tr>
<tr><td>Puerto</td><td><asp:TextBox ID="CPuerto" runat="server" MaxLength="5" />
<asp:RequiredFieldValidator ID="VPuerto" runat="server" ErrorMessage="*" ControlToValidate="CPuerto" />
<asp:RegularExpressionValidator ID="REPuerto" runat="server" ErrorMessage="Error" ControlToValidate="CPuerto" ValidationExpression="\d*" /></td></tr>
<tr><td>IP Clientes</td><td><asp:TextBox ID="CIpClientes" runat="server" MaxLength="50" />
<asp:RequiredFieldValidator ID="VIpClientes" runat="server" ErrorMessage="*" ControlToValidate="CIpClientes" />
<asp:RegularExpressionValidator ID="REIpClientes" runat="server" ErrorMessage="Error" ControlToValidate="CIpClientes" ValidationExpression="[a-zA-Z0-9.\-:]*" /></td></tr>
<tr><td>Empresa</td><td><asp:DropDownList ID="CNumEmpresa" runat="server" /></td></tr>
<tr><td>Estado Conexion</td><td><asp:DropDownList ID="CEstadoConexion" runat="server">
<asp:ListItem Value="0">DESCONECTADO</asp:ListItem><asp:ListItem Value="1">CONECTADO</asp:ListItem><asp:ListItem Value="2">ERROR</asp:ListItem>
</asp:DropDownList></td></tr>
<tr><td>IP Principal</td><td><asp:TextBox ID="CIPPrincipal" runat="server" MaxLength="50" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator1" runat="server" ErrorMessage="*" ControlToValidate="CIPPrincipal" />
<asp:RegularExpressionValidator ID="Regularexpressionvalidator1" runat="server" ErrorMessage="Error" ControlToValidate="CIPPrincipal" ValidationExpression="[a-zA-Z0-9.\-:]*" /></td></tr>
<tr><td>Prioridad</td><td><asp:TextBox ID="CPrioridad" runat="server" MaxLength="3" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ErrorMessage="*" ControlToValidate="CPrioridad" />
<asp:RangeValidator ID="RangeValidator1" runat="server" ErrorMessage="0 - 100" ControlToValidate="CPrioridad" MinimumValue="0" MaximumValue="100" Type="Integer" /></td></tr>
<tr><td>IP Secundaria</td><td><asp:TextBox ID="CIPSecundaria" runat="server" MaxLength="50" />
<asp:RegularExpressionValidator ID="Regularexpressionvalidator2" runat="server" ErrorMessage="Error" ControlToValidate="CIPSecundaria" ValidationExpression="[a-zA-Z0-9.\-:]*" /></td></tr>
<tr><td><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" /></td><td><asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" /></td></tr>
</table>
</form>
</body>
</html>
