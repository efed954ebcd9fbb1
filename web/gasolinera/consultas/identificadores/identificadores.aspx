<%@ Page Language="VB" EnableEventValidation="false" AutoEventWireup="false" AspCompat="true" inherits="privivan.identificadores" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Reference Page="~/comunes/menu_arriba_operacion.aspx" %>
<%
    Dim identificador As String
    identificador = Session("idenvalidar")
    Dim con As SqlConnection = Nothing
    Dim cmd As New SqlCommand
    Dim Dr As SqlDataReader = Nothing
    Dim strconexion As String
    strconexion = Application("Conexion")
    Dim cadena As String
    cadena = ""
    Dim CortesPC As String
    CortesPC = ""
    Dim opcion11 As Boolean = False
    Dim opcion12 As Boolean = False
    Dim opcion13 As Boolean = False
    Dim opcion14 As Boolean = False
    Dim opcion15 As Boolean = False
    Dim opcion31 As Boolean = False
    Dim opcion32 As Boolean = False
    Dim opcion93 As Boolean = False
    Dim opcion33 As Boolean = False
    Dim opcion34 As Boolean = False
    Dim opcion21 As Boolean = False
    Dim opcion22 As Boolean = False
    Dim opcion23 As Boolean = False
    Dim opcion24 As Boolean = False
    Dim opcion25 As Boolean = False
    Dim opcion41 As Boolean = False
    Dim opcion42 As Boolean = False
    Dim opcion43 As Boolean = False
    Dim opcion44 As Boolean = False
    Dim opcion95 As Boolean = False
    Dim opcion53 As Boolean = False
    Dim ModoDeDespacho As Boolean = False
    Dim permitido As Boolean = False
    Dim opcion111 As Boolean = False
    Dim opcion112 As Boolean = False
    Dim opcion113 As Boolean = False
    Dim opcion114 As Boolean = False
    Dim opcion91 As Boolean = False
    Dim opcion101 As Boolean = False
    Dim opcion139 As Boolean = False
    Dim opcion65 As Boolean = False
    Dim opcion67 As Boolean = False
    Dim opcion107 As Boolean = False
    Dim opcion57 As Boolean = False
    Dim opcion59 As Boolean = False
    Dim opcion61 As Boolean = False
    Dim opcion63 As Boolean = False
    Dim opcion73 As Boolean = False
    Dim opcion75 As Boolean = False
    Dim opcion77 As Boolean = False
    Dim opcion79 As Boolean = False
    Dim opcion99 As Boolean = False
    Dim opcion133 As Boolean = False
    Dim opcion81 As Boolean = False
    Dim opcion83 As Boolean = False
    Dim opcion85 As Boolean = False
    Dim opcion87 As Boolean = False
    Dim opcion89 As Boolean = False
    Dim opcion130 As Boolean = False
    Dim opcion131 As Boolean = False
    Dim opcion135 As Boolean = False
    Dim opcion137 As Boolean = False
    Dim opcion69 As Boolean = False
    Dim hayCentros As Boolean = False
    Dim opcion127 As Boolean = False
    Dim opcion129 As Boolean = False
    Dim opcion150 As Boolean = False
    con = New SqlConnection(strconexion)
    con.Open()
    cmd.Connection = con
    cadena = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
    cmd.CommandText = cadena
    cmd.Parameters.AddWithValue("@identificador", If(identificador, ""))
    Dr = cmd.ExecuteReader
    While Dr.Read
        Select Case Dr("opcion")
            Case "11"
                opcion11 = True
            Case "12"
                opcion12 = True
            Case "13"
                opcion13 = True
            Case "14"
                opcion14 = True
            Case "15"
                opcion15 = True
            Case "31"
                opcion31 = True
            Case "32"
                opcion32 = True
            Case "93"
                opcion93 = True
            Case "33"
                opcion33 = True
            Case "34"
                opcion34 = True
            Case "21"
                opcion21 = True
            Case "22"
                opcion22 = True
            Case "23"
                opcion23 = True
            Case "24"
                opcion24 = True
            Case "25"
                opcion25 = True
            Case "41"
                opcion41 = True
            Case "42"
                opcion42 = True
            Case "43"
                opcion43 = True
            Case "44"
                opcion44 = True
            Case "69"
                opcion69 = True
            Case "95"
                opcion95 = True
            Case "53"
                opcion53 = True
            Case "91"
                opcion91 = True
            Case "101"
                opcion101 = True
            Case "139"
                opcion139 = True
            Case "65"
                opcion65 = True
            Case "67"
                opcion67 = True
            Case "111"
                opcion111 = True
            Case "112"
                opcion112 = True
            Case "113"
                opcion113 = True
            Case "114"
                opcion114 = True
            Case "57"
                opcion57 = True
            Case "59"
                opcion59 = True
            Case "61"
                opcion61 = True
            Case "63"
                opcion63 = True
            Case "73"
                opcion73 = True
            Case "75"
                opcion75 = True
            Case "77"
                opcion77 = True
            Case "79"
                opcion79 = True
            Case "133"
                opcion133 = True
            Case "131"
                opcion131 = True
            Case "135"
                opcion135 = True
            Case "137"
                opcion137 = True
            Case "99"
                opcion99 = True
            Case "81"
                opcion81 = True
            Case "83"
                opcion83 = True
            Case "85"
                opcion85 = True
            Case "87"
                opcion87 = True
            Case "89"
                opcion89 = True
            Case "130"
                opcion130 = True
            Case "127"
                opcion127 = True
            Case "129"
                opcion129 = True
            Case "150"
                opcion150 = True
            Case "107"
                opcion107 = True

        End Select
    End While
    Dr.Close()
    cadena = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
    cmd.CommandText = cadena
    Dr = cmd.ExecuteReader
    While Dr.Read
        If Dr("Opcion") = "1" Then
            CortesPC = "1"
            Session("cortesPC") = "1"
        Else
            CortesPC = "0"
            Session("cortesPC") = "0"
        End If
    End While
    Dr.Close()
    cadena = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
    Session("FacturacionElectronica") = "0"
    cmd.CommandText = cadena
    Dr = cmd.ExecuteReader
    While Dr.Read
        If Dr("FE") = "1" Or Dr("FE") = "2" Then
            Session("FacturacionElectronica") = "1"
            If Dr("FE") = "1" Then
                Session("MetodoFacturacionE") = "BUZONFISCAL"
            Else
                Session("MetodoFacturacionE") = ""
            End If
        Else
            Session("FacturacionElectronica") = "0"
            Session("MetodoFacturacionE") = ""
        End If

    End While
    Dr.Close()

    'ModoDespacho
    cadena = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
    cmd.CommandText = cadena
    Dr = cmd.ExecuteReader
    While Dr.Read
        If Dr("ModoDeDespacho") = "0" Then
            ModoDeDespacho = False
        Else
            ModoDeDespacho = True
        End If
    End While
    Dr.Close()


    Dim menuCentros As String = ""
    cadena = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
    cmd.CommandText = cadena
    Dr = cmd.ExecuteReader
    While Dr.Read
        menuCentros = menuCentros + "aI(""text=" + System.Web.HttpUtility.JavaScriptStringEncode(Trim(Dr("Descripcion"))) + ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" + Trim(Dr("NumCentro")) + ";"");"
        hayCentros = True
    End While
    permitido = True
    If opcion69 = False And opcion95 = False And opcion12 = True And opcion53 = False And opcion114 = True Then
        permitido = False
    End If
    Dr.Close()
    con.Close()
