<%@ Page Language="vb" AutoEventWireup="false" AspCompat="true" Inherits="privivan.gasolinera_administracion_corteturno_listar_despachadores_iniciar_corte_masivo_sencillo_exhibidores" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<%-- INICIO DE MENU Y REVISION DE PERMISOS --%>
<%
'ESTE CODIGO SE ENCARGA DE PONER TODOS LOS PERMISOS EN VARIABLES TIPO BOOLEANAS
Dim idenvalidar  As String
Dim c As SqlConnection
Dim cmd As New SqlCommand
Dim rs As SqlDataReader
Dim qry As String
Dim conx As String
Dim opcion11, opcion12, opcion13, opcion14, opcion15, opcion31, opcion32, opcion93, opcion33, opcion34, opcion21, opcion22, opcion23, opcion24, opcion25, opcion41, opcion42, opcion43, opcion44, opcion69, opcion95, opcion53, opcion91, opcion101, opcion139, opcion65, opcion67, opcion111, opcion112, opcion113, opcion114, opcion57, opcion59, opcion61, opcion63, opcion73, opcion75, opcion77, opcion79, opcion133, opcion131, opcion135, opcion137, opcion99, opcion81, opcion83, opcion85, opcion87, opcion89, opcion130, opcion127, opcion129, opcion150, opcion107 As Boolean
conx = Application.Item("Conexion")
qry = ""
idenvalidar=session.item("idenvalidar")
c = Nothing
c = New System.Data.SqlClient.SqlConnection(conx)
c.Open()
cmd.Connection = c
qry = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
cmd.CommandText = qry
cmd.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
rs = cmd.ExecuteReader()
opcion11 = False : opcion12 = False : opcion13 = False : opcion14 = False : opcion15 = False : opcion31 = False : opcion32 = False : opcion93 = False : opcion33 = False : opcion34 = False : opcion21 = False : opcion22 = False : opcion23 = False : opcion24 = False : opcion25 = False : opcion41 = False : opcion42 = False : opcion43 = False : opcion44 = False : opcion69 = False : opcion95 = False : opcion53 = False : opcion91 = False : opcion101 = False : opcion139 = False : opcion65 = False : opcion67 = False : opcion111 = False : opcion112 = False : opcion113 = False : opcion114 = False : opcion57 = False : opcion59 = False : opcion61 = False : opcion63 = False : opcion73 = False : opcion75 = False : opcion77 = False : opcion79 = False : opcion133 = False : opcion131 = False : opcion135 = False : opcion137 = False : opcion99 = False : opcion81 = False : opcion83 = False : opcion85 = False : opcion87 = False : opcion89 = False : opcion130 = False : opcion127 = False : opcion129 = False : opcion150 = False : opcion107 = False

do while rs.read()
Select Case rs.item("opcion") 
Case "11"
opcion11=true
Case "12"
opcion12=true
Case "13"
opcion13=true
Case "14"
opcion14=true
Case "15"
opcion15=true
Case "31"
opcion31=true
Case "32"
opcion32=true
Case "93"
opcion93=true
Case "33"
opcion33=true
Case "34"
opcion34=true
Case "21"
opcion21=true
Case "22"
opcion22=true
Case "23"
opcion23=true
Case "24"
opcion24=true
Case "25"
opcion25=true
Case "41"
opcion41=true
Case "42"
opcion42=true
Case "43"
opcion43=true
Case "44"
opcion44=true
Case "69"
opcion69=true
Case "95"
opcion95=true
Case "53"
opcion53=true
Case "91"
opcion91=true
Case "101"
opcion101=true
Case "139"
opcion139=true
Case "65"
opcion65=true
Case "67"
opcion67=true
Case "111"
opcion111=true
Case "112"
opcion112=true
Case "113"
opcion113=true
Case "114"
opcion114=true
Case "57"
opcion57=true
Case "59"
opcion59=true
Case "61"
opcion61=true
Case "63"
opcion63=true
Case "73"
opcion73=true
Case "75"
opcion75=true
Case "77"
opcion77=true
Case "79"
opcion79=true
Case "133"
opcion133=true
Case "131"
opcion131=true
Case "135"
opcion135=true
Case "137"
opcion137=true
Case "99"
opcion99=true
Case "81"
opcion81=true
Case "83"
opcion83=true
Case "85"
opcion85=true
Case "87"
opcion87=true
Case "89"
opcion89=true
Case "130"
opcion130=true
Case "127"
opcion127=true
Case "129"
opcion129=true
Case "150"
opcion150=true
Case "107"
opcion107=true
End Select

