<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.selvoto_kiosco" %>
<html>
	<head>
		<title>Selvoto Flotillas - Kiosco Selvoto</title>
		<script type="text/javascript">
		function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }
		function ver(tabla, n) { var l = ["PosicionesDisp", "PosicionesAut"]; for (var i = 0; i < l.length; i++) { var e = document.getElementById(l[i]); e.style.display = e.style.display == "none" ? "" : "none"; } }
		function subm() { var s = document.getElementById("PosicionesAut"); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }
		</script>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server" onsubmit="subm();">
			<input type="hidden" id="idenvalidar" runat="server">
			<input type="hidden" id="idenvalidar2" runat="server">
			<input type="hidden" id="adaptador" runat="server">
			<input type="hidden" id="opcion" runat="server">
			<asp:TextBox id="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CNumEsAnt" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CNumKioscoSelvotoAnt" runat="server" Visible="False"></asp:TextBox>
			<asp:Label id="Titulo" runat="server">Kiosco Selvoto</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<table>
				<tr><td>No. Kiosco</td><td><asp:TextBox id="CNumKioscoSelvoto" runat="server" Columns="20" MaxLength="20"></asp:TextBox>
					<asp:RequiredFieldValidator id="VNumPosCarga" runat="server" ControlToValidate="CNumKioscoSelvoto" ErrorMessage="*"></asp:RequiredFieldValidator>
					<asp:RangeValidator id="RENumPosCarga" runat="server" ControlToValidate="CNumKioscoSelvoto" Type="Integer" MinimumValue="1" MaximumValue="100" ErrorMessage="Error"></asp:RangeValidator></td></tr>
				<tr><td>Estacion</td><td><asp:DropDownList id="CNumEs" runat="server" DataTextField="Siglas" DataValueField="NumEs" AutoPostBack="True"></asp:DropDownList>
					<asp:RequiredFieldValidator id="VNumEs" runat="server" ControlToValidate="CNumEs" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
				<tr><td>Descripcion</td><td><asp:TextBox id="CDescripcion" runat="server" Columns="20" MaxLength="20"></asp:TextBox>
					<asp:RequiredFieldValidator id="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*"></asp:RequiredFieldValidator>
					<asp:RegularExpressionValidator id="REDescripcion" runat="server" ControlToValidate="CDescripcion" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*" ErrorMessage="Error"></asp:RegularExpressionValidator></td></tr>
				<tr><td>Serie 1</td><td><asp:DropDownList id="CSerie1" runat="server" AutoPostBack="True"></asp:DropDownList></td></tr>
				<tr><td>Impresora</td><td><asp:DropDownList id="CNumImpresora" runat="server" DataTextField="Descripcion" DataValueField="NumImpresora"></asp:DropDownList>
					<asp:RequiredFieldValidator id="VNumImpresora" runat="server" ControlToValidate="CNumImpresora" ErrorMessage="*"></asp:RequiredFieldValidator></td></tr>
				<tr><td>Serie 2</td><td><asp:DropDownList id="CSerie2" runat="server" AutoPostBack="True"></asp:DropDownList></td></tr>
				<tr><td>Identificador</td><td><asp:TextBox id="CIdentificador" runat="server" MaxLength="16"></asp:TextBox>
					<asp:Button id="BtnLeer" runat="server" Text="Leer" CausesValidation="False"></asp:Button></td></tr>
				<tr><td><asp:CheckBox id="ChkPermitirTickets" runat="server" Text="Permitir Tickets"></asp:CheckBox></td>
					<td>Despachador <asp:DropDownList id="CNumDesp" runat="server"></asp:DropDownList></td></tr>
				<tr><td><asp:CheckBox id="ChkPermitirFactura" runat="server" Text="Permitir Factura"></asp:CheckBox></td>
					<td>Tipo de Impresora <asp:DropDownList id="CTipoImpresora" runat="server">
						<asp:ListItem Value="1">Matriz</asp:ListItem>
						<asp:ListItem Value="2">Laser</asp:ListItem>
					</asp:DropDownList></td></tr>
				<tr><td><asp:CheckBox id="ChkPermitirPV" runat="server" Text="Permitir Pre-Venta"></asp:CheckBox></td><td></td></tr>
			</table>
			<input type="button" id="BtnPosicionesAgregadas" name="BtnPosicionesAgregadas" runat="server" value="Posiciones Agregadas" onclick="ver('T1',11);">
			<select id="PosicionesDisp" name="PosicionesDisp" runat="server" multiple size="15"></select>
			<input type="button" value="&gt;&gt;" onclick="mover('PosicionesDisp','PosicionesAut');"><input type="button" value="&lt;&lt;" onclick="mover('PosicionesAut','PosicionesDisp');">
			<select id="PosicionesAut" name="PosicionesAut" runat="server" multiple size="15"></select>
			<asp:Button id="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
			<asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
		</form>
	</body>
</html>
