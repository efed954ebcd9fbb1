<%@ Page Language="vb" AutoEventWireup="false" AspCompat="true" Inherits="privivan.selvoto_configuracion" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<!--#include virtual = "/privivan/comunes/sql.aspx"-->
<%
	Dim Usuario As String = Session("idenvalidar")
	Dim conn As SqlConnection = Nothing
	Dim cmd As SqlCommand = New SqlCommand
	Dim rdr As SqlDataReader = Nothing
	Dim Connection As String = Application("Conexion")
	Dim Sentencia As String
	Dim ms As String
	Sentencia = ""
	ms = ""

	'-- banderas para los diferentes privilegios
	Dim opcion12, opcion95, turno_boo, opcion111, opcion112 As Boolean
	Dim opcion113, opcion114, opcion91, opcion107, opcion57 As Boolean
	Dim opcion59, opcion61, opcion63, opcion137, opcion130 As Boolean
	Dim opcion131, opcion69 As Boolean

	opcion12 = False
	opcion95 = False
	turno_boo = False
	opcion111 = False
	opcion112 = False
	opcion113 = False
	opcion114 = False
	opcion91 = False
	opcion107 = False
	opcion57 = False
	opcion59 = False
	opcion61 = False
	opcion63 = False
	opcion137 = False
	opcion130 = False
	opcion131 = False
	opcion69 = False

	conn = New SqlConnection(Connection)
	conn.Open()
	cmd.Connection = conn
	Sentencia = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
	cmd.CommandText = Sentencia
	cmd.Parameters.AddWithValue("@identificador", If(Usuario, ""))
	rdr = cmd.ExecuteReader()

	While rdr.Read()
		Select Case Convert.ToString(rdr("opcion"))
			Case "12"
				opcion12 = True
			Case "69"
				opcion69 = True
			Case "95"
				opcion95 = True
			Case "91"
				opcion91 = True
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
	rdr.Close()
	conn.Close()
%>
		<html><head><title>Selvoto Flotillas</title> 
		<meta http-equiv="Content-Language" content="es-mx">
		<meta http-equiv="Content-Type" content="text/html; charset=windows-1252">
		<script language="JavaScript" src="/privivan/comunes/obliga.aspx"></script>	
		<script language="javascript" src="/privivan/vales_impresos/qrcode.js"></script>	
		<script language="JavaScript" src="/privivan/comunes/scw.js"></script>
		<script language="JavaScript" src="/privivan/comunes/block.aspx"></script>
		<script language="JavaScript" src="/privivan/comunes/validaciones.aspx"></script>
		<script type="text/javascript" src="/privivan/comunes/javascripts_prueba/validaciones1.js"></script>
		<script language="JavaScript" src="/privivan/comunes/ajax.js"></script> 
		<script language="JavaScript" src="/privivan/comunes/menu.asp"></script>
		<style type="text/css">
body {margin-left:-10px;}
</style>
		<script language="JavaScript">
aI("image=/privivan/design/menu1/detallesuser.gif","text=Detalles del Usuario","url=/privivan/usuarios/detalles/detalle_usuario.aspx")