loop
rs.close()

'VERIFICACION DE ADAPTADORES DE CORTES
' SE LLENA CortesPC INDICANDO CON 1 QUE SE TIENE QUE USAR LA PAGINA DE CORTES PARA COMPUTADORA
' SE LLENA CortesPDT INDICANDO CON 1 QUE SE TIENE QUE USAR LA PAGINA DE CORTES PARA AGENDAS ELECTRONICAS
qry = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
dim CortesPC As String
CortesPC=""
cmd.CommandText = qry
rs= cmd.ExecuteReader()
do while rs.read()
'IF 5TO CARACTER DE ESTE CMPO ES UN 1 SE ESTA USANDO CORTESPC
If rs.item("Opcion") = "1" Then
   CortesPC = "1"
   Session("cortesPC")= "1"
   
Else    
   CortesPC = "0"
   session("cortesPC")= "0"
   
End If
loop
rs.close()

'VERIFICACION DE FACTURACION ELECTRONICA
qry = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"
qry = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
session("FacturacionElectronica")="0"
cmd.CommandText = qry
rs= cmd.ExecuteReader()
do while rs.read()
If rs.item("FE") = "1" or rs.item("FE") = "2" then
	session("FacturacionElectronica")="1"
	if rs.item("FE") = "1" then
		session("MetodoFacturacionE") = "BUZONFISCAL"
	else
		session("MetodoFacturacionE") = ""	
	end if	
else	
	session("FacturacionElectronica")="0"
	session("MetodoFacturacionE") = "" 
End If
loop
rs.close()

'verificarmos el modo de despacho.
'1 = MODO AUTOMATICO. 
Dim ModoDeDespacho as boolean
qry = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
cmd.CommandText = qry
rs = cmd.ExecuteReader()
do while rs.read()
	if rs("ModoDeDespacho") = "0" then
		ModoDeDespacho = false
	else
		ModoDeDespacho = true
	end if
loop
rs.close()


'AGREGAR, DESPUES LAS OPCIONES DE LIGAS A CENTROS PARA CONSULTA DIRECTA A BDS DE CENTROS
Dim access_datos_bds As String
Dim llena_datos_bds As Boolean
Dim existe_menu_reportes_especiales As Boolean

access_datos_bds = ""

qry = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
cmd.CommandText = qry
rs= cmd.ExecuteReader()
do while rs.read()
   access_datos_bds = access_datos_bds & "aI(""text=" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(rs.item("Descripcion"))) & _
          ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx"& _
          "?NumCentro=" & Trim(rs.item("NumCentro")) & ";"");"
          llena_datos_bds = True
Loop
'FIN DE LA CAPTURA DE CENTROS
existe_menu_reportes_especiales = True
if Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 then
	existe_menu_reportes_especiales = False
End If
rs.close()
c.Close()
%>

