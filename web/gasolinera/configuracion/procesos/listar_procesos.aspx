<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_procesos" %>
<html>
	<head>
		<title>Selvoto Flotillas - Procesos</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<input type="hidden" id="idenvalidar" runat="server">
			<input type="hidden" id="idenvalidar2" runat="server">
			<input type="hidden" id="adaptador" runat="server">
			<input type="hidden" id="opcion" runat="server">
			<asp:TextBox id="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
			<asp:Label id="Titulo" runat="server">Procesos</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<asp:Label id="LRazonSocialES" runat="server"></asp:Label>
			<asp:DataGrid id="DatosProcesos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
				<Columns>
					<asp:BoundColumn DataField="NumProceso" HeaderText="No."></asp:BoundColumn>
					<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
					<asp:BoundColumn DataField="Repeticion" HeaderText="Repeticion"></asp:BoundColumn>
					<asp:BoundColumn DataField="FechaUP" HeaderText="Ultima Ejecucion"></asp:BoundColumn>
					<asp:BoundColumn DataField="DescripcionUP" HeaderText="Resultado"></asp:BoundColumn>
					<asp:BoundColumn DataField="ResultadoUP" HeaderText="Estado"></asp:BoundColumn>
					<asp:EditCommandColumn EditText="Editar"></asp:EditCommandColumn>
				</Columns>
			</asp:DataGrid>
			<asp:Button id="BtnCerrar" runat="server" Text="Cerrar"></asp:Button>
		</form>
	</body>
</html>
