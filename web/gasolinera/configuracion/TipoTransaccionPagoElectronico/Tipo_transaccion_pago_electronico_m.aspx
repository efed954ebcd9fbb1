<%@ Page Language="VB" AutoEventWireup="false" AspCompat="true" Inherits="gasolinera_configuracion_tipotransaccionpagoelectronico_tipo_transaccion_pago_electronico_m" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<html>
<head>
<title>Casa Grande - Distribucion Electronica CFE</title>
<script language="JavaScript" src="/privivan/comunes/addressbook.js"></script>
<link href="/privivan/comunes/style.css" rel="stylesheet" type="text/css">
<style>
</style>
<% 
dim sqlConx As SqlConnection
dim dbCommand As SqlCommand
Dim idenvalidar As String = Session("idenvalidar")
Dim sql As String
Dim opcion113, opcion111 As Boolean
Dim opcion114, altaUnSol, opcion112, opcion12 As Boolean
Dim sql2 As String

Dim opcion57 as Boolean
Dim opcion59 as Boolean	
Dim opcion61 as Boolean	
Dim opcion69  as Boolean
Dim opcion91  as Boolean
Dim opcion107  as Boolean
Dim opcion137 as Boolean
Dim opcion130 as Boolean
Dim opcion131 as Boolean
Dim opcion95 as Boolean
Dim opcion63 As Boolean

sqlConx = nothing
dbCommand = new SqlCommand

Dim rs_datos as SqlDataReader = Nothing
Dim conex As String = Application("Conexion")
sql = ""
sql2 = ""

opcion12 = false
opcion95 = False
altaUnSol = false
opcion111 = false
opcion112 = false
opcion113 = False
opcion114 = false
opcion91 = false
opcion107 = False
opcion57 = False
opcion59 = False
opcion61 = False
opcion63 = false
opcion137 = False
opcion130 = False
opcion131 = False
opcion69 = false

sqlConx = new SqlConnection(conex)
sqlConx.Open
dbCommand.Connection = sqlConx

sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
dbCommand.CommandText = sql
dbCommand.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))

rs_datos = dbCommand.ExecuteReader()
while rs_datos.Read()
    Select Case rs_datos.Item("opcion")
        Case "12"
            opcion12 = True
        Case "69"
            opcion69 = True
        Case "95"
            opcion95 = true
        Case "91"
            opcion91 = true
        Case "111"
            opcion111 = true
        Case "112"
            opcion112 = true
        Case "113"
            opcion113 = true
        Case "114"
            opcion114 = true
        Case "57"
            opcion57 = true
        Case "59"
            opcion59 = true
        Case "61"
            opcion61 = true
        Case "63"
            opcion63 = true
        Case "137"
            opcion137 = True
        Case "130"
            opcion130 = True
        Case "131"
            opcion131 = True
        Case "107"
            opcion107 = True
    End Select
End While
rs_datos.Close
sqlConx.Close
%>
    <div style="position:absolute; left:5px; top:45px;">
		<img src="/privivan/images/logotipopetro2.png" width="150"/>
	</div>
</head>
	   <script language="JavaScript">
<% if opcion91 then %>
aI("image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;");
<% end if
if opcion63 then %>
aI("showmenu=Reportes;text=Reportes;");
<% end if %>
aI("showmenu=Centros Selvoto;text=Centros Selvoto;");
<% if opcion91 then %>
aI("showmenu=Facturacion;text=Facturacion;");
<% end if
if opcion137 then %>
aI("showmenu=Vales;text=Vales;");
<% end if %>
        aI("text=Campañas;url=/privivan/gasolinera/campanas/campanas.aspx;");        
        aI("text=Usuarios Selvoto;url=/privivan/usuarios/usuarios.aspx;");        
		aI("showmenu=Clientes;text=Clientes;");		
        aI("text=Imprimir Ticket;target=vales_pop;url=" + Menu_raiz + "/expedidoras/ticket/imprime_ticket.aspx");        
        aI("text=Importar Datos a Rallys;url=/privivan/gasolinera/administracion/asociacion_rallys/importar_datos.aspx;");        
		aI("text=Estaciones;showmenu=Estaciones;");
		aI("text=Visor de Cuotas;showmenu=Visor_Cuotas;");
		aI("text=Configuracion Email;url=/privivan/gasolinera/configuracion/configuracionemail/configuracion.aspx;");
		aI("text=Centros Selvoto;showmenu=Centros Selvoto1;");
		aI("text=Centros Java;showmenu=Centros Java;");
		aI("text=Catalogos;showmenu=Catalogos;");
		aI("text=Domiciliacion;showmenu=Domiciliacion;");
		aI("text=Promociones;showmenu=bonificaciones;");
    </script>
