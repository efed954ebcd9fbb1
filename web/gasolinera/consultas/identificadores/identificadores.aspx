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
    Dim Cortes As String
    Cortes = ""
    Dim bCorteCaja As Boolean = False
    Dim bconsultartransacciones As Boolean = False
    Dim bautoservicio As Boolean = False
    Dim bCentrosSelvoto As Boolean = False
    Dim bCobros As Boolean = False
    Dim bmanualmente As Boolean = False
    Dim bconsultasSVentas As Boolean = False
    Dim breimpresion As Boolean = False
    Dim bcobrosEmpresas As Boolean = False
    Dim bConsultarEmpresas As Boolean = False
    Dim bconsultarConsumos As Boolean = False
    Dim bcobrosRetroact As Boolean = False
    Dim bAdmArt As Boolean = False
    Dim bManualCliente As Boolean = False
    Dim bConsultarIdentCombustible As Boolean = False
    Dim bManualFactura As Boolean = False
    Dim bMetodoDePago As Boolean = False
    Dim bCancelarMP As Boolean = False
    Dim bRegPrecio As Boolean = False
    Dim bReportesOp As Boolean = False
    Dim bChPrecio As Boolean = False
    Dim bModoDespacho As Boolean = False
    Dim bConsultarCobros As Boolean = False
    Dim bVales As Boolean = False
    Dim bCrearVales As Boolean = False
    Dim bImpVales As Boolean = False
    Dim bsolcomodato As Boolean = False
    Dim bMaxMin As Boolean = False
    Dim bReporteEfectivo As Boolean = False
    Dim bReporteVales As Boolean = False
    Dim bEstadosEstacion As Boolean = False
    Dim bAddGastos As Boolean = False
    Dim bImportacionFacturas As Boolean = False
    Dim bautorcomodato As Boolean = False
    Dim bImpComodato As Boolean = False
    Dim bEstadosActuales As Boolean = False
    Dim bModAntCombust As Boolean = False
    Dim bCerrarVenta As Boolean = False
    Dim bConciliacionManual As Boolean = False
    Dim bEstadoConciliacion As Boolean = False
    Dim bAutorizacionCtaCliente As Boolean = False
    Dim bCentrosRemotos As Boolean = False
    Dim bfacturaVales As Boolean = False
    Dim bcorrecionDatos As Boolean = False
    Dim bpagosaFactura As Boolean = False
    Dim btransacciones As Boolean = False
    Dim bcobrosnocorte As Boolean = False
    Dim bcompensacion As Boolean = False
    Dim bdespachadores As Boolean = False
    Dim bAutorizarComodato As Boolean = False
    Dim bcortePuntos As Boolean = False
    Dim bcancelacionVentas As Boolean = False
    Dim bEstaEquipo As Boolean = False
    Dim bEstacionesRemotas As Boolean = False
    Dim bVerAutoriza As Boolean = False
    Dim bccliente As Boolean = False
    Dim bhistoricodoc As Boolean = False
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
                bCorteCaja = True
            Case "12"
                bconsultartransacciones = True
            Case "13"
                bautoservicio = True
            Case "14"
                bCentrosSelvoto = True
            Case "15"
                bCobros = True
            Case "31"
                bmanualmente = True
            Case "32"
                bconsultasSVentas = True
            Case "93"
                breimpresion = True
            Case "33"
                bcobrosEmpresas = True
            Case "34"
                bConsultarEmpresas = True
            Case "21"
                bconsultarConsumos = True
            Case "22"
                bcobrosRetroact = True
            Case "23"
                bAdmArt = True
            Case "24"
                bManualCliente = True
            Case "25"
                bConsultarIdentCombustible = True
            Case "41"
                bManualFactura = True
            Case "42"
                bMetodoDePago = True
            Case "43"
                bCancelarMP = True
            Case "44"
                bRegPrecio = True
            Case "69"
                bEstaEquipo = True
            Case "95"
                bReportesOp = True
            Case "53"
                bChPrecio = True
            Case "91"
                bMaxMin = True
            Case "101"
                bReporteEfectivo = True
            Case "139"
                bReporteVales = True
            Case "65"
                bEstadosEstacion = True
            Case "67"
                bAddGastos = True
            Case "111"
                bVales = True
            Case "112"
                bCrearVales = True
            Case "113"
                bImpVales = True
            Case "114"
                bsolcomodato = True
            Case "57"
                bautorcomodato = True
            Case "59"
                bImpComodato = True
            Case "61"
                bEstadosActuales = True
            Case "63"
                bModAntCombust = True
            Case "73"
                bCerrarVenta = True
            Case "75"
                bConciliacionManual = True
            Case "77"
                bEstadoConciliacion = True
            Case "79"
                bAutorizacionCtaCliente = True
            Case "133"
                bfacturaVales = True
            Case "131"
                bAutorizarComodato = True
            Case "135"
                bcortePuntos = True
            Case "137"
                bcancelacionVentas = True
            Case "99"
                bCentrosRemotos = True
            Case "81"
                bcorrecionDatos = True
            Case "83"
                bpagosaFactura = True
            Case "85"
                btransacciones = True
            Case "87"
                bcobrosnocorte = True
            Case "89"
                bcompensacion = True
            Case "130"
                bdespachadores = True
            Case "127"
                bVerAutoriza = True
            Case "129"
                bccliente = True
            Case "150"
                bhistoricodoc = True
            Case "107"
                bImportacionFacturas = True

        End Select
    End While
    Dr.Close()
    cadena = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
    cmd.CommandText = cadena
    Dr = cmd.ExecuteReader
    While Dr.Read
        If Dr("Opcion") = "1" Then
            Cortes = "1"
            Session("cortesPC") = "1"
        Else
            Cortes = "0"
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
            bModoDespacho = False
        Else
            bModoDespacho = True
        End If
    End While
    Dr.Close()


    Dim o_Item As String = ""
    cadena = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
    cmd.CommandText = cadena
    Dr = cmd.ExecuteReader
    While Dr.Read
        o_Item = o_Item + "aI(""text=" + Trim(Dr("Descripcion")) + ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" + Trim(Dr("NumCentro")) + ";"");"
        bEstacionesRemotas = True
    End While
    bConsultarCobros = True
    If bEstaEquipo = False And bReportesOp = False And bconsultartransacciones = True And bChPrecio = False And bsolcomodato = True Then
        bConsultarCobros = False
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
<% If bccliente = True Then %>
aI("image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;");
<% End If %>
aI("image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;");
<% If bhistoricodoc = True Or bCerrarVenta = True Or bAutorizacionCtaCliente = True Or bCentrosRemotos = True Or bfacturaVales = True Or bcorrecionDatos = True Or bpagosaFactura = True Or btransacciones = True Or bcobrosnocorte = True Or bcompensacion = True Then %>
aI("image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;");
<% End If
   If bCerrarVenta = True Or bConciliacionManual = True Or bEstadoConciliacion = True Or bAutorizacionCtaCliente = True Or bcorrecionDatos = True Or bpagosaFactura = True Or btransacciones = True Or bcobrosnocorte = True Or bcompensacion = True Then %>