aI("showmenu=***** CONFIGURACIONES *****;text=***** CONFIGURACIONES *****;")
aI("text=Bitacora;url=/privivan/comunes/bitacora.aspx;");
aI("text=SQL;url=/privivan/comunes/sql.aspx;");
aI("text=Conexiones;url=/privivan/conexiones.aspx;");
aI("text=Subir Archivo;url=/privivan/comunes/subir_vellaro0.aspx;");
<%If opcion91 Then%>
aI("image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;");
aI("text=Estacion de Servicio;url=/privivan/gasolinera/configuracion/estacionservicio/estacionservicio.aspx;");
aI("text=Estaciones de Trabajo;url=/privivan/gasolinera/configuracion/estaciontrabajo/listar_estaciones_trabajo.aspx;");
aI("text=Kioscos;url=/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx;");
aI("text=Zonas;url=/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx;");
aI("text=Terminales VF;url=/privivan/gasolinera/configuracion/vf/listar_vf.aspx;");
aI("text=Procesos;url=/privivan/gasolinera/configuracion/procesos/listar_procesos.aspx;");
aI("text=Tipos de Transaccion de Pago Electronico;url=/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/tipo_transaccion_pago_electronico.aspx;");
aI("text=Exportar Ventas Pago Electronico;url=/privivan/gasolinera/operacion/exportarventaspagoelectronico/exportar_ventas_pago_electronico.aspx;");
aI("text=Tipo de Cambio;url=/privivan/gasolinera/configuracion/tipocambio/tipo_cambio.aspx;");
aI("text=Formato de Factura;url=/privivan/facturacion/formatos/formato_factura.aspx;");
aI("text=Detalles de Cortes;url=/privivan/selvoto_configuracion_detalles_de_cortes.aspx;");
aI("text=Tipos de Venta;url=/privivan/gasolinera/configuracion/tipoventas/tipo_ventas.aspx;");
aI("text=Favoritos;url=/privivan/gasolinera/configuracion/favoritos/favoritos_configuracion.aspx;");
aI("text=Exhibidores;url=/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx;");
aI("text=Liberar Chips;url=/privivan/gasolinera/configuracion/identificadores/liberar_chipst.aspx;");
<%End If%>
<%If opcion63 Then%>
aI("showmenu=Reportes;text=Reportes;");
aI("text=Formatos de Reportes;url=/privivan/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
aI("text=Nuevo Reporte SQL;url=/privivan/reportes/reportespersonalizados/nuevo_reporte_SQL.aspx;");
aI("text=Nuevo Reporte Personalizado;url=/privivan/reportes/reportespersonalizados/nuevo_reporte_personalizado3.aspx;");
aI("text=Sincronizar Reportes;url=/privivan/reportes/reportespersonalizados/sincronziar_reportes_bd.aspx;");
aI("text=Formatos de Texto;url=/privivan/reportes/texto/formatos_texto/modifica_formato.aspx;");
<%End If%>
aI("showmenu=Centros Selvoto;text=Centros Selvoto;");
<%If opcion91 Then%>
aI("showmenu=Facturacion;text=Facturacion;");
aI("text=Series de Facturas;url=/privivan/facturacion/series/series_facturas_configuracion.aspx;");
<%End If%>
<%If opcion137 Then%>
aI("showmenu=Vales;text=Vales;");
aI("text=Formatos de Vales;url=/privivan/vales/formatos/formatos.aspx;");
<%End If%>

aI("text=Accesos para Centros Selvoto;text=Accesos para Centros Selvoto;url=/privivan/usuarios/usuarios_rastreo_forzoso/usuarios_rastreo_forzoso.aspx")

<%If opcion113 Then%>
aI("image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;");
<%End If%>
<%If opcion111 Then%>
aI("image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;");
<%End If%>
<%If opcion114 Then%>
aI("image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;");
<%End If%>
<%If opcion113 Then%>
aI("image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;");
<%End If%>
<%If opcion113 Or opcion111 Or opcion114 Then%>
aI("text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;");
<%End If%>

aI("showmenu=SVASE;text=PVADE;")

aI("submenu=SVASE;image=/privivan/design/menu1/detallesuser.gif;text=Listado de Facturas Entregadas;url=/privivan/usuarios/auditoria/listar_auditoria.aspx")

<%If opcion95 Then%>
aI("text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;");
<%End If%>
<%If opcion12 Then%>
aI("text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;");
<%End If%>
<%If opcion112 Then%>
aI("submenu=mantenimiento;text=Solicitar Reactivacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=112;")
<%End If%>
<%If opcion91 Then%>
aI("submenu=SIASIS;text=Configuraión de Generar SIAS;url=/privivan/administracion/sias_generar_configuracion/alta_configuracion_sia.aspx")
<%End If%>
<%If opcion107 Then%>
aI("text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;");
aI("text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;");
<%End If%>

</script>
	</head>
	<body>
		<%If Request("mensaje") = "1" Then%><script language="javascript"> 
	var direccion,pag;
 	var xMax = screen.width, yMax = screen.height;
 	var xOffset = (xMax - 400)/2, yOffset = (yMax - 300)/2; 	
      direccion="mensaje1=<%=Session("mensaje1")%>&mensaje2=<%=Session("mensaje2")%>&mensaje3=<%=Session("mensaje3")%>&mensaje4=<%=Session("mensaje4")%>";
      pag=window.showModalDialog('/privivan/comunes/mensajes.asp?'+direccion,'message','dialogHeight: 290px; dialogWidth: 350px; dialogTop: 150px; dialogLeft: 150px; edge: Sunken; center: Yes; help: No; resizable: No; status: No;'); 
</script><%
			Session("mensaje1") = ""
			Session("mensaje2") = ""
			Session("mensaje3") = ""
			Session("mensaje4") = ""
		End If
		If Request("acercade") = "1" Then%>
		<script language="javascript" type="text/javascript">
			var xMax = screen.width, yMax = screen.height;
			var xOffset = (xMax - 410)/2, yOffset = (yMax - 300)/2; 
			pag=window.showModelessDialog("/privivan/comunes/acercade.asp","message","dialogHeight:220px;dialogWidth:400px;dialogTop:"+yOffset+"px;dialogLeft:"+xOffset+"px;edge:Raised;center:yes;help:no;resizable:yes;status:no");
		</script>
<%End If%><form id="forma" name="forma" runat="server">
			<input type="hidden" id="idenvalidar" name="idenvalidar" runat="server">
<input type="hidden" id="idenvalidar2" name="idenvalidar2" runat="server">
<input type="hidden" id="adaptador" name="adaptador" runat="server">
<input type="hidden" id="opcion" name="opcion" runat="server">
			<table width="100%" height="100%">
				<tr>
					<td align="middle"><img src="/privivan/design//SelvotoFlotillas.png" width="339"><br />
						<font size="5" color="#000099"><strong>Configuracion</strong></font></td>
				</tr>
			</table>
		</form>
	</body>
</html>