<%' TERMINA DE CAPTURAR TODOS LOS PERMISOS %>
<%response.write("<html><title>Selvoto Software- Gasolineras</title>" )
response.write("<" & "link rel=""stylesheet"" href=""/privivan/comunes/PRIVIVANESTILOS2.css""" & ">" )
response.write("<" & "script language=""JavaScript"" src=""/privivan/js/elementos.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript"" src=""/privivan/js/milonic_src.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript1.2"" src=""/privivan/js/mmenu.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript"" src=""/privivan/js/listas.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript"">"  )
response.write("var NumSec=9;" )
response.write("var mensaje1=""""" )
response.write("</" & "script>"  )

'ESCRIBE FUNCION PARA LLENADO AUTOMATICO DEL MENU
response.write ("<script>")
response.write ("function Cargar_Menu()")
response.write ("{")
response.write ("with(milonic=new menuname(""Menu1"")){")
response.write ("alwaysvisible=1;")
response.write ("orientation=""horizontal"";")
response.write ("style=menuStyle;")
If opcion129 Then%>
aI("image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;");
<%End If%>
aI("image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;");
<%If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then%>
aI("image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;");
<%End If
If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then%>
aI("image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;");
<%End If%>
aI("showmenu=Vales;text=Vales;");
aI("showmenu=Modulos;text=Modulos;");
}

with(milonic=new menuname("Operacion")){
margin=3;
style=vertStyle;
top="offset=2";
<%If opcion13 Then%>
aI("text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;");
<%If llena_datos_bds Then%>
aI("text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;");
<%End If%>
aI("text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;");
<%If llena_datos_bds Then%>
aI("text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;");
<%End If%>
aI("text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;");
<%End If
If opcion87 Then%>
aI("text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;");
<%End If
If opcion85 Then%>
aI("text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;");
<%End If
If opcion101 Then%>
aI("text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;");
<%End If
If opcion139 Then%>
aI("text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;");
<%End If
If opcion65 Then%>
aI("text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;");
<%End If
If opcion53 And ModoDeDespacho Then%>
aI("text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;");
<%End If
If opcion57 Then%>
aI("image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;");
<%End If
If opcion59 Then%>
aI("image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;");
aI("text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;");
<%=access_datos_bds%>
aI("text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;");
aI("text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;");
<%End If
If opcion61 Then%>
aI("text=Listados;url=/privivan/reportes/listados/listados.aspx;");
<%End If
If opcion137 Then%>
aI("text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;");
<%End If
If opcion89 Then%>
aI("image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;");
<%End If%>
}

with(milonic=new menuname("Facturacion")){
margin=3;
style=vertStyle;
top="offset=2";
<%If opcion79 Then%>
aI("text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;");
<%End If
If opcion99 Then%>
aI("text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;");
<%End If
If opcion150 Then%>
aI("text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;");
<%End If
If opcion59 Then%>
aI("text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;");
<%End If
If opcion83 Then%>
aI("text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;");
<%End If
If opcion87 Then%>
	aI("text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;");
<%End If
If opcion81 Then%>
aI("text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;");
<%End If%>
}

with(milonic=new menuname("Facturacion Empresas")){
margin=3;
style=vertStyle;
top="offset=2";
<%If opcion75 Then%>
aI("text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;");
aI("text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;");
<%End If
If opcion73 Then%>
aI("text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;");
<%End If
If opcion73 Or opcion77 Then%>
aI("text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;");
<%End If%>
}

with(milonic=new menuname("Vales")){
margin=3;
style=vertStyle;
top="offset=2";
<%If opcion131 Or opcion133 Or opcion135 Or opcion137 Then%>
aI("text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;");
<%End If
If opcion131 Then%>
aI("text=Crear Vales;url=/privivan/vales/crear_vales.aspx;");
<%End If
If opcion131 Then%>
aI("text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;");
<%End If
If opcion133 Then%>
aI("text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;");
<%End If
If opcion135 Then%>
aI("text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;");
<%End If
If opcion137 Then%>
aI("text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;");
<%End If
If opcion137 Then%>
aI("text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;");
<%End If
response.write ("}")
response.write ("}Cargar_Menu();")
response.write("</script>")

response.write("<html>")
response.write("<head>")
response.write("<title>Selvoto Software - Gasolineras</title>")
response.write("<" & "link rel=""stylesheet"" href=""/privivan/comunes/PRIVIVANESTILOS2.css""" & ">" )
response.write("<" & "script language=""JavaScript"" src=""/privivan/js/elementos.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript"" src=""/privivan/js/milonic_src.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript1.2"" src=""/privivan/js/mmenu.js""" & "></" & "script>" )
response.write("<" & "script language=""JavaScript"">"  )
response.write("var NumSec=9;" )
response.write("var mensaje1=""""" )
response.write("</" & "script>"  )
%>
		<SCRIPT language="JavaScript" src="/privivan/js/listas.js"></SCRIPT>
		<script>
		function subm()
		{			
			
		}
		</script>
	</head>
	<body onload="submitbuscar('btnAsignarExhibidores0')">
		<script>
//<div id="Div1" style="LEFT: 5px; POSITION: absolute; TOP: 45px"><img src="/privivan/design//SelvotoFlotillas.png" width="130"></div>
</script>
<font size="4"><%
if UCase(Application.Item("BD")) <> "SELVOTO" Then Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application.Item("BD"))%></font>
<br />
		<br />
		<p align="center"><asp:Label id="Titulo" Runat="server">Seleccionar Exhibidores de Productos</asp:Label></p>
		<form id="forma" name="forma" onsubmit="subm();" runat="server">
			<input type="hidden" id="idenvalidar" name="idenvalidar" runat="server">
<input type="hidden" id="idenvalidar2" name="idenvalidar2" runat="server">
<input type="hidden" id="adaptador" name="adaptador" runat="server">
<input type="hidden" id="opcion" name="opcion" runat="server">
			<table class="TablaSecAzul" align="center">
				<tr bgColor="#000099">
					<td align="middle" width="80%"></td>
					<td width="20%">Usuario:<asp:Label id="LUsuario" runat="server"></asp:Label></td>
				</tr>
				<tr>
					<td colSpan="2">
						<asp:Panel ID="pnlAsignarExhibidores" runat="server">
						    <table class="TablaAncha">
							<tr>
								<td align="middle">&nbsp;</td>
								<td align="middle">&nbsp;</td>
								<td align="middle">
                                    <asp:DropDownList ID="CDespachadoresTrabajando" runat="server" DataTextField="SobreNombre" 
                                        DataValueField="NumDesp" Visible="False">
                                    </asp:DropDownList>
                                </td>
							</tr>
							<tr>
								<td valign="top">
									<asp:DataGrid ID="DatosExhibidores" Width="95%" ShowHeader="False" Font-Size="X-Small" 
                                        Font-Names="Verdana" runat="server" AutoGenerateColumns="False" 
                                        HorizontalAlign="Center" >
										<HeaderStyle Font-Names="Verdana" ForeColor="White" Font-Bold="True" Wrap="False" 
                                            HorizontalAlign="Center" BackColor="#000099"></HeaderStyle>
										<Columns>
											<asp:BoundColumn Visible="False" DataField="NumExhibidorProductos" ReadOnly="True">
												<ItemStyle HorizontalAlign="Center"></ItemStyle>
											</asp:BoundColumn>
											<asp:BoundColumn Visible="False" DataField="NumDespachador" ReadOnly="True">
												<ItemStyle HorizontalAlign="Center"></ItemStyle>
											</asp:BoundColumn>
											<asp:BoundColumn Visible="False" DataField="VentasRealizadas" ReadOnly="True">
												<ItemStyle HorizontalAlign="Center"></ItemStyle>
											</asp:BoundColumn>
											<asp:TemplateColumn HeaderText="Formato Factura">
												<ItemStyle HorizontalAlign="Center"></ItemStyle>
												<ItemTemplate>
											    <img src="/privivan/design/Exhibe.gif" width="50px" /><br />
											    <asp:Label runat="server" ID="LFormatoFactura" 
                                                        Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>'></asp:Label><br />
											    <asp:Label runat="server" Font-Bold="True" ID="LDespachador" 
                                                        Text='<%# DataBinder.Eval(Container, "DataItem.Despachador") %>'></asp:Label>
											    <asp:DropDownList runat="server" ID="CDespachador" Visible="False">
											    </asp:DropDownList>
											    </ItemTemplate>
											</asp:TemplateColumn>
										</Columns>
										<PagerStyle Mode="NumericPages">
										</PagerStyle>
									</asp:DataGrid></td>
								<td valign="top">
									&nbsp;</td>
								<td valign="bottom">
								    <asp:Label ID="lblMensaje" runat="server" ForeColor="Red" Font-Bold="True"></asp:Label><br />
								    <asp:Button ID="btnAsignarExhibidores0" runat="server" Text="Modificar Asignacion de Exhibidores">
                                    </asp:Button>&nbsp;
									<asp:Button ID="btnAsignarExhibidores" runat="server" Text="Finalizar"></asp:Button>
                                </td>
							</tr>
						</table>
						</asp:Panel>
					</td>
				</tr>
				<tr>
					<td align="right" colSpan="2">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
						&nbsp;&nbsp;&nbsp;&nbsp;
					</td>
				</tr>
				<tr>
					<td colSpan="2">&nbsp;</td>
				</tr>
			</table>
		</form>
	</body>
</html>
