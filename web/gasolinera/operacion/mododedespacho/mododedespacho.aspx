<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.mododedespacho" %>
<html>
	<head>
		<title>Selvoto Flotillas - Modo de Despacho</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<input type="hidden" id="idenvalidar" runat="server">
			<input type="hidden" id="idenvalidar2" runat="server">
			<input type="hidden" id="adaptador" runat="server">
			<input type="hidden" id="opcion" runat="server">
			<asp:Label id="Titulo" runat="server">Modo de Despacho</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<br />
			<asp:RadioButtonList id="rbModoDespacho" runat="server">
				<asp:ListItem Value="0">Normal</asp:ListItem>
				<asp:ListItem Value="1">Despachadores en Posiciones de Carga</asp:ListItem>
			</asp:RadioButtonList>
			<asp:Label id="lblMensaje" runat="server"></asp:Label>
			<br />
			<asp:Button id="btnAceptar" runat="server" Text="Aceptar"></asp:Button>
			<asp:Button id="btnCancel" runat="server" Text="Cancelar"></asp:Button>
		</form>
	</body>
</html>