%>

<script src="/privivan/frameworkradec/framework.js"></script>
<script src="/privivan/js/milonic_src.js"></script>
<!-- Menu definido por Estacion -->

<script>
    with (milonic = new menuname("Principal")) {
        style = vertStyle;
        overflow = "visible";
        alwaysvisible = 1;
        orientation = "vertical";
        top = "offset=2"
        aI("showmenu=Operacion;text=Operacion;");
<% If opcion129 = True Then %>
aI("image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;");
<% End If %>
aI("image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;");
<% If opcion150 = True Or opcion73 = True Or opcion79 = True Or opcion99 = True Or opcion133 = True Or opcion81 = True Or opcion83 = True Or opcion85 = True Or opcion87 = True Or opcion89 = True Then %>
aI("image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;");
<% End If
   If opcion73 = True Or opcion75 = True Or opcion77 = True Or opcion79 = True Or opcion81 = True Or opcion83 = True Or opcion85 = True Or opcion87 = True Or opcion89 = True Then %>
aI("image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;");
<% End If %>
aI("showmenu=Vales;text=Vales;");
aI("showmenu=Modulos;text=Modulos;");
}

with(milonic=new menuname("Operacion")){
margin=3;
style=vertStyle;
top="offset=2";
<% If opcion13 = True Then %>
aI("text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;");
<%  If hayCentros = True Then %>
aI("text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;");
<%  End If %>
aI("text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;");
<%  If hayCentros = True Then %>
aI("text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;");
<%  End If %>
aI("text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;");
<% End If
   If opcion87 = True Then %>
aI("text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;");
<% End If
   If opcion85 = True Then %>
aI("text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;");
<% End If
   If opcion107 = True Then %>
            aI("text=Ventas a Centros;url=/privivan/gasolinera/operacion/ventascentrosradec/ventas_centros_red.aspx;");
<% End If
   If opcion23 = True Then %>
            aI("text=Finalizar Vta. Centros;url=/privivan/gasolinera/operacion/ventascentrosradec/finalizar_venta_centros.aspx;");
<% End If
   If opcion53 = True And CortesPC = "0" Then %>

        aI("text=Corte de Caja;url=/privivan/gasolinera/consultas/cortecaja/corte_caja.aspx?idenvalidar=;");
<% End If
   If opcion53 = True And CortesPC = "1" Then %>

        aI("text=Corte de Caja por PC;url=/privivan/gasolinera/consultas/cortecaja/corte_caja_por_pc.aspx?idenvalidar=;");
<% End If
   If opcion101 = True Then %>
aI("text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;");
<% End If
   If opcion139 = True Then %>
aI("text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;");
<% End If
   If opcion127 = True Then %>
            aI("text=Consultar Identificadores;url=/privivan/gasolinera/operacion/identificadores/consultar_identificadores.aspx;");
<% End If
   If opcion65 = True Then %>
aI("text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;");
<% End If
   If opcion53 = True And ModoDeDespacho Then %>
aI("text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;");
<% End If
   If opcion67 = True And opcion67 = False Then %>
aI("text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=<%= Session("idenvalidar") %>;");
<% End If %>

        aI("text=Recepcion de Equipos;url=/privivan/gasolinera/operacion/recepcionequipo/recepcionequipo.asp?idenvalidar=;");
        aI("text=Catalogo de Productos;url=/privivan/gasolinera/operacion/catalogoproductos/catalogosproductos.aspx;");
            aI("text=Configuraciones;url=/privivan/gasolinera/operacion/parametros/parametros.asp?idenvalidar=;");
            aI("text=Otras Configuraciones;url=/privivan/gasolinera/operacion/otrasconfiguraciones/parametros.aspx;");
        aI("text=Cerrar Corte;url=/privivan/gasolinera/operacion/cerrarcorte/cerrarcorte.aspx;");
        aI("text=Validacion de Certificados;url=/privivan/frmvalidaarchivos.asp;");
    }
    with (milonic = new menuname("Consultas")) {
        margin = 3;
        style = vertStyle;
        top = "offset=2"
    }
    with (milonic = new menuname("consultasSVentas")) {
        margin = 3;
        style = vertStyle;
        top = "offset=2"
            aI("text=Detallado X Fecha;url=/privivan/gasolinera/consultas/consultar_ventas/consultar_ventas.aspx;");
            aI("text=Detallado X Turno;url=/privivan/gasolinera/consultas/consultas_ventas_turnos/consultas_ventas_turnos.asp;");
        }

    //Submenu de Consultas de Ventas
        with (milonic = new menuname("Submenu4")) {
            margin = 3;
            style = vertStyle;
            top = "offset=2"

            aI("text=Certificado;url=/privivan/gasolinera/consultas/consultar_ventas/miniterminal.asp;");
            aI("text=Consultar Ventas;url=/privivan/gasolinera/consultas/consultar_ventas/consultar_ventas.aspx;");
        }

    with (milonic = new menuname("Reportes")) {
        margin = 3;
        style = vertStyle;
        top = "offset=2"
<% If opcion57 = True Then %>
aI("image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;");
<% End If
   If opcion59 = True Then %>
aI("image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;");
aI("text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;");
<%= menuCentros %>
aI("text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;");
aI("text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;");
<% End If
   If opcion61 = True Then %>
aI("text=Listados;url=/privivan/reportes/listados/listados.aspx;");
<% End If
   If opcion137 = True Then %>
aI("text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;");
<% End If
   If opcion89 = True Then %>
aI("image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;");
<% End If %>
}