aI("image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;");
<% End If %>
aI("showmenu=Vales;text=Vales;");
aI("showmenu=Modulos;text=Modulos;");
}

with(milonic=new menuname("Operacion")){
margin=3;
style=vertStyle;
top="offset=2";
<% If bautoservicio = True Then %>
aI("text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;");
<%  If bEstacionesRemotas = True Then %>
aI("text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;");
<%  End If %>
aI("text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;");
<%  If bEstacionesRemotas = True Then %>
aI("text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;");
<%  End If %>
aI("text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;");
<% End If
   If bcobrosnocorte = True Then %>
aI("text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;");
<% End If
   If btransacciones = True Then %>
aI("text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;");
<% End If
   If bImportacionFacturas = True Then %>
            aI("text=Ventas a Centros;url=/privivan/gasolinera/operacion/ventascentrosradec/ventas_centros_red.aspx;");
<% End If
   If bAdmArt = True Then %>
            aI("text=Finalizar Vta. Centros;url=/privivan/gasolinera/operacion/ventascentrosradec/finalizar_venta_centros.aspx;");
<% End If
   If bChPrecio = True And Cortes = "0" Then %>

        aI("text=Corte de Caja;url=/privivan/gasolinera/consultas/cortecaja/corte_caja.aspx?idenvalidar=;");
<% End If
   If bChPrecio = True And Cortes = "1" Then %>

        aI("text=Corte de Caja por PC;url=/privivan/gasolinera/consultas/cortecaja/corte_caja_por_pc.aspx?idenvalidar=;");
<% End If
   If bReporteEfectivo = True Then %>
aI("text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;");
<% End If
   If bReporteVales = True Then %>
aI("text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;");
<% End If
   If bVerAutoriza = True Then %>
            aI("text=Consultar Identificadores;url=/privivan/gasolinera/operacion/identificadores/consultar_identificadores.aspx;");
<% End If
   If bEstadosEstacion = True Then %>
aI("text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;");
<% End If
   If bChPrecio = True And bModoDespacho Then %>
aI("text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;");
<% End If
   If bAddGastos = True And bAddGastos = False Then %>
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
<% If bautorcomodato = True Then %>
aI("image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;");
<% End If
   If bImpComodato = True Then %>
aI("image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;");
aI("text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;");
<%= o_Item %>
aI("text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;");
aI("text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;");
<% End If
   If bEstadosActuales = True Then %>
aI("text=Listados;url=/privivan/reportes/listados/listados.aspx;");
<% End If
   If bcancelacionVentas = True Then %>
aI("text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;");
<% End If
   If bcompensacion = True Then %>
aI("image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;");
<% End If %>
}

