<%@ Page Language="vb" AutoEventWireup="false" Inherits="remoto.selvoto_remoto" %>
<html>
	<head>
		<title>Sistema Selvoto REMOTO</title>
		<LINK href="/privivan/css/Estilo1.css" rel="stylesheet"></LINK>
		<% If IsNumeric(Session("Empresa_Remoto")) AndAlso Session("Empresa_Remoto") > 0 Then
			Dim Cmd As New System.Data.SqlClient.SqlCommand("Select Definible1 = isnull(Definible1, 'Kilometraje') from TEmpresas Where NumEmpresa = @NumEmpresa", New System.Data.SqlClient.SqlConnection(CStr(Application("Conexion"))))
			Cmd.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
			Cmd.Connection.Open()
			Dim rsTempo As System.Data.SqlClient.SqlDataReader = Cmd.ExecuteReader()
			If rsTempo.Read() Then Session("Kilometraje") = rsTempo("Definible1")
			Cmd.Connection.Close()
		End If %>
		<script>
		function subm()
		{
			<% If Session("Empresa_Remoto") <= 0 Then %>document.forma.action = "<%= Session("Action") %>&Bandera=1";<% End If %>
		}
		function ver(t, n) { var r = document.getElementById(t).rows[n]; r.style.display = r.style.display == 'none' ? '' : 'none'; }
		var grupos = {1: ['S1', 7, 'VarDiasFacturacionSemanal'], 2: ['S2', 7, 'VarDiasAutorizadosSemanal'], 3: ['M1', 31, 'VarDiasFacturacionMensual'], 4: ['M2', 31, 'VarDiasAutorizadosMensual'], 5: ['H1', 24, 'VarHorasAutorizadas']};
		function casilla(n, i) { return document.getElementById(grupos[n][0] + i); }
		function Verificar(n) { var v = ''; for (var i = 1; i <= grupos[n][1]; i++) v += casilla(n, i).checked ? '1' : '0'; document.getElementById(grupos[n][2]).value = v; document.getElementById('Todos' + grupos[n][0]).checked = v.indexOf('0') < 0; document.getElementById('Ninguno' + grupos[n][0]).checked = v.indexOf('1') < 0; }
		function marcar(n, v) { for (var i = 1; i <= grupos[n][1]; i++) casilla(n, i).checked = v.charAt(i - 1) == '1'; Verificar(n); }
		function SeleccionarTodos(n) { marcar(n, Array(grupos[n][1] + 1).join('1')); }
		function QuitarTodos(n) { marcar(n, ''); }
		</script>
	</head>
	<body>
		<form id="forma" name="forma" method="post" onsubmit="subm();" runat="server">
			<% If Session("Empresa_Remoto") <= 0 Then %>
			RFC <input type="text" name="CRFC" value="<%= HttpUtility.HtmlAttributeEncode(Request("CRFC")) %>"> Codigo <input type="password" name="CCodAccesoRem" value="">
			<input type="submit" value="Aceptar">
			<% Else %>
			<input type="hidden" name="CRFC" value="<%= HttpUtility.HtmlAttributeEncode(Request("CRFC")) %>"> <input type="hidden" name="CCodAccesoRem" value="<%= HttpUtility.HtmlAttributeEncode(Request("CCodAccesoRem")) %>">
			<script type="text/javascript" src="/privivan/comunes/menu.asp"></script>
			<% Dim Menu As New System.IO.StringWriter() : Server.Execute("/privivan/remoto/comunesremoto/menu_arriba.aspx", Menu) %><script type="text/javascript"><%= Menu.ToString() %></script><div id="menu"></div>
			<% End If %>
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label ID="Titulo" EnableViewState="False" runat="server">Consulta de Empresas</asp:Label></td>
				</tr>
				<tr>
					<td>
						<hr>
						<input type="hidden" id="VarHorasAutorizadas" name="VarHorasAutorizadas" runat="server" />
						<input type="hidden" id="VarDiasAutorizadosMensual" name="VarDiasAutorizadosMensual" runat="server" />
						<input type="hidden" id="VarDiasAutorizadosSemanal" name="VarDiasAutorizadosSemanal" runat="server" />
						<input type="hidden" id="VarDiasFacturacionMensual" name="VarDiasFacturacionMensual" runat="server" />
						<input type="hidden" id="VarDiasFacturacionSemanal" name="VarDiasFacturacionSemanal" runat="server" /></td>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Generales</td>
								<td width="20%">Usuario:
									<asp:Label ID="LUsuario" CssClass="Labels" runat="server">Undefined</asp:Label></td>
							</tr>
							<tr>
								<td colspan="2">
									<table class="TablaAncha" id="T1" align="center">
										<tr>
											<td>Razon Social</td>
											<td><asp:Label ID="CRazonSocial" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Nombre Corto</td>
											<td><asp:Label ID="CSiglas" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Direccion</td>
											<td><asp:Label ID="CDireccion" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Ciudad</td>
											<td><asp:Label ID="CCiudad" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Colonia</td>
											<td><asp:Label ID="CColonia" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Estado</td>
											<td><asp:Label ID="CEstado" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Código Postal</td>
											<td><asp:Label ID="CCodigoPostal" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>RFC</td>
											<td><asp:Label ID="CRFC" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Teléfono</td>
											<td><asp:Label ID="CTelefono" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Fax</td>
											<td><asp:Label ID="CFax" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Cod. Acceso R.</td>
											<td><asp:Label ID="CCodAccesoRem" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Crédito Maximo</td>
											<td><asp:Label ID="CCreditoMaximo" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Tipo Empresa</td>
											<td><asp:Label ID="CTipoEmpresa" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Saldo</td>
											<td><asp:Label ID="CSaldo" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Días Crédito Facturas</td>
											<td><asp:Label ID="CDiasCreditoFact" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td>Saldo en Proceso</td>
											<td><asp:Label ID="CSaldoEnProceso" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td height="17">No. Conductores</td>
											<td height="17"><asp:Label ID="CNumConductores" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td height="17">Edo. Operacion</td>
											<td height="17"><asp:Label ID="CEstadoOper" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>No. Vehiculos</td>
											<td><asp:Label ID="CNumVehiculos" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td colSpan="2"><asp:CheckBox ID="CPermitirVentasCTD" Font-Size="XSmall" Font-Names="Verdana" Text="Permitir Ventas CTD" Enabled="False" runat="server"></asp:CheckBox></td>
										</tr>
										<tr>
											<td colSpan="4">
												<table width="100%" align="center">
													<tr>
														<td align="middle" width="50%">
															<input type="button" id="BtnDF" name="BtnDF" runat="server" /><asp:TextBox ID="DiasFacturacion" Visible="False" Columns="1" EnableViewState="False" runat="server"></asp:TextBox></td>
														<td align="middle" width="50%">
															<input onclick="ver('T1',13);" type="button" value="Departamentos" id="Button1" name="Button1" runat="server" /></td>
													</tr>
												</table>
											</td>
										</tr>
										<tr id="DiasCorteSemanal" class="Oculto">
											<td colSpan="4">
												<table class="TablaAncha" align="center">
	<tr>
		<td align="middle"><input onclick="NingunoS1.checked=false;SeleccionarTodos(1)" type="checkbox" id="TodosS1" name="TodosS1" checked="true" runat="server" />Todos&nbsp;&nbsp;&nbsp;</td>
		<td colSpan="5" align="middle">
			<asp:Label ID="LSemana1" EnableViewState="False" runat="server"></asp:Label></td>
		<td align="middle"><input onclick="TodosS1.checked=false;QuitarTodos(1)" type="checkbox" id="NingunoS1" name="NingunoS1" runat="server" />Ninguno</td>
	</tr>
	<tr>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S11" id="S11" checked="true" runat="server" />Domingo</td>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S12" id="S12" checked="true" runat="server" />Lunes</td>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S13" id="S13" checked="true" runat="server" />Martes</td>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S14" id="S14" checked="true" runat="server" />Miercoles</td>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S15" id="S15" checked="true" runat="server" />Jueves</td>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S16" id="S16" checked="true" runat="server" />Viernes</td>
		<td align="middle">
			<input onclick="Verificar(1)" type="checkbox" value="1" name="S17" id="S17" checked="true" runat="server" />Sabado&nbsp;</td>
	</tr>
