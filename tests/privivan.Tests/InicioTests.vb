Imports System.Linq
Imports System.Text.RegularExpressions
Imports Xunit

' Entrada de una estación de trabajo por el programa terminal y las páginas de inicio, por HTTP contra el
' programa en marcha (test.sh lo arranca con ./start.sh).
Public Class InicioTests

    <Fact>
    Public Sub AdministradorEntraYVeSusMenus()
        Dim n = Navegador.Administrador()
        Assert.EndsWith("/privivan/selvoto_operacion.aspx", New Uri(n.Url).AbsolutePath)
        Assert.Contains("url=/privivan/vales/crear_vales.aspx", n.Html)
        Assert.Contains("url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx", n.Abrir("/privivan/selvoto_configuracion.aspx"))
    End Sub

    <Fact>
    Public Sub EntradaRechazadaPorIniciarSession()
        Dim n As New Navegador
        Assert.Contains("-2 NO ES UN ADAPTADOR", n.Abrir(Navegador.Entrada("0000000000000077", "1000000000000001", "PC1")))
        ' Estación sin registrar y un usuario sin la opción 91.
        Assert.Contains("03 ESTA ESTACION DE TRABAJO NO ESTA DADA DE ALTA", n.Abrir(Navegador.Entrada("0000000000000181", "2000000000000002", "PC9")))
    End Sub

    <Fact>
    Public Sub UsuarioDeCovesEntraConSuClave()
        Dim n As New Navegador
        Assert.Contains(">-1</span>", n.Abrir("/privivan/selvoto.aspx?SobreNombre=COVES&Clave=otra&NumEs=1"))
        Dim Cliente As New System.Net.Http.HttpClient(New System.Net.Http.HttpClientHandler With {.AllowAutoRedirect = False})
        Dim Respuesta = Cliente.GetAsync(Navegador.Base & "/privivan/selvoto.aspx?SobreNombre=COVES&Clave=coves&NumEs=1").Result
        Assert.Contains("reportes_personalizados.aspx?NumEs=1", Respuesta.Headers.Location.ToString)
    End Sub

    ' Las entradas escritas en los menús (donde estaba el recurso que falta) llevan a páginas que responden:
    ' desde el inicio, sus Módulos (catálogos y configuración) y el portal remoto de una empresa.
    <Fact>
    Public Sub EntradasDeLosMenusLlevanASusPaginas()
        Dim n = Navegador.Administrador()
        Dim Menu = n.Html
        ' Los turnos y cortes según la estación corte por posición de carga (OpcionesEstacion, carácter 5) o no.
        If Menu.Contains("corte_turno_pc.aspx") Then
            Revisar(n, Menu, "gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo2 " &
                "gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo_exhibidores " &
                "gasolinera/administracion/corteturno/listar_despachadores_terminar_corte_masivo_sencillo " &
                "gasolinera/administracion/corteturno/corte_turno_pc gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc")
        Else
            Revisar(n, Menu, "gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte gasolinera/administracion/corteturno/listar_cortes_turno " &
                "gasolinera/administracion/corteturno/corte_turno1 gasolinera/administracion/corteturno/listar_cortes_turno_zonas " &
                "gasolinera/administracion/corteturno/listar_cortes_turno_edicion")
        End If
        Revisar(n, Menu, "gasolinera/operacion/cancelarnotas/cancelar_movimientos gasolinera/operacion/cancelarnotas/cancelar_movimientos_masivo " &
            "gasolinera/operacion/ventascombustibles/ventas_manuales_contado gasolinera/operacion/puntoventa/punto_venta_aceites " &
            "gasolinera/operacion/mododedespacho/mododedespacho " &
            "gasolinera/operacion/capturadatosextra/captura_datos_extra facturacion/mantenimiento_facturas/listar_solo_facturas " &
            "facturacion/mantenimiento_facturas/estatus_factura_electronica facturacion/series/series_facturas " &
            "facturacion/factura_mensual/factura_mensual_nofacturado gasolinera/operacion/cancelarnotas/cancelar_notas facturacion/listar_empresas_factura.aspx?opcion=6 " &
            "facturacion/cobrar1porciento/cobrar1porciento gasolinera/consultas/movimientos/selvoto_movimientos " &
            "gasolinera/consultas/movimientos/movimientos_visual gasolinera/consultas/movimientos/selvoto_movimiento " &
            "gasolinera/consultas/identificadores/identificadores selvoto.asp selvoto_configuracion")
        Revisar(n, n.Abrir("/privivan/selvoto.asp"), "gasolinera/administracion/productos/listar_productos selvoto_operacion")
        Menu = n.Abrir("/privivan/selvoto_configuracion.aspx")
        Revisar(n, Menu, "gasolinera/operacion/exportarventaspagoelectronico/exportar_ventas_pago_electronico comunes/bitacora comunes/sql conexiones comunes/subir_vellaro0 gasolinera/configuracion/estacionservicio/estacionservicio " &
            "gasolinera/configuracion/estaciontrabajo/listar_estaciones_trabajo gasolinera/configuracion/kioscos/listar_kioscos " &
            "gasolinera/configuracion/zonasgasolinera/listar_zonas gasolinera/configuracion/vf/listar_vf gasolinera/configuracion/procesos/listar_procesos " &
            "gasolinera/configuracion/TipoTransaccionPagoElectronico/tipo_transaccion_pago_electronico gasolinera/configuracion/tipocambio/tipo_cambio " &
            "facturacion/formatos/formato_factura selvoto_configuracion_detalles_de_cortes gasolinera/configuracion/tipoventas/tipo_ventas " &
            "gasolinera/configuracion/favoritos/favoritos_configuracion gasolinera/configuracion/exhibidoresproductos/listar_exhibidores " &
            "gasolinera/configuracion/identificadores/liberar_chipst reportes/reportespersonalizados/listar_formatos_reportes " &
            "reportes/reportespersonalizados/nuevo_reporte_SQL reportes/reportespersonalizados/nuevo_reporte_personalizado3 " &
            "reportes/reportespersonalizados/sincronziar_reportes_bd reportes/texto/formatos_texto/modifica_formato " &
            "facturacion/series/series_facturas_configuracion vales/formatos/formatos")
        Revisar(n, n.Abrir("/privivan/comunes/menu_arriba_configuracion.aspx"), "comunes/bitacora vales/formatos/formatos")
        ' La empresa del portal de db/16_remoto.sql entra con su RFC y su código; la entrada de kilometraje lleva su nombre.
        n = New Navegador
        n.Abrir("/privivan/remoto/selvoto_remoto.aspx?nada=0&Bandera=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CRFC", "TRE160101AB1"}, {"CCodAccesoRem", "R16CLAVE"}})
        Assert.Contains("aI(""text=Odometro;url=/privivan/remoto/kilometrajeremoto/kilometraje_remoto.aspx;"");", n.Html)
        Revisar(n, n.Html, "remoto/empresasremoto/consulta_empresa_remoto remoto/reportesremoto/reportes_remoto " &
            "remoto/vehiculosremoto/presupuesto_vehiculo_remoto remoto/kilometrajeremoto/kilometraje_remoto")
    End Sub

    ' Las páginas compiladas escriben las líneas aI(...) de su menú dentro de un guion (comunes/menu.asp), no como texto.
    <Fact>
    Public Sub MenusDeLasPaginasCompiladasCorrenComoGuion()
        Dim n = Navegador.Administrador()
        For Each Pagina In ("gasolinera/configuracion/zonasgasolinera/listar_zonas gasolinera/configuracion/kioscos/alta_kiosco " &
                "gasolinera/configuracion/estacionservicio/estacionservicio gasolinera/configuracion/vf/listar_vf " &
                "gasolinera/consultas/identificadores/identificadores vales/caducar_vales empresas/alta_empresa " &
                "gasolinera/administracion/productos/entradas_salidas gasolinera/operacion/despachadoresenPC/despachadoresenPC").Split(" "c)
            Dim Html = n.Abrir("/privivan/" & Pagina & ".aspx")
            Assert.Contains("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>", Html)
            Assert.Contains("aI(""", Html)
            Assert.DoesNotContain("aI(", Regex.Replace(Html, "<script[^>]*>.*?</script>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase))
        Next
    End Sub

    ' Cada página (ruta bajo /privivan/, .aspx si no trae otra) está en el menú y responde (no 404).
    Private Shared Sub Revisar(ByVal n As Navegador, ByVal Menu As String, ByVal Paginas As String)
        For Each Pagina In Paginas.Split(" "c)
            Dim Url = "/privivan/" & Pagina & If(Pagina.Contains("."), "", ".aspx")
            Assert.Contains("url=" & Url & ";", Menu)
            Assert.NotEqual(Net.HttpStatusCode.NotFound, n.Cliente.GetAsync(Navegador.Base & Url).Result.StatusCode)
        Next
    End Sub

    ' Una firma que no es la de la terminal, o un identificador sin usuario: las páginas de inicio lo muestran en la
    ' página de error (1200) con la respuesta de ObtenerIdentificador.
    <Fact>
    Public Sub EntradaConFirmaAjenaOIdentificadorSinUsuarioVaAlError1200()
        Dim n As New Navegador
        n.Abrir(Regex.Replace(Navegador.Entrada("0000000000000081", "1000000000000001", "PC1"), "Firma=\w+", "Firma=ABCD"))
        Assert.Contains("/privivan/comunes/error.aspx?back=0&err=1200", n.Url)
        Assert.Contains("04 NECESITA ENTRAR A EL SISTEMA POR MEDIO DE EL PROGRAMA TERMINAL VELLARO", n.Html)
        n = New Navegador
        n.Abrir(Navegador.Entrada("0000000000000081", "1000000000000099", "PC1"))
        Assert.Contains("err=1200&error=1000000000000099", n.Url)
        n.Abrir("/privivan/selvoto.asp")
        Assert.Contains("err=1200&error=1000000000000099", n.Url)
    End Sub

    ' Las páginas vuelven a /privivan/selvoto.aspx al cancelar o al negar un permiso: sigue al inicio con sus menús y
    ' mensajes; selvoto_configuracion abre comunes/mensajes.asp con los suyos. Un usuario sin las opciones 69 ni 91.
    <Fact>
    Public Sub PermisoNegadoVuelveAlInicioConSusMensajes()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/gasolinera/administracion/productos/compras_productos.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnCancelar")
        Assert.EndsWith("/privivan/selvoto_operacion.aspx", n.Url)
        Assert.Contains("aI(""", n.Html)
        n.Abrir("/privivan/usuarios/alta_usuario.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "3230000000000001"}, {"CNombre", "INES SIN PRODUCTOS"}, {"CSobreNombre", "INES"},
                 {"CDias", "5"}, {"CHoras", "0130"}, {"CClave", "x"}, {"OpcionesAut", "44"}, {"ProductosAut", "1"}}, "BtnAceptar")
        Dim u As New Navegador
        u.Abrir(Navegador.Entrada("0000000000000081", "3230000000000001", "PC1"))
        u.Abrir("/privivan/gasolinera/administracion/productos/consulta_productos.aspx")
        Assert.EndsWith("/privivan/selvoto_operacion.aspx?mensaje=1", u.Url)
        Assert.Contains("Privilegio Denegado: Consulta de Producto", u.Html)
        Assert.Contains("aI(""", u.Html)
        u.Abrir("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx")
        Dim Mensajes = u.Abrir("/privivan/comunes/mensajes.asp?" & Regex.Match(u.Html, "direccion=""([^""]*)""").Groups(1).Value)
        Assert.Contains("<p>Usuario no tiene Privilegios</p>", Mensajes)
        Assert.Contains("<p>Privilegio Denegado: Dispensarios</p>", Mensajes)
        ' Las listas niegan también una opción que no es de las suyas.
        For Each Pagina In {"/privivan/vehiculos/listar_vehiculos.aspx", "/privivan/usuarios/listar_usuarios.aspx", "/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx"}
            u.Abrir(Pagina & "?opcion=12")
            Assert.Contains("mensaje=1", u.Url)
        Next
    End Sub

    ' Imágenes de /privivan/design/ (en blanco): la pantalla de las bombas (control_pos_carga en captura_datos_extra) y el kiosco.
    <Fact>
    Public Sub ImagenesDeLaPantallaDeBombasYDelKiosco()
        Dim n = Navegador.Administrador()
        Dim Paginas = n.Abrir("/privivan/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx") & n.Abrir("/privivan/kiosco.aspx")
        Dim Imagenes = Regex.Matches(Paginas, "/privivan/design/[\w/.]+\.(?:gif|jpg|png|bmp)").Cast(Of Match).Select(Function(m) m.Value).Distinct.ToList
        Assert.Contains("/privivan/design/imagenes/numeros/0G.jpg", Imagenes)
        Assert.Contains("/privivan/design/GasPremia.gif", Imagenes)
        For Each Imagen In Imagenes
            Assert.StartsWith("image/", n.Cliente.GetAsync(Navegador.Base & Imagen).Result.Content.Headers.ContentType.MediaType)
        Next
    End Sub

End Class