with(milonic=new menuname("Facturacion")){
margin=3;
style=vertStyle;
top="offset=2";
<% If opcion79 = True Then %>
aI("text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;");
<% End If
   If opcion99 = True Then %>
aI("text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;");
<% End If
   If opcion150 = True Then %>
aI("text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;");
<% End If
   If opcion59 = True Then %>
aI("text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;");
<% End If
   If opcion83 = True Then %>
aI("text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;");
<% End If
   If opcion87 = True Then %>
	aI("text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;");
<% End If
   If opcion73 = True Or opcion75 = True Or opcion77 = True Or opcion79 = True Or opcion99 = True Or opcion81 = True Or opcion83 = True Or opcion85 = True Or opcion87 = True Or opcion89 = True Then %>

<% End If
   If opcion81 = True Then %>
aI("text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;");
<% End If %>
}

with(milonic=new menuname("Facturacion Empresas")){
margin=3;
style=vertStyle;
top="offset=2";
<% If opcion77 = True Then %>
            aI("text=Factura Contado;url=/privivan/facturacion/listar_empresas_con_identificador_factura.aspx?opcion=6;");
            aI("text=Factura Mensual;url=/privivan/facturacion/listar_empresas_que_usan_identificador_facturas.aspx;");
<% End If
   If opcion75 = True Then %>
aI("text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;");
aI("text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;");
<% End If
   If opcion73 = True Then %>
aI("text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;");
<% End If
   If opcion73 = True Or opcion77 = True Then %>
aI("text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;");
<% End If %>
}

