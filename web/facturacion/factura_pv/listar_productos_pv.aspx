<%@ Page language="vb" AutoEventWireup="false" Inherits="privivan.listar_productos_pv" Debug="true" EnableViewState="True" %>
<%@ Reference Page="~/comunes/sql.aspx" %>
<%@ Import Namespace="msgBox" %>
<%@ Import Namespace="mdDatos" %>
<html>
	<head>
		<title>Selvoto RED- Lista de Productos</title>
		<LINK href="/privivan/css/Estilo3.css" rel="stylesheet"></LINK>
		<script>
			//style="display:none"
		</script>
	</head>
	<body leftMargin="0" topMargin="0" onload="window.focus();">
		<form id="forma" name="forma" method="post" runat="server">
			<table width="100%" align="center">
				<tr>
					<td height="80"><asp:label id="Titulo" runat="server" Font-Names="Tahoma" Font-Size="20pt">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;Listado de Productos</asp:label></td>
					<td vAlign="top" align="right"><A onclick="window.close()"><IMG id="Btn_Close" src="/privivan/design/Btn_Close1.gif" name="Btn_Close"></A></td>
				</tr>
				<tr>
					<td vAlign="top" align="middle" colSpan="2">
						<!--Empieza el Contenido-->
						<table width="100%">
							<tr>
								<td vAlign="top" align="middle" height="239"><asp:datagrid id="DatosProductos" runat="server" Font-Names="Tahoma" Font-Size="Smaller" PageSize="7" Width="90%"
										AutoGenerateColumns="False" BackColor="White" AllowPaging="True">
										<HeaderStyle Font-Size="15px" Font-Names="Tahoma" Font-Bold="True" HorizontalAlign="Center" ForeColor="White"
											BackColor="#000099"></HeaderStyle>
										<Columns>
											<asp:TemplateColumn HeaderText="Imagen">
												<ItemTemplate>
													<asp:Label runat="server" ID="LImage"></asp:Label>
												</ItemTemplate>
												<ItemStyle HorizontalAlign="Center"></ItemStyle>
											</asp:TemplateColumn>
											<asp:BoundColumn Visible="False" DataField="Producto"></asp:BoundColumn>
											<asp:BoundColumn DataField="Codigo" HeaderText="Codigo">
												<HeaderStyle Width="15%"></HeaderStyle>
												<ItemStyle Font-Size="Larger" Font-Names="Tahoma" Font-Bold="True" HorizontalAlign="Center"></ItemStyle>
											</asp:BoundColumn>
											<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion">
												<HeaderStyle Width="60%"></HeaderStyle>
												<ItemStyle Font-Size="Larger" Font-Names="Tahoma" Font-Bold="True" HorizontalAlign="Center"></ItemStyle>
											</asp:BoundColumn>
											<asp:BoundColumn DataField="PrecioFact" HeaderText="Precio" DataFormatString="{0:c}">
												<ItemStyle Font-Size="Larger" Font-Names="Tahoma" Font-Bold="True" HorizontalAlign="Center"></ItemStyle>
											</asp:BoundColumn>
											<asp:BoundColumn DataField="Disponibles" HeaderText="Disponibles" Visible="False">
												<HeaderStyle Width="15%"></HeaderStyle>
												<ItemStyle Font-Size="Larger" Font-Names="Tahoma" Font-Bold="True" HorizontalAlign="Right"></ItemStyle>
											</asp:BoundColumn>
											<asp:TemplateColumn>
												<HeaderStyle Width="10%"></HeaderStyle>
												<ItemStyle HorizontalAlign="Center"></ItemStyle>
												<ItemTemplate>
													<asp:Button id="Button1" runat="server" Font-Names="Tahoma" Font-Size="Larger" Width="100px" Height="70px"
														Font-Bold="True" CommandName="Delete" CausesValidation="false" Text="Elegir" ForeColor="Black"></asp:Button>
												</ItemTemplate>
											</asp:TemplateColumn>
											<asp:BoundColumn Visible="False" DataField="ImageName" HeaderText="ImageName"></asp:BoundColumn>
										</Columns>
										<PagerStyle Font-Size="xx-large" Mode="NumericPages"></PagerStyle>
									</asp:datagrid></td>
							</tr>
						</table>
						<!--Termina el Contenido--></td>
				</tr>
			</table>
		</form>
	</body>
</html>
