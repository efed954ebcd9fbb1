<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_kioscos" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<title>Selvoto Flotillas - Kioscos Selvoto</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
			<input type="hidden" id="idenvalidar" runat="server">
			<input type="hidden" id="idenvalidar2" runat="server">
			<input type="hidden" id="adaptador" runat="server">
			<input type="hidden" id="opcion" runat="server">
			<asp:TextBox id="CNumKioscoSelvotoAnt" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CNumEs" runat="server" Visible="False"></asp:TextBox>
			<asp:Label id="Titulo" runat="server">Kioscos Selvoto</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<asp:DataGrid id="DatosKioscosSelvoto" runat="server" AutoGenerateColumns="False">
				<Columns>
					<asp:BoundColumn DataField="NumEs" HeaderText="ES"></asp:BoundColumn>
					<asp:BoundColumn DataField="NumKioscoSelvoto" HeaderText="No."></asp:BoundColumn>
					<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
					<asp:BoundColumn DataField="Impresora" HeaderText="Impresora"></asp:BoundColumn>
					<asp:ButtonColumn Text="Eliminar" CommandName="Delete"></asp:ButtonColumn>
					<asp:EditCommandColumn EditText="Modificar"></asp:EditCommandColumn>
					<asp:BoundColumn DataField="FechaMov" HeaderText="Fecha"></asp:BoundColumn>
				</Columns>
			</asp:DataGrid>
			<asp:Button id="BtnAlta" runat="server" Text="Alta"></asp:Button>
		</form>
	</body>
</html>