<script language=javascript>
aI("text=Facturas Comision Selvoto;url=/privivan/facturacion/comisiones/listar_facturas_comisiones_selvoto.aspx;");
</script>
<script language=javascript>
aI("text=Estados de Cuenta Selvoto;url=/privivan/facturacion/cobranza/listar_estados_de_cuenta.aspx;");
aI("text=Bloquear_Desbloquear_Cliente;url=/privivan/facturacion/bloquear_clientes.aspx;");
aI("text=BloquearDesbloquearEstaciones Mantenimiento;url=/privivan/facturacion/bloquear_estaciones_mantenimiento.aspx;");
</script>
<script language=javascript>
<% if opcion113 then %>
aI("image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;");
<% end if
if opcion111 then %>
aI("image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;");
<% end if
if opcion114 then %>
aI("image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;");
<% end if
if opcion113 then %>
aI("image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;");
<% end if
if opcion113 or opcion111 or opcion114 then %>
aI("text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;");
<% end if %>
aI("image=/privivan/design/menu1/Imprimir.gif;text=Impresora Centro;url=/privivan/expedidoras/impresoras_solicitud.aspx;");
</script>
<script language=javascript>
aI("text=Estados;url=/privivan/gasolinera/codigos/estados/alta_estado.aspx?opcion=83;");
aI("text=Municipios;url=/privivan/gasolinera/codigos/municipios/alta_municipio.aspx?opcion=87;");
aI("text=Estaciones;url=/privivan/gasolinera/codigos/estaciones/alta_estacion.aspx?opcion=91;");
aI("text=Descuentos Cuota;url=/privivan/gasolinera/codigos/descuentos/alta_descuentos.aspx?opcion=312;");
</script>
<script language=javascript>
<% if opcion95 then %>
aI("text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;");
<% end if
if opcion12 then %>
aI("text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;");
<% end if
if opcion112 then %>
		aI("text=Administracion;showmenu=Administracion;");
		aI("text=Departamentos;showmenu=Departamentos;");
<% end if
if opcion91 then %>
        aI("text=Facturacion;showmenu=Facturacion_Centros;");
        aI("text=Configuracion;showmenu=configuracion");
<% end if
if opcion107 then %>
aI("text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;");
aI("text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;");
<% end if %>
    </script>

		<script>
		function subm()
		{
			
		}
		</script>
	</head>
	<body>
		<script>
//<div id="Div1" style="LEFT: 5px; POSITION: absolute; TOP: 45px"><img src="/privivan/design//SelvotoFlotillas.png" width="130"></div>
</script>
<font size="4"><% If UCase(Application("BD")) <> "SELVOTO" then
	Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
End If %></font>
<cc1:msgBox id="Mensaje" runat="server"></cc1:msgBox><br />
		<br />
		<form id="forma" name="forma" onsubmit="subm();" runat="server">
			<input type="hidden" id="idenvalidar" NAME="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" NAME="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" NAME="adaptador" runat="server" />
