<%@ Page Language="vb" AutoEventWireup="false" Inherits="gasolinera_configuracion_tipocambio_tipo_cambio" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
	<head>
		<title>Selvoto Flotillas - Tipo de Cambio</title>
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
			<asp:TextBox id="CFormatoAux" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CSerieElectronicaAux" runat="server" Visible="False"></asp:TextBox>
			<asp:TextBox id="CTipoCambio" runat="server" Visible="False"></asp:TextBox>
			<asp:Label id="Titulo" runat="server">Tipo de Cambio</asp:Label>
			<asp:Label id="LUsuario" runat="server"></asp:Label>
			<asp:Label id="LRazonSocialES" runat="server"></asp:Label>
			<table>
				<tr>
					<td>Descripcion</td>
					<td><asp:TextBox id="CDescripcion" runat="server" MaxLength="100"></asp:TextBox></td>
					<td>Valor</td>
					<td><asp:TextBox id="CValor" runat="server"></asp:TextBox>
						<asp:RequiredFieldValidator id="VFacturaNueva" runat="server" ControlToValidate="CValor" ErrorMessage="*"></asp:RequiredFieldValidator>
						<asp:RangeValidator id="REFacturaNueva" runat="server" ControlToValidate="CValor" Type="Double" MinimumValue="0" MaximumValue="999999" ErrorMessage="*"></asp:RangeValidator></td>
				</tr>
				<tr>
					<td>Fecha Inicial</td>
					<td><input type="text" id="CFechaInicial" runat="server"></td>
					<td>Fecha Final</td>
					<td><input type="text" id="CFechaFinal" runat="server"></td>
				</tr>
			</table>
			<asp:Button id="BtnAlta" runat="server" Text="Alta"></asp:Button>
			<asp:DataGrid id="DatosTipoCambio" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
				<Columns>
					<asp:BoundColumn DataField="NumTipoCambio" HeaderText="No." ReadOnly="True"></asp:BoundColumn>
					<asp:TemplateColumn HeaderText="Descripcion">
						<ItemTemplate><asp:Label id="LDescripcion" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:Label></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CDescripcion" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:TemplateColumn HeaderText="Valor">
						<ItemTemplate><asp:Label id="LValor" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Valor") %>'></asp:Label></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CValor" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Valor") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:TemplateColumn HeaderText="Fecha Inicio">
						<ItemTemplate><%# DataBinder.Eval(Container, "DataItem.FechaInicio") %></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CFechaInicio" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.FechaInicio") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:TemplateColumn HeaderText="Fecha Fin">
						<ItemTemplate><%# DataBinder.Eval(Container, "DataItem.FechaFin") %></ItemTemplate>
						<EditItemTemplate><asp:TextBox id="CFechaFin" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.FechaFin") %>'></asp:TextBox></EditItemTemplate>
					</asp:TemplateColumn>
					<asp:EditCommandColumn EditText="Editar" UpdateText="Guardar" CancelText="Cancelar"></asp:EditCommandColumn>
					<asp:ButtonColumn Text="Eliminar" CommandName="Delete"></asp:ButtonColumn>
				</Columns>
			</asp:DataGrid>
		</form>
	</body>
</html>
