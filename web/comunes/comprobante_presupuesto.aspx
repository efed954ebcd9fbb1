<%@ Reference page="sql.aspx" %>
<%@ Page language="vb" Debug="true" AutoEventWireup="false" Inherits="privivan.comprobante_presupuesto" %>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<head>
		<LINK href="/privivan/css/Estilo1.css" rel="stylesheet"></LINK>
		<script>
		function imprimir()
		{
			window.print();
			location = '<%=session("URL")%>'
		}
		</script>
	</head>
	<body onload="imprimir();">
		<form id="Form1" method="post" runat="server">
			<table class="TablaAncha">
				<tr>
					<td colSpan="5">
						<table class="TablaAngosta">
							<tr>
								<td align="middle" rowSpan="4"><img src="/privivan/design//SelvotoFlotillas.png" width="130"><br />
									</td>
								<td colSpan="2"><asp:Label ID="LRazonSocialES" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2"><asp:Label ID="LDireccionES" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td><asp:Label ID="LCiudadES" runat="server"></asp:Label></td>
								<td><asp:Label ID="LTelefonoES" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td><asp:Label ID="LRFCES" runat="server"></asp:Label></td>
								<td><asp:Label ID="LFaxES" runat="server"></asp:Label></td>
							</tr>
						</table>
					</td>
				</tr>
				<tr>
					<td colSpan="5">
						<hr>
					</td>
				</tr>
				<tr>
					<td colSpan="5"><font size="3">&nbsp;COMPROBANTE DE CAMBIO DE PRESUPUESTO</font></td>
				</tr>
				<tr>
					<td colSpan="3"><asp:Label ID="LTipoMov" runat="server" Font-Bold="True"></asp:Label></td>
					<td align="right" colSpan="2">Fecha:
						<asp:Label ID="LFecha" runat="server" Font-Bold="True"></asp:Label></td>
				</tr>
				<tr>
					<td colSpan="3"></td>
					<td align="right" colSpan="2">Usuario:
						<asp:Label ID="LUsuario" runat="server" Font-Bold="True"></asp:Label></td>
				</tr>
				<tr>
					<td colSpan="5">&nbsp;</td>
				</tr>
				<tr>
					<td colSpan="5">
						<table class="TablaAngosta">
							<tr>
								<td colSpan="2"><strong>Datos de la Empresa</strong></td>
							</tr>
							<tr>
								<td colSpan="2"><asp:Label ID="LRazonSocial" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2"><asp:Label ID="LDireccion" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td><asp:Label ID="LCiudad" runat="server"></asp:Label></td>
								<td><asp:Label ID="LTelefono" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td><asp:Label ID="LRFC" runat="server"></asp:Label></td>
								<td><asp:Label ID="LFax" runat="server"></asp:Label></td>
							</tr>
						</table>
					</td>
				</tr>
				<tr>
					<td colSpan="5">&nbsp;</td>
				</tr>
				<tr>
					<td colSpan="5">
						<table width="100%">
							<tr>
								<td>
									<table class="TablaAngosta">
										<tr>
											<td colSpan="2"><strong><asp:Label ID="LDatos" runat="server"></asp:Label></strong></td>
										</tr>
										<tr>
											<td colSpan="2"><asp:Label ID="LNombre" runat="server"></asp:Label></td>
										</tr>
									</table>
								</td>
								<td align="right">
									<table class="TablaAngosta">
										<tr>
											<td align="right"><asp:Label ID="LPlacas" runat="server" Font-Bold="True"></asp:Label></td>
										</tr>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
				<tr>
					<td align="middle" width="15%">Folio</td>
					<td align="middle" width="34%">Descripcion</td>
					<td align="middle" width="17%">Prespuesto&nbsp;Anterior</td>
					<td align="middle" width="1%"><strong></strong></td>
					<td align="middle" width="17%">Presupuesto</td>
				</tr>
				<tr>
					<td align="middle"><asp:Label ID="LFolio" runat="server"></asp:Label></td>
					<td align="middle"><asp:Label ID="LDescripcion" runat="server"></asp:Label></td>
					<td align="middle"><asp:Label ID="LPresupuestoAnt" runat="server"></asp:Label></td>
					<td align="middle"></td>
					<td align="middle"><asp:Label ID="LPresupuesto" runat="server" Font-Bold="True" Font-Size="Medium"></asp:Label></td>
				</tr>
				<tr>
					<td colSpan="5"></td>
				</tr>
				<tr>
					<td colSpan="5"></td>
				</tr>
				<tr>
					<td colSpan="5"></td>
				</tr>
			</table>
		</form>
	</body>
</html>