</table>
</td>
										</tr>
										<tr id="DiasCorteMensual" class="Oculto">
											<td colSpan="4">
												<table class="TablaAncha" align="center">
	<tr>
		<td colSpan="11">
			<table class="TablaAncha" width="100%">
				<tr>
					<td align="middle"><input type="checkbox" onclick="NingunoM1.checked=false;SeleccionarTodos(3)" id="TodosM1" name="TodosM1" runat="server" />Todos&nbsp;&nbsp;&nbsp;</td>
					<td align="middle"><asp:Label ID="LMes1" runat="server"></asp:Label></td>
					<td align="middle"><input type="checkbox" onclick="TodosM1.checked=false;QuitarTodos(3)" id="NingunoM1" name="NingunoM1" runat="server" />Ninguno</td>
				</tr>
			</table>
		</td>
	</tr>
	<tr>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M11" id="M11" runat="server" />1&nbsp;&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M12" id="M12" runat="server" />2&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M13" id="M13" runat="server" />3&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M14" id="M14" runat="server" />4&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M15" id="M15" runat="server" />5&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M16" id="M16" runat="server" />6&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M17" id="M17" runat="server" />7&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M18" id="M18" runat="server" />8&nbsp;&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M19" id="M19" runat="server" />9&nbsp;&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M110" id="M110" runat="server" />10</td>
		<td align="middle"></td>
	</tr>
	<tr>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M111" id="M111" runat="server" />11</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M112" id="M112" runat="server" />12</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M113" id="M113" runat="server" />13</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M114" id="M114" runat="server" />14</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M115" id="M115" runat="server" />15</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M116" id="M116" runat="server" />16</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M117" id="M117" runat="server" />17</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M118" id="M118" runat="server" />18</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M119" id="M119" runat="server" />19</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M120" id="M120" runat="server" />20</td>
		<td align="middle"></td>
	</tr>
	<tr>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M121" id="M121" runat="server" />21</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M122" id="M122" runat="server" />22</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M123" id="M123" runat="server" />23</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M124" id="M124" runat="server" />24</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M125" id="M125" runat="server" />25</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M126" id="M126" runat="server" />26</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M127" id="M127" runat="server" />27</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M128" id="M128" runat="server" />28</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M129" id="M129" runat="server" />29</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M130" id="M130" runat="server" />30</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(3)" value="3" name="M131" id="M131" runat="server" />31</td>
	</tr>
