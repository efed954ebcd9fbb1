<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.favoritos_configuracion" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<title>Selvoto Flotillas - Favoritos</title>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
			<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
			<input type="hidden" id="idenvalidar" runat="server">
			<input type="hidden" id="idenvalidar2" runat="server">
			<input type="hidden" id="adaptador" runat="server">
			<input type="hidden" id="opcion" runat="server">
			<asp:TextBox id="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CFavorito" runat="server" Visible="False"></asp:TextBox>
			<asp:Label id="Titulo" runat="server">Favoritos</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<asp:Label id="LRazonSocialES" runat="server"></asp:Label>
			<table>
				<tr>
					<td>Descripcion</td>
					<td><asp:TextBox id="CDescripcion" runat="server" MaxLength="100"></asp:TextBox>
						<asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*"></asp:RequiredFieldValidator>
						<asp:RegularExpressionValidator id="RESerie" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']+" ErrorMessage="*"></asp:RegularExpressionValidator></td>
					<td>Orden</td>
					<td><asp:TextBox id="COrden" runat="server" Columns="3"></asp:TextBox>
						<asp:RangeValidator id="RangeValidator1" runat="server" ControlToValidate="COrden" Type="Integer" MinimumValue="0" MaximumValue="999" ErrorMessage="*"></asp:RangeValidator></td>
				</tr>
				<tr>
					<td>URL</td>
					<td colspan="3"><asp:TextBox id="CURL" runat="server" MaxLength="255" Columns="60"></asp:TextBox>
						<asp:RequiredFieldValidator id="VFacturaNueva" runat="server" ControlToValidate="CURL" ErrorMessage="*"></asp:RequiredFieldValidator></td>
				</tr>
			</table>
			<asp:Button id="BtnAlta" runat="server" Text="Alta"></asp:Button>
			<asp:DataGrid id="DatosFavoritos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
				<Columns>
					<asp:BoundColumn DataField="NumFavorito" HeaderText="No." ReadOnly="True"></asp:BoundColumn>
					<asp:TemplateColumn HeaderText="Orden">
						<ItemTemplate><%# DataBinder.Eval(Container, "DataItem.Orden") %></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="COrden2" runat="server" Columns="3" Text='<%# DataBinder.Eval(Container, "DataItem.Orden") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:TemplateColumn HeaderText="Descripcion">
						<ItemTemplate><asp:Label id="LDescripcion" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:Label></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CDescripcion2" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:TemplateColumn HeaderText="URL">
						<ItemTemplate><a href='<%# DataBinder.Eval(Container, "DataItem.URL") %>'><%# DataBinder.Eval(Container, "DataItem.URL") %></a></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CURL2" runat="server" Columns="60" Text='<%# DataBinder.Eval(Container, "DataItem.URL") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:EditCommandColumn EditText="Editar" UpdateText="Guardar" CancelText="Cancelar"></asp:EditCommandColumn>
					<asp:ButtonColumn Text="Eliminar" CommandName="Delete"></asp:ButtonColumn>
				</Columns>
			</asp:DataGrid>
		</form>
	</body>
</html>
