<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.gasolinera_administracion_corteturno_listar_despachadores_iniciar_corte_masivo_sencillo2" %>
<html>
	<head>
		<LINK href="/privivan/css/Estilo3.css" rel="stylesheet"></LINK>
		<SCRIPT language="JavaScript" src="/privivan/js/listas.js"></SCRIPT>
		<script>
		    function subm() {

		    }
		</script>
	</head>
	<body>
		<!--#include file="../../../comunes/arriba.asp" --><br />
		<br />
		<p align="center"><asp:Label id="Titulo" runat="server"> Iniciar Turno</asp:Label></p>
		<form id="forma" onsubmit="subm();" name="forma" runat="server">
			<table class="TablaSecAzul" align="center">
				<tr bgColor="#000099">
					<td align="middle" width="80%"></td>
					<td width="20%">&nbsp;</td>
				</tr>
				<tr>
					<td colSpan="2">
						<asp:panel id="pnlInicial" runat="server">
						<table>
							<tr>
								<td valign="top">
									<asp:checkbox id="chkTodosDesp" autopostback="True" text="Todos" BackColor="Blue" ForeColor="White" runat="server"></asp:checkbox><br />
									<asp:checkboxlist id="ChkDespachadores" runat="server" BackColor="Blue" ForeColor="White" repeatcolumns="3" width="100%"></asp:checkboxlist></td>
								<td valign="top">
								    <asp:checkbox id="chkTodosJarreos" autopostback="True" text="Todos" BackColor="Silver" runat="server"></asp:checkbox><br />
									<asp:checkboxlist id="ChkDespachadoresJarreos" runat="server" BackColor="Silver" repeatcolumns="1" width="100%"></asp:checkboxlist></td>
								<td valign="top">
								    <br />
									<asp:checkboxlist id="ChkDespachadoresTrabajando" Enabled="false" runat="server" BackColor="#FFFF80" repeatcolumns="1" width="100%"></asp:checkboxlist></td>
							</tr>
						</table>
						</asp:panel>
						<asp:panel id="pnlAsignarExhibidores" runat="server" Visible="false">
						<table>
							<tr>
								<td valign="top">
									<asp:DataGrid id="DatosExhibidores" runat="server" HorizontalAlign="Center" Width="95%" AutoGenerateColumns="False" Font-Size="X-Small" Font-Names="Verdana" ShowHeader="False">
										<HeaderStyle HorizontalAlign="Center" ForeColor="White" BackColor="#000099" wrap="False" Font-Names="Verdana" Font-Bold="True" />
										<Columns>
											<asp:BoundColumn Visible="False" DataField="NumExhibidorProductos" ReadOnly="true" ItemStyle-HorizontalAlign="Center"/>
											<asp:TemplateColumn HeaderText="Formato Factura" ItemStyle-HorizontalAlign="Center">
												<ItemTemplate>
													<asp:Label id="LFormatoFactura" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:Label>
												</ItemTemplate>
												<EditItemTemplate>
													<asp:DropDownList id="CFormatoGrid" runat="server"></asp:DropDownList>
												</EditItemTemplate>
											</asp:TemplateColumn>
										</Columns>
										<PagerStyle Mode="NumericPages" />
									</asp:DataGrid></td>
								<td valign="top">
									&nbsp;</td>
								<td valign="top">
									&nbsp;</td>
							</tr>
						</table>
						</asp:panel>
					</td>
				</tr>
				<tr>
					<td align="right" colSpan="2"><INPUT id="BtnSiguiente" type="submit" name="BtnSiguiente" value="Siguiente>" runat="server">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
						<input id="BtnCancelar" type="button" value="Cancelar" name="BtnCancelar">&nbsp;&nbsp;&nbsp;&nbsp;
					</td>
				</tr>
				<tr>
					<td colSpan="2">&nbsp;</td>
				</tr>
			</table>
		</form>
	</body>
</html>