with(milonic=new menuname("Facturacion")){
margin=3;
style=vertStyle;
top="offset=2";
<% If bAutorizacionCtaCliente = True Then %>
aI("text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;");
<% End If
   If bCentrosRemotos = True Then %>
aI("text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;");
<% End If
   If bhistoricodoc = True Then %>
aI("text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;");
<% End If
   If bImpComodato = True Then %>
aI("text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;");
<% End If
   If bpagosaFactura = True Then %>
aI("text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;");
<% End If
   If bcobrosnocorte = True Then %>
	aI("text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;");
<% End If
   If bCerrarVenta = True Or bConciliacionManual = True Or bEstadoConciliacion = True Or bAutorizacionCtaCliente = True Or bCentrosRemotos = True Or bcorrecionDatos = True Or bpagosaFactura = True Or btransacciones = True Or bcobrosnocorte = True Or bcompensacion = True Then %>

<% End If
   If bcorrecionDatos = True Then %>
aI("text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;");
<% End If %>
}

with(milonic=new menuname("Facturacion Empresas")){
margin=3;
style=vertStyle;
top="offset=2";
<% If bEstadoConciliacion = True Then %>
            aI("text=Factura Contado;url=/privivan/facturacion/listar_empresas_con_identificador_factura.aspx?opcion=6;");
            aI("text=Factura Mensual;url=/privivan/facturacion/listar_empresas_que_usan_identificador_facturas.aspx;");
<% End If
   If bConciliacionManual = True Then %>
aI("text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;");
aI("text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;");
<% End If
   If bCerrarVenta = True Then %>
aI("text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;");
<% End If
   If bCerrarVenta = True Or bEstadoConciliacion = True Then %>
aI("text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;");
<% End If %>
}

with(milonic=new menuname("Vales")){
margin=3;
style=vertStyle;
top="offset=2";
<% If bAutorizarComodato = True Or bfacturaVales = True Or bcortePuntos = True Or bcancelacionVentas = True Then %>
aI("text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;");
<% End If
   If bAutorizarComodato = True Then %>
aI("text=Crear Vales;url=/privivan/vales/crear_vales.aspx;");
<% End If
   If bAutorizarComodato = True Then %>
aI("text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;");
<% End If
   If bfacturaVales = True Then %>
aI("text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;");
<% End If
   If bcortePuntos = True Then %>
aI("text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;");
<% End If
   If bcancelacionVentas = True Then %>
aI("text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;");
<% End If
   If bcancelacionVentas = True Then %>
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
