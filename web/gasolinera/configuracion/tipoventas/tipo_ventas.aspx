<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.tipo_ventas" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<title>Selvoto Flotillas - Tipos de Venta</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
			<input type="hidden" id="idenvalidar" runat="server">
			<input type="hidden" id="idenvalidar2" runat="server">
			<input type="hidden" id="adaptador" runat="server">
			<input type="hidden" id="opcion" runat="server">
			<asp:TextBox id="CNumEs" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CTipoVenta" runat="server" Visible="False"></asp:TextBox>
			<asp:Label id="Titulo" runat="server">Tipos de Venta</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<asp:Label id="LRazonSocialES" runat="server"></asp:Label>
			<br />
			Descripcion <asp:TextBox id="CDescripcion" runat="server" MaxLength="100"></asp:TextBox>
			<asp:RegularExpressionValidator id="VDireccion" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']+" ErrorMessage="*"></asp:RegularExpressionValidator>
			<asp:Button id="BtnAlta" runat="server" Text="Alta"></asp:Button>
			<asp:DataGrid id="DatosTipoVenta" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
				<Columns>
					<asp:BoundColumn DataField="TipoVenta" HeaderText="No." ReadOnly="True"></asp:BoundColumn>
					<asp:TemplateColumn HeaderText="Descripcion">
						<ItemTemplate><asp:Label id="LDescripcion" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:Label></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CDescripcionUpdate" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:EditCommandColumn EditText="Editar" UpdateText="Guardar" CancelText="Cancelar"></asp:EditCommandColumn>
					<asp:ButtonColumn Text="Eliminar" CommandName="Delete"></asp:ButtonColumn>
					<asp:BoundColumn DataField="Movimientos" Visible="False"></asp:BoundColumn>
				</Columns>
			</asp:DataGrid>
		</form>
	</body>
</html>