</table>
</td>
										</tr>
										<tr id="Departamentos" class="Oculto">
											<td align="middle" colSpan="4"><font size="3"><strong>Departamentos</strong></font><br />
												<asp:DataGrid ID="Deptos" Width="80%" Font-Size="XSmall" Font-Names="Verdana" AutoGenerateColumns="False" PageSize="5" AllowPaging="True" EnableViewState="False" runat="server"><ItemStyle Font-Size="XSmall" Font-Names="Verdana" HorizontalAlign="Center" /><HeaderStyle Font-Size="XSmall" Font-Names="Verdana" Font-Bold="True" HorizontalAlign="Center" ForeColor="White" BackColor="#000099" /><Columns><asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"><HeaderStyle Width="70%" /><ItemStyle HorizontalAlign="Center" /></asp:BoundColumn><asp:BoundColumn DataField="NumConductores" HeaderText="No. Conductores"><HeaderStyle Width="15%" /></asp:BoundColumn><asp:BoundColumn DataField="NumVehiculos" HeaderText="No. Vehículos"><HeaderStyle Width="15%" /></asp:BoundColumn><asp:BoundColumn Visible="False" DataField="CodAccesoRem" HeaderText="Codigo Acceso Remoto"><ItemStyle HorizontalAlign="Center" /></asp:BoundColumn></Columns><PagerStyle Mode="NumericPages" /></asp:DataGrid><asp:Label ID="CSecDespCond" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td colSpan="2">
												<table class="TablaAngosta">
													<tr>
														<td>Presupuesto&nbsp;</td>
														<td><asp:Label ID="CTipoPeriodo" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
														<td><asp:Label ID="CCargaMaxPeriodo" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
														<td><asp:Label ID="CUnidadDeSaldo" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
													</tr>
												</table>
											</td>
										</tr>
										<tr>
											<td>Sec. para desp. a Veh.</td>
											<td><asp:Label ID="CSecDespVehi" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td colSpan="2"><asp:Label ID="CTipoSaldo" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
										</tr>
										<tr>
											<td>Fecha de Caducidad</td>
											<td><asp:Label ID="CFechaCaducidad" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
											<td colSpan="2">
												<table class="TablaAngosta" width="100%">
													<tr>
														<td>Carga Maxima por Venta&nbsp;</td>
														<td><asp:Label ID="CCargaMaxpVenta" Font-Bold="True" EnableViewState="False" runat="server"></asp:Label></td>
													</tr>
												</table>
											</td>
										</tr>
										<tr>
											<td colSpan="4">
												<table class="TablaAncha" width="100%">
	<tr>
		<td>Días Autorizados</td>
		<td>
			<input type="radio" value="31" name="RadioDiasAutorizados" id="RadioDiasAutorizados1" runat="server" /><font size="2">Mensual 
				ó</font><br />
			<input type="radio" value="7" name="RadioDiasAutorizados" id="RadioDiasAutorizados2" checked="true" runat="server" /><font size="2">Semanal</font></td>
		<td><input CssClass="BtnTransparente" type="button" id="BtnDiasAutorizados" value="Dias Autorizados Semanal" runat="server" /></td>
		<td><input CssClass="BtnTransparente" type="button" id="BtnProductosAutorizados" value="Productos Autorizados" runat="server" /></td>
		<td><input CssClass="BtnTransparente" type="button" id="BtnHorasAutorizadas" value="Horas Autorizadas" runat="server" /></td>
	</tr>
