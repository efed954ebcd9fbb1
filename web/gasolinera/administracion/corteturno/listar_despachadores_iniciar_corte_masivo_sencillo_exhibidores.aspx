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
Dim pro, cat, pre, ven, dca, dcr, coc, cph, rec, pag, capp, capr, capi, facc, facr, or1, or2, or3, prov, tras, invinicial, regalias, datcurso, repinvestrador, rempleados, repinventarios, efectivo, totales, cortes1, al1, al2, dbaja, rconjcort, rconjdesc, rins, revl, eind, rens, rconc, rexist, ded, con, com, can, lst, rin, [mod], cam, rein, rpe, refecha, rmini, cartera, abopcc As Boolean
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
pro = False : cat = False : pre = False : ven = False : dca = False : dcr = False : coc = False : cph = False : rec = False : pag = False : capp = False : capr = False : capi = False : facc = False : facr = False : or1 = False : or2 = False : or3 = False : prov = False : tras = False : invinicial = False : regalias = False : datcurso = False : repinvestrador = False : rempleados = False : repinventarios = False : efectivo = False : totales = False : cortes1 = False : al1 = False : al2 = False : dbaja = False : rconjcort = False : rconjdesc = False : rins = False : revl = False : eind = False : rens = False : rconc = False : rexist = False : ded = False : con = False : com = False : can = False : lst = False : rin = False : [mod] = False : cam = False : rein = False : rpe = False : refecha = False : rmini = False : cartera = False : abopcc = False

do while rs.read()
Select Case rs.item("opcion") 
Case "11"
pro=true
Case "12"
cat=true
Case "13"
pre=true
Case "14"
ven=true
Case "15"
dca=true
Case "31"
dcr=true
Case "32"
coc=true
Case "93"
cph=true
Case "33"
rec=true
Case "34"
pag=true
Case "21"
capp=true
Case "22"
capr=true
Case "23"
capi=true
Case "24"
facc=true
Case "25"
facr=true
Case "41"
or1=true
Case "42"
or2=true
Case "43"
or3=true
Case "44"
prov=true
Case "69"
tras=true
Case "95"
invinicial=true
Case "53"
regalias=true
Case "91"
datcurso=true
Case "101"
repinvestrador=true
Case "139"
rempleados=true
Case "65"
repinventarios=true
Case "67"
efectivo=true
Case "111"
totales=true
Case "112"
cortes1=true
Case "113"
al1=true
Case "114"
al2=true
Case "57"
dbaja=true
Case "59"
rconjcort=true
Case "61"
rconjdesc=true
Case "63"
rins=true
Case "73"
revl=true
Case "75"
eind=true
Case "77"
rens=true
Case "79"
rconc=true
Case "133"
rexist=true
Case "131"
ded=true
Case "135"
con=true
Case "137"
com=true
Case "99"
can=true
Case "81"
lst=true
Case "83"
rin=true
Case "85"
[mod]=true
Case "87"
cam=true
Case "89"
rein=true
Case "130"
rpe=true
Case "127"
refecha=true
Case "129"
rmini=true
Case "150"
cartera=true
Case "107"
abopcc=true
End Select

loop
rs.close()

'VERIFICACION DE ADAPTADORES DE CORTES
' SE LLENA CortesPC INDICANDO CON 1 QUE SE TIENE QUE USAR LA PAGINA DE CORTES PARA COMPUTADORA
' SE LLENA CortesPDT INDICANDO CON 1 QUE SE TIENE QUE USAR LA PAGINA DE CORTES PARA AGENDAS ELECTRONICAS
qry = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
dim voy As String
voy=""
cmd.CommandText = qry
rs= cmd.ExecuteReader()
do while rs.read()
'IF 5TO CARACTER DE ESTE CMPO ES UN 1 SE ESTA USANDO CORTESPC
If rs.item("Opcion") = "1" Then
   voy = "1"
   Session("cortesPC")= "1"
   
Else    
   voy = "0"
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

'verificarmos el modo de facturacion.
'1 = MODO AUTOMATICO. 
Dim modoFact as boolean
qry = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
cmd.CommandText = qry
rs = cmd.ExecuteReader()
do while rs.read()
	if rs("ModoDeDespacho") = "0" then
		modoFact = false
	else
		modoFact = true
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
   access_datos_bds = access_datos_bds & "aI(""text=" & Trim(rs.item("Descripcion")) & _
          ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx"& _
          "?NumCentro=" & Trim(rs.item("NumCentro")) & ";"");"
          llena_datos_bds = True
Loop
'FIN DE LA CAPTURA DE CENTROS
existe_menu_reportes_especiales = True
if Not tras And Not invinicial And cat And Not regalias And al2 then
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
If rmini Then%>
aI("image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;");
<%End If%>
aI("image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;");
<%If cartera Or revl Or rconc Or can Or rexist Or lst Or rin Or [mod] Or cam Or rein Then%>
aI("image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;");
<%End If
If revl Or eind Or rens Or rconc Or lst Or rin Or [mod] Or cam Or rein Then%>
aI("image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;");
<%End If%>
aI("showmenu=Vales;text=Vales;");
aI("showmenu=Modulos;text=Modulos;");
}

with(milonic=new menuname("Operacion")){
margin=3;
style=vertStyle;
top="offset=2";
<%If pre Then%>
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
If cam Then%>
aI("text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;");
<%End If
If [mod] Then%>
aI("text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;");
<%End If
If repinvestrador Then%>
aI("text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;");
<%End If
If rempleados Then%>
aI("text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;");
<%End If
If repinventarios Then%>
aI("text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;");
<%End If
If regalias And modoFact Then%>
aI("text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;");
<%End If
If dbaja Then%>
aI("image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;");
<%End If
If rconjcort Then%>
aI("image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;");
aI("text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;");
<%=access_datos_bds%>
aI("text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;");
aI("text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;");
<%End If
If rconjdesc Then%>
aI("text=Listados;url=/privivan/reportes/listados/listados.aspx;");
<%End If
If com Then%>
aI("text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;");
<%End If
If rein Then%>
aI("image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;");
<%End If%>
}

with(milonic=new menuname("Facturacion")){
margin=3;
style=vertStyle;
top="offset=2";
<%If rconc Then%>
aI("text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;");
<%End If
If can Then%>
aI("text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;");
<%End If
If cartera Then%>
aI("text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;");
<%End If
If rconjcort Then%>
aI("text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;");
<%End If
If rin Then%>
aI("text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;");
<%End If
If cam Then%>
	aI("text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;");
<%End If
If lst Then%>
aI("text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;");
<%End If%>
}

with(milonic=new menuname("Facturacion Empresas")){
margin=3;
style=vertStyle;
top="offset=2";
<%If eind Then%>
aI("text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;");
aI("text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;");
<%End If
If revl Then%>
aI("text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;");
<%End If
If revl Or rens Then%>
aI("text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;");
<%End If%>
}

with(milonic=new menuname("Vales")){
margin=3;
style=vertStyle;
top="offset=2";
<%If ded Or rexist Or con Or com Then%>
aI("text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;");
<%End If
If ded Then%>
aI("text=Crear Vales;url=/privivan/vales/crear_vales.aspx;");
<%End If
If ded Then%>
aI("text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;");
<%End If
If rexist Then%>
aI("text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;");
<%End If
If con Then%>
aI("text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;");
<%End If
If com Then%>
aI("text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;");
<%End If
If com Then%>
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