with(milonic=new menuname("Vales")){
margin=3;
style=vertStyle;
top="offset=2";
<% If opcion131 = True Or opcion133 = True Or opcion135 = True Or opcion137 = True Then %>
aI("text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;");
<% End If
   If opcion131 = True Then %>
aI("text=Crear Vales;url=/privivan/vales/crear_vales.aspx;");
<% End If
   If opcion131 = True Then %>
aI("text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;");
<% End If
   If opcion133 = True Then %>
aI("text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;");
<% End If
   If opcion135 = True Then %>
aI("text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;");
<% End If
   If opcion137 = True Then %>
aI("text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;");
<% End If
   If opcion137 = True Then %>
aI("text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;");
<% End If %>
    }
</script>

<html>
<head>
    <link rel="stylesheet" type="text/css" href="/privivan/design/design.css" />
    <link rel="stylesheet" type="text/css" href="/privivan/design/cssPersonales/FrmCortecaja.css" />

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
<font size="4"><%
    If UCase(Application("BD")) <> "SELVOTO" Then
        Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
    End If
%></font>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
		<br />
		<br />
		<form id="forma" name="forma" onsubmit="subm();" runat="server">
			<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server">
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server">
<input id="adaptador" type="hidden" name="adaptador" runat="server">
<input id="opcion" type="hidden" name="opcion" runat="server">
        <!--******************************-->
        <!--AQUI EMPEZAMOS CON LA INTERFAZ-->
        <!--******************************-->
			
			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label ID="Titulo" runat="server"> Localizacion de Identificadores</asp:Label></td>
				</tr>
				<tr>
					<td>&nbsp;
						<asp:TextBox ID="CEstadoOperEmpresas" Visible="False" runat="server" Columns="1"></asp:TextBox></td>
				<tr>
					<td>
						<table class="TablaSecVerde" cellSpacing="0" align="center">
							<tr bgColor="#006600">
								<td>Busqueda de Identificadores</td>
								<td width="20%">Usuario:
									<asp:Label ID="LUsuario" CssClass="Labels" runat="server">Undefined</asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha">
										<tr>
											<td width="15%" height="50">&nbsp; Identificador</td>
											<td height="50"><asp:TextBox ID="CBusquedaIden" runat="server" MaxLength="16"></asp:TextBox></td>
											<td height="50"><asp:Button ID="BtnLeer" Text="Leer" Width="70px" runat="server"></asp:Button></td>
											<td height="50">&nbsp;<asp:RadioButtonList ID="RadioBusqueda" CssClass="Labels" runat="server">
                                            <asp:ListItem Value="1" Selected="True">Busqueda Local</asp:ListItem>
                                            <asp:ListItem Value="2">Busqueda en Centros Selvoto</asp:ListItem>
                                            <asp:ListItem Value="3">Busqueda en Proveedor</asp:ListItem>
                                        </asp:RadioButtonList>