</table>
<asp:TextBox ID="DiasAutorizados" Visible="False" Columns="1" EnableViewState="False" runat="server"></asp:TextBox></td>
										</tr>
										<tr id="DiasAutorizadosSemana" class="Oculto">
											<td colSpan="4">
												<table class="TablaAncha" align="center">
	<tr>
		<td align="middle"><input onclick="NingunoS2.checked=false;SeleccionarTodos(2)" type="checkbox" id="TodosS2" name="TodosS2" checked="true" runat="server" />Todos&nbsp;&nbsp;&nbsp;</td>
		<td colSpan="5" align="middle">
			<asp:Label ID="LSemana2" runat="server"></asp:Label></td>
		<td align="middle"><input onclick="TodosS2.checked=false;QuitarTodos(2)" type="checkbox" id="NingunoS2" name="NingunoS2" runat="server" />Ninguno</td>
	</tr>
	<tr>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S21" id="S21" checked="true" runat="server" />Domingo</td>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S22" id="S22" checked="true" runat="server" />Lunes</td>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S23" id="S23" checked="true" runat="server" />Martes</td>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S24" id="S24" checked="true" runat="server" />Miercoles</td>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S25" id="S25" checked="true" runat="server" />Jueves</td>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S26" id="S26" checked="true" runat="server" />Viernes</td>
		<td align="middle">
			<input onclick="Verificar(2)" type="checkbox" value="2" name="S27" id="S27" checked="true" runat="server" />Sabado&nbsp;</td>
	</tr>
</table>
</td>
										</tr>
										<tr id="DiasAutorizadosMes" class="Oculto">
											<td colSpan="4">
												<table class="TablaAncha" align="center">
	<tr>
		<td colSpan="11">
			<table class="TablaAncha" width="100%">
				<tr>
					<td align="middle"><input type="checkbox" onclick="NingunoM2.checked=false;SeleccionarTodos(4)" id="TodosM2" name="TodosM2" runat="server" />Todos&nbsp;&nbsp;&nbsp;</td>
					<td align="middle"><asp:Label ID="LMes2" runat="server"></asp:Label></td>
					<td align="middle"><input type="checkbox" onclick="TodosM2.checked=false;QuitarTodos(4)" id="NingunoM2" name="NingunoM2" runat="server" />Ninguno</td>
				</tr>
			</table>
		</td>
	</tr>
	<tr>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M21" id="M21" runat="server" />1&nbsp;&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M22" id="M22" runat="server" />2&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M23" id="M23" runat="server" />3&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M24" id="M24" runat="server" />4&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M25" id="M25" runat="server" />5&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M26" id="M26" runat="server" />6&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M27" id="M27" runat="server" />7&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M28" id="M28" runat="server" />8&nbsp;&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M29" id="M29" runat="server" />9&nbsp;&nbsp;</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M210" id="M210" runat="server" />10</td>
		<td align="middle"></td>
	</tr>
	<tr>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M211" id="M211" runat="server" />11</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M212" id="M212" runat="server" />12</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M213" id="M213" runat="server" />13</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M214" id="M214" runat="server" />14</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M215" id="M215" runat="server" />15</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M216" id="M216" runat="server" />16</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M217" id="M217" runat="server" />17</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M218" id="M218" runat="server" />18</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M219" id="M219" runat="server" />19</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M220" id="M220" runat="server" />20</td>
		<td align="middle"></td>
	</tr>
	<tr>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M221" id="M221" runat="server" />21</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M222" id="M222" runat="server" />22</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M223" id="M223" runat="server" />23</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M224" id="M224" runat="server" />24</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M225" id="M225" runat="server" />25</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M226" id="M226" runat="server" />26</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M227" id="M227" runat="server" />27</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M228" id="M228" runat="server" />28</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M229" id="M229" runat="server" />29</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M230" id="M230" runat="server" />30</td>
		<td align="middle"><input type="checkbox" onclick="Verificar(4)" value="4" name="M231" id="M231" runat="server" />31</td>
	</tr>