<input type="hidden" id="opcion" NAME="opcion" runat="server" />

			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server">Tipos de Transaccion Pago Electronico</asp:Label></td>
				</tr>
				<tr>
					<td><asp:TextBox ID="CNumEs" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox ID="CNumUsuario" runat="server" Columns="1" Visible="False"></asp:TextBox><asp:TextBox ID="CTipoVenta" runat="server" Columns="1" Visible="False"></asp:TextBox>
                        <asp:TextBox ID="CTipoTransaccion" runat="server" Columns="1" Visible="False"></asp:TextBox></td>
				</tr>
				<tr>
					<td>
						<table class="TablaSecVerde" cellSpacing="0" align="center">
							<tr bgColor="#006600">
								<td width="80%"></td>
								<td width="20%">Usuario:
									<asp:Label id="LUsuario" class="Labels" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha">
										<tr>
											<td height="40"><asp:Label id="LRazonSocialES" Font-Bold="True" runat="server" ></asp:Label>Razón Social
									    
                                            <asp:TextBox ID="txtDescripcion" runat="server"></asp:TextBox></td>
											<td>Tipo de Venta</td>
											<td><asp:DropDownList ID="ddTipoVenta" runat="server" DataTextField="Descripcion"
                                               DataValueField="TipoVenta">
                                           </asp:DropDownList></td>
										</tr>
										<tr>
											<td>Empresa</td>
											<td colspan="3"><asp:DropDownList ID="ddNumEmpresa" runat="server" AutoPostBack="True" DataTextField="RazonSocial"
                                                DataValueField="NumEmpresa">
                                            </asp:DropDownList></td>
										</tr>
										<tr>
											<td>&nbsp;</td>
											<td><asp:CheckBox ID="chkExportarMovimientos" runat="server" Enabled="False" Checked="False"
                                                Text="Exportar Movimientos" /></td>
                                                    <td>
                                                        <asp:Label runat="server" ID="lblSiglasEmpCentro" Text="Siglas Emp Centro" />
                                            </td>
                                                    <td><asp:TextBox runat="server" ID="txtSiglasEmpCentro" Visible="false" /></td>
										</tr>
										<tr>
										    <td colspan="4">&nbsp;</td>
										</tr>
										<tr>
										    <td colspan="4">
                                                <asp:DataGrid ID="DatosDependencias" runat="server" Font-Bold="False" Font-Italic="False"
                                                    Font-Names="Verdana" Font-Overline="False" Font-Size="XSmall" Font-Strikeout="False"
                                                    Font-Underline="False" ForeColor="Black" HorizontalAlign="Center" Width="100%"
                                                    ShowFooter="True" AutoGenerateColumns="False">
                                                    <ItemStyle Wrap="False"></ItemStyle>
                                                    <HeaderStyle Font-Bold="True" Font-Names="Verdana" ForeColor="White" BackColor="#000099"
                                                        HorizontalAlign="Center" Wrap="False"></HeaderStyle>
                                                    <Columns>
                                                        <asp:BoundColumn DataField="NumDependencia" ReadOnly="true" HeaderText="No. Dependencia">
                                                            <HeaderStyle Width="5%"></HeaderStyle>
                                                            <ItemStyle HorizontalAlign="Center"></ItemStyle>
                                                        </asp:BoundColumn>
                                                        <asp:TemplateColumn HeaderText="Descripcion">
                                                            <EditItemTemplate>
                                                                <asp:TextBox runat="server" ID="txtDescripcion" MaxLength="150" Columns="60" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:TextBox>
                                                            </EditItemTemplate>
                                                            <ItemTemplate>
                                                                <asp:Label runat="server" ID="Label1" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:Label>
                                                            </ItemTemplate>
                                                        </asp:TemplateColumn>
                                                        <asp:EditCommandColumn CancelText="Cancelar" EditText="Modificar" UpdateText="Actualizar">
                                                            <ItemStyle Width="100px" HorizontalAlign="Center"></ItemStyle>
                                                        </asp:EditCommandColumn>
                                                    </Columns>
                                                    <PagerStyle Mode="NumericPages"></PagerStyle>
                                                </asp:DataGrid>
                                            </td>
										</tr>
										<tr>
										    <td colspan="4">
                                                <asp:DataGrid ID="DatosConfiguracion" runat="server" Font-Bold="False" Font-Italic="False"
                                                    Font-Names="Verdana" Font-Overline="False" Font-Size="XSmall" Font-Strikeout="False"
                                                    Font-Underline="False" ForeColor="Black" HorizontalAlign="Center" Width="100%"
                                                    ShowFooter="True" AutoGenerateColumns="False">
                                                    <ItemStyle Wrap="False"></ItemStyle>
                                                    <HeaderStyle Font-Bold="True" Font-Names="Verdana" ForeColor="White" BackColor="#000099"
                                                        HorizontalAlign="Center" Wrap="False"></HeaderStyle>
                                                    <Columns>
                                                        <asp:BoundColumn DataField="id" ReadOnly="true" HeaderText="id" Visible="False">
                                                            <HeaderStyle Width="10%"></HeaderStyle>
                                                            <ItemStyle HorizontalAlign="Center"></ItemStyle>
                                                        </asp:BoundColumn>
                                                        <asp:BoundColumn DataField="Variable" ReadOnly="true" HeaderText="Variable">
                                                            <HeaderStyle Width="5%"></HeaderStyle>
                                                            <ItemStyle HorizontalAlign="Center"></ItemStyle>
                                                        </asp:BoundColumn>
                                                        <asp:TemplateColumn HeaderText="Valor">
                                                            <EditItemTemplate>
                                                                <asp:TextBox runat="server" ID="txtValor" Columns="60" Text='<%# DataBinder.Eval(Container, "DataItem.Valor") %>'></asp:TextBox>
                                                            </EditItemTemplate>
                                                            <ItemTemplate>
                                                                <asp:Label runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Valor") %>'></asp:Label>
                                                            </ItemTemplate>
                                                        </asp:TemplateColumn>
                                                        <asp:EditCommandColumn CancelText="Cancelar" EditText="Modificar" UpdateText="Actualizar">
                                                            <ItemStyle Width="100px" HorizontalAlign="Center"></ItemStyle>
                                                        </asp:EditCommandColumn>
                                                    </Columns>
                                                    <PagerStyle Mode="NumericPages"></PagerStyle>
                                                </asp:DataGrid>
                                            </td>
										</tr>
										<tr>
										    <td colspan="4">&nbsp;</td>
										</tr>
										<tr>
										    <td colspan="4" align="right"><asp:Button id="btnCancelar" runat="server" Text="Cancelar"></asp:Button> <asp:Button id="btnAlta" runat="server" Text="Aceptar"></asp:Button></td>
										</tr>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