&nbsp;</td>
											<td height="50"><asp:Button ID="BtnBuscar" runat="server" Text="Buscar" Width="70px"></asp:Button></td>
										</tr>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
				<tr>
					<td><hr>
					</td>
				</tr>
				<tr>
					<td align="middle">
						<asp:Panel ID="PanelEmpresa" runat="server" Visible="False">
							<table class="TablaSecAzul">
								<tr>
									<td>
										<table class="TablaAncha">
											<tr>
												<td height="40">
													<asp:Label ID="LRazonSocial" runat="server" Font-Bold="True"></asp:Label></td>
											</tr>
											<tr>
												<td height="40">Nombre Corto:
													<asp:Label ID="LSiglas" runat="server" Font-Bold="True"></asp:Label></td>
												<td height="40">Estado De Operacion:
													<asp:Label ID="LEstadoOperEmp" runat="server" Font-Bold="True" ForeColor="Black"></asp:Label></td>
											</tr>
										</table>
									</td>
								</tr>
							</table>
						</asp:Panel>
						<br />
						<HR>
						<asp:Panel ID="Panel" Visible="False" runat="server">
							<table class="TablaSecAzul">
								<tr bgColor="#000099">
									<td>
										<asp:Label ID="Datos" runat="server"></asp:Label></td>
								</tr>
								<tr>
									<td>
										<table class="TablaAncha">
											<tr>
												<td height="40">Identificador:
													<asp:Label ID="LIdentificador" runat="server" Font-Bold="True"></asp:Label></td>
												<td height="40">
													<asp:Label ID="SobrePlacas" runat="server">Nombre Corto: </asp:Label>
													<asp:Label ID="LSobreNombre" runat="server" Font-Bold="True"></asp:Label></td>
											</tr>
											<tr>
												<td height="40">
													<asp:Label ID="NombreDescripcion" runat="server">Nombre: </asp:Label>
													<asp:Label ID="LNombre" runat="server" Font-Bold="True"></asp:Label></td>
												<td height="40">Estado De Operacion:
													<asp:Label ID="LEstadoOper" runat="server" Font-Bold="True" ForeColor="Black"></asp:Label></td>
											</tr>
											<tr>
												<td height="40">
													<asp:CheckBox ID="chkModificarCentro" runat="server" Visible="False" Text="Permitir Modificar Propietario" AutoPostBack="True"></asp:CheckBox></td>
												<td height="40">
													<asp:DropDownList ID="ddNumCentro" runat="server" Visible="False" DataTextField="Descripcion" DataValueField="NumCentro"></asp:DropDownList>
													<asp:Button ID="btnModificarPropietario" runat="server" Visible="False" Text="Modificar Propietario"></asp:Button></td>
											</tr>
										</table>
									</td>
								</tr>
							</table>
						</asp:Panel>
						<br />
						<HR>
						<asp:Panel ID="PanelCentros" Visible="False" runat="server">
							<table class="TablaSecAzul">
								<tr bgColor="#000099">
									<td>
										<asp:Label ID="Label1" runat="server"></asp:Label></td>
								</tr>
								<tr>
									<td>
										<table class="TablaAncha">
											<tr>
												<td align="middle">
													<asp:DataGrid ID="DatosCentros" runat="server" style="Z-INDEX: 0" Width="95%" Font-Size="X-Small" Height="90px" Font-Names="Verdana" AutoGenerateColumns="False" HorizontalAlign="Center" ShowFooter="True" PageSize="3">
														<HeaderStyle Font-Names="Verdana" Font-Bold="True" Wrap="False" HorizontalAlign="Center" ForeColor="White" BackColor="#000099"></HeaderStyle>
														<Columns>
															<asp:BoundColumn DataField="NumCentro" HeaderText="No. Centro">
																<ItemStyle HorizontalAlign="Center"></ItemStyle>
															</asp:BoundColumn>
															<asp:BoundColumn DataField="Descripcion" HeaderText="Nombre Corto">
																<ItemStyle HorizontalAlign="Center"></ItemStyle>
															</asp:BoundColumn>
															<asp:BoundColumn DataField="Siglas" HeaderText="Respuesta Centro Selvoto"></asp:BoundColumn>
															<asp:BoundColumn DataField="Siglas" HeaderText="Respuesta Selvoto"></asp:BoundColumn>
															<asp:BoundColumn Visible="False" DataField="IPClientes">
																<ItemStyle HorizontalAlign="Center"></ItemStyle>
															</asp:BoundColumn>
															<asp:ButtonColumn Visible="False" Text="Elegir" ButtonType="PushButton" HeaderText="Aceptar" CommandName="Select">
																<HeaderStyle Width="10%"></HeaderStyle>
																<ItemStyle HorizontalAlign="Center"></ItemStyle>
															</asp:ButtonColumn>
														</Columns>
														<PagerStyle Mode="NumericPages"></PagerStyle>
													</asp:DataGrid></td>
											</tr>
										</table>
									</td>
								</tr>
							</table>
						</asp:Panel>
						<asp:Panel ID="PanelVELLARO" Visible="False" runat="server">
							<table class="TablaSecAzul">
								<tr bgColor="#000099">
									<td>
										<asp:Label ID="Label2" runat="server"></asp:Label></td>
								</tr>
								<tr>
									<td>
										<table class="TablaAncha">
											<tr>
												<td align="middle">
													<asp:Label ID="LRespuestaVellaro" runat="server"></asp:Label>
                                                </td>
											</tr>
										</table>
									</td>
								</tr>
							</table>
						</asp:Panel>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