</table>
</td>
										</tr>
										<tr id="Productos" class="Oculto">
											<td align="middle" colSpan="4"><font size="3"><strong>Productos Autorizados</strong></font><br />
												<asp:ListBox ID="ProductosAut" Rows="6" EnableViewState="False" runat="server"></asp:ListBox></td>
										</tr>
										<tr id="Horas" class="Oculto">
											<td colSpan="4">
												<table class="TablaAncha" align="center">
	<tr>
		<td align="middle">
			<input type="checkbox" onclick="NingunoH1.checked=false;SeleccionarTodos(5)" id="TodosH1" name="TodosH1" checked="true" runat="server" />Todas</td>
		<td align="middle">
			<asp:Label ID="LHoras1" runat="server"></asp:Label></td>
		<td align="middle">
			<input type="checkbox" onclick="TodosH1.checked=false;QuitarTodos(5)" id="NingunoH1" name="NingunoH1" runat="server" />Ninguna</td>
	</tr>
	<tr>
		<td colspan="3">
			<table CLASS="TablaAncha">
				<tr>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H11" id="H11" checked="true" runat="server" /></td>
					<td>00:00 - 00:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H12" id="H12" checked="true" runat="server" /></td>
					<td>01:00 - 01:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H13" id="H13" checked="true" runat="server" /></td>
					<td>02:00 - 02:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H14" id="H14" checked="true" runat="server" /></td>
					<td>03:00 - 03:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H15" id="H15" checked="true" runat="server" /></td>
					<td>04:00 - 04:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H16" id="H16" checked="true" runat="server" /></td>
					<td>05:00 - 05:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H17" id="H17" checked="true" runat="server" /></td>
					<td>06:00 - 06:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H18" id="H18" checked="true" runat="server" /></td>
					<td>07:00 - 07:59</td>
				</tr>
				<tr>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H19" id="H19" checked="true" runat="server" /></td>
					<td>08:00 - 08:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H110" id="H110" checked="true" runat="server" /></td>
					<td>09:00 - 09:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H111" id="H111" checked="true" runat="server" /></td>
					<td>10:00 - 10:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H112" id="H112" checked="true" runat="server" /></td>
					<td>11:00 - 11:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H113" id="H113" checked="true" runat="server" /></td>
					<td>12:00 - 12:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H114" id="H114" checked="true" runat="server" /></td>
					<td>13:00 - 13:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H115" id="H115" checked="true" runat="server" /></td>
					<td>14:00 - 14:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H116" id="H116" checked="true" runat="server" /></td>
					<td>15:00 - 15:59</td>
				</tr>
				<tr>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H117" id="H117" checked="true" runat="server" /></td>
					<td>16:00 - 16:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H118" id="H118" checked="true" runat="server" /></td>
					<td>17:00 - 17:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H119" id="H119" checked="true" runat="server" /></td>
					<td>18:00 - 18:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H120" id="H120" checked="true" runat="server" /></td>
					<td>19:00 - 19:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H121" id="H121" checked="true" runat="server" /></td>
					<td>20:00 - 20:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H122" id="H122" checked="true" runat="server" /></td>
					<td>21:00 - 21:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H123" id="H123" checked="true" runat="server" /></td>
					<td>22:00 - 22:59</td>
					<td align="middle">
						<input onclick="Verificar(5)" type="checkbox" value="5" name="H124" id="H124" checked="true" runat="server" /></td>
					<td>23:00 - 23:59</td>
				</tr>
			</table>
		</td>
	</tr>
</table>

		</form>
	</body>
</html>
