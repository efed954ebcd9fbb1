Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Reportes: los de Crystal (el sustituto muestra el nombre del reporte, sus parámetros y sus datos) y los
' personalizados (paso 2 del asistente, selección con condiciones y el reporte), por HTTP contra el programa.
Public Class ReportesTests

    Private Const Personalizados As String = "/privivan/reportes/reportespersonalizados/"

    ' Una empresa de crédito nueva con un cargo del monto dado (alta_empresa y abono_cargo_empresa).
    Private Shared Function EmpresaConCargo(ByVal n As Navegador, ByVal Monto As String) As String
        Dim Sig = "R" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig},
                 {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", Monto}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        Return Sig
    End Function

    <Fact>
    Public Sub ReportePersonalizadoDelAsistenteCorreConSusCondiciones()
        Dim n = Navegador.Administrador()
        Dim Sig1 = EmpresaConCargo(n, "150"), Sig2 = EmpresaConCargo(n, "70")
        Dim Proc = "RPCargos" & DateTime.Now.Ticks.ToString
        Dim Texto = "CREATE PROCEDURE dbo." & Proc & " (@FechaInicial datetime, @FechaFinal datetime)AS" & vbCrLf &
            "Select TEmpresas.Siglas, Sum(TMovs.Monto) as Cargos Into dbo.TMovsReportes From TMovs, TEmpresas" &
            " Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TMovs.TipoMov = 1 and TMovs.Fecha Between @FechaInicial and @FechaFinal Group by TEmpresas.Siglas" & vbCrLf &
            "Select Sum(Cargos) as Total Into dbo.TMovsReportesSuma From dbo.TMovsReportes"
        ' El formato sembrado ya trae su procedimiento: la selección muestra sus condiciones.
        Assert.Contains("FECHAINICIAL", n.Abrir(Personalizados & "reportes_personalizados.aspx"))
        ' Paso 2: un texto que no es el del procedimiento del formato se rechaza; el correcto se crea.
        n.Abrir(Personalizados & "nuevo_reporte_SQL.aspx?NumFormatoReporte=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CProcedimiento", Proc}, {"CProcedimientoDetalle", "CREATE PROCEDURE dbo.Otro AS Select 1"}}, "BtnAceptar")
        Assert.Contains("no es el mismo", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CProcedimiento", Proc}, {"CProcedimientoDetalle", Texto}}, "BtnAceptar")
        Assert.Contains("listar_formatos_reportes.aspx", n.Url)
        Assert.Contains("Cargos por Empresa", n.Html)
        ' Selección: las condiciones salen de los parámetros del procedimiento; Aceptar abre el reporte.
        n.Abrir(Personalizados & "reportes_personalizados.aspx")
        Dim Hoy = Date.Today.ToString("dd/MM/yyyy")
        n.Enviar(New Dictionary(Of String, String) From {{"Condicion_reporte1$CFecha", Hoy}, {"Condicion_reporte1$CHora", "0000"},
                 {"Condicion_reporte2$CFecha", Hoy}, {"Condicion_reporte2$CHora", "2359"}}, "BtnAceptar")
        Dim Ventana = Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value
        Assert.Contains("FECHAINICIAL=" & Net.WebUtility.UrlEncode(Hoy), Ventana, StringComparison.OrdinalIgnoreCase)
        n.Abrir(Regex.Unescape(Ventana).Replace(" ", "%20"))
        Assert.Matches(Sig1 & "</td><td>150", n.Html)
        Assert.Matches(Sig2 & "</td><td>70", n.Html)
    End Sub
    ' Gráfica de un formato: su procedimiento (escrito en el paso 2) deja x, y en TMovsReportes; la página exporta el PDF
    ' de la gráfica con esos puntos.
    <Fact>
    Public Sub ReportePersonalizadoGraficaExportaSusPuntos()
        Dim n = Navegador.Administrador(), Hoy = Date.Today.ToString("dd/MM/yyyy")
        Dim Sig = EmpresaConCargo(n, "90"), Proc = "RPGrafica" & DateTime.Now.Ticks.ToString
        n.Abrir(Personalizados & "nuevo_reporte_SQL.aspx?NumFormatoReporte=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CProcedimiento", Proc}, {"CProcedimientoDetalle", "CREATE PROCEDURE dbo." & Proc & " (@FechaInicial datetime, @FechaFinal datetime)AS" & vbCrLf &
                 "Select TEmpresas.Siglas as x, Sum(TMovs.Monto) as y Into dbo.TMovsReportes From TMovs, TEmpresas Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TMovs.TipoMov = 1 and TMovs.Fecha Between @FechaInicial and @FechaFinal Group by TEmpresas.Siglas"}}, "BtnAceptar")
        n.Abrir(Personalizados & "reportes_personalizados.aspx")
        Dim Pdf = Function() Regex.Match(n.Abrir(Personalizados & "reporte_personalizado_g.aspx?TipoReporte=1&FECHAINICIAL=" & Hoy & "&FECHAFINAL=" & Hoy & "%2023:59"), "data='(/privivan/temporales/Reporte_Personalizado_G_\w+\.pdf)'").Groups(1).Value
        Dim Primero = Pdf()
        Assert.Contains(Sig, n.Abrir(Primero))
        Assert.NotEqual(Primero, Pdf())
    End Sub

    ' Sincronizar: los formatos SQL y sus procedimientos pasan a otra base; la segunda vista los lista allá.
    <Fact>
    Public Sub SincronizarCopiaLosFormatosAOtraBase()
        Dim n = Navegador.Administrador(), Pagina = Personalizados & "sincronziar_reportes_bd.aspx?BD=Sinc" & DateTime.Now.Ticks.ToString
        Assert.Contains("RECIEN SE ACABA DE CREAR LA TABLA", n.Abrir(Pagina))
        n.Enviar(New Dictionary(Of String, String), "BtnSincronizar")
        Assert.Contains("SINCRONIZACION TERMINADA", n.Html)
        Assert.Equal(2, Regex.Matches(n.Abrir(Pagina), ">Cargos por Empresa\s*</td>").Count)
    End Sub

    ' Las líneas del menú de configuración (aI(...)) de sincronizar y del reporte SQL nuevo corren como guion, no se ven como texto.
    <Fact>
    Public Sub MenuDeConfiguracionDeSincronizarYDelReporteSQL()
        Dim n = Navegador.Administrador()
        For Each Pagina In {"sincronziar_reportes_bd.aspx", "nuevo_reporte_SQL.aspx"}
            Dim Html = n.Abrir(Personalizados & Pagina)
            Assert.Contains("aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");", Html)
            Assert.DoesNotContain("aI(", Regex.Replace(Html, "<script[^>]*>.*?</script>", "", RegexOptions.Singleline))
        Next
    End Sub

    ' Formato de archivo de texto (el sembrado): se cambian su nombre y sus columnas (las opciones elegidas de la lista).
    <Fact>
    Public Sub FormatoDeTextoGuardaNombreYColumnas()
        Dim n = Navegador.Administrador(), Pagina = "/privivan/reportes/texto/formatos_texto/modifica_formato.aspx?NumFormato=1"
        Dim Nombre = "MOVS " & DateTime.Now.Ticks.ToString
        Assert.Contains("<option value=""[MOV.Fecha,16,0/]""", n.Abrir(Pagina))
        n.Enviar(New Dictionary(Of String, String) From {{"CNombre", Nombre}, {"Columnas", "[MOV.Fecha,16,0/],[MOV.Volumen,10,2/]"}}, "BtnAceptar")
        Assert.Contains("listar_formatos_texto.aspx", n.Url)
        Dim Html = n.Abrir(Pagina)
        Assert.Contains("value=""" & Nombre & """", Html)
        Assert.Matches("<option value=""\[MOV.Fecha,16,0/\]"">[^<]*</option>\s*<option value=""\[MOV.Volumen,10,2/\]"">", Html)
    End Sub

    ' Paso 3 del asistente de columnas (formato sembrado 2): las casillas marcadas quedan como sumada / ordenada.
    <Fact>
    Public Sub Paso3MarcaColumnasSumadasYOrdenadas()
        Dim n = Navegador.Administrador(), Pagina = Personalizados & "nuevo_reporte_personalizado3.aspx?NumFormatoReporte=2"
        Assert.Contains("TMovs.Fecha", n.Abrir(Pagina))
        n.Enviar(New Dictionary(Of String, String) From {{"DatosColumnas$ctl01$chkSumarizada", "on"}, {"DatosColumnas$ctl02$chkOrdenado", "on"}}, "BtnAceptar")
        Assert.Contains("nuevo_reporte_personalizado5.aspx?NumFormatoReporte=2", n.Url)
        Dim Html = n.Abrir(Pagina)
        Assert.Matches("name=""DatosColumnas\$ctl01\$chkSumarizada"" checked", Html)
        Assert.Matches("name=""DatosColumnas\$ctl02\$chkOrdenado"" checked", Html)
    End Sub

    ' Reporte de gasolinera "Cargos vs Abonos" entre dos fechas: los cargos de dos empresas nuevas entran en su total;
    ' la cartera de clientes corre ReporteCredito; las ventas por empresas en archivo se descargan (wfm.dll).
    <Fact>
    Public Sub ReporteDeGasolineraTotalizaLosCargosEntreDosFechas()
        Dim n = Navegador.Administrador(), Hoy = Date.Today.ToString("dd/MM/yyyy")
        Dim Reporte = "/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?NumEs=1&TipoCargoAbono=1&CargosYAbonos=0,1&TipoReporte=13&FechaInicial=" & Hoy & "&FechaFinal=" & Hoy & "%2023:59"
        Dim Total = Function() CDec(Regex.Match(n.Abrir(Reporte), "TotalCargos</th><td>\$([\d,.]+)").Groups(1).Value)
        Dim Antes = Total()
        EmpresaConCargo(n, "150") : EmpresaConCargo(n, "70")
        Assert.True(Total() - Antes >= 220)
        ' Una vuelta del visor (al paginar) pasa los mismos totales al reporte.
        Dim Cargos = Regex.Match(n.Abrir(Reporte), "TotalCargos</th><td>\$[\d,.]+<").Value
        Assert.Contains(Cargos, n.Enviar(New Dictionary(Of String, String)))
        Dim Descarga = Regex.Match(n.Abrir(Reporte.Replace("TipoReporte=13", "TipoReporte=0&Archivo=1")), "location='([^']+)'").Groups(1).Value
        Assert.Contains("Fecha              ,Folio  ,Vehiculo", n.Abrir(Descarga))
        Assert.Contains("Relacion_Creditos.rpt", n.Abrir("/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?NumEs=1&TipoReporte=5&FechaHasta=" & Hoy))
        ' Estados de cuenta (23) con la lista de tipos de empresa de siempre (1,2).
        Assert.Contains("TipoEmpresa</th><td>1, 2<", n.Abrir("/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?NumEs=1&TipoReporte=23&FechaInicial=" & Hoy & "&FechaFinal=" & Hoy & "%2023:59"))
    End Sub

    ' Ventas por empresas en archivo de texto: la página escribe un MovimientosGasolinera_*.txt propio (con el FileSystemObject
    ' del programa) y lo pasa a su programa de archivos.
    <Fact>
    Public Sub ReporteDeGasolineraEnArchivoDeTexto()
        Dim n = Navegador.Administrador(), Hoy = Date.Today.ToString("dd/MM/yyyy")
        Dim Descarga = Regex.Match(n.Abrir("/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?NumEs=1&TipoReporte=0&Archivo=1&FechaInicial=" & Hoy & "&FechaFinal=" & Hoy & "%2023:59"), "location='([^']+)'").Groups(1).Value
        Assert.Contains("wfm.dll/Archivo?archivo=", Descarga)
        Assert.Contains("Fecha              ,Folio  ,Vehiculo", n.Abrir(Descarga))
    End Sub

    ' Reportes de empresa: el de cargos pasa sus totales al reporte; el de movimientos para Excel los muestra en la página.
    <Fact>
    Public Sub ReporteDeEmpresaMuestraSusCargosYMovimientos()
        Dim n = Navegador.Administrador(), Hoy = Date.Today.ToString("dd/MM/yyyy")
        Dim Sig = EmpresaConCargo(n, "150")
        Dim Num = Regex.Match(n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13"), "<td>(\d+)</td><td>\d+</td><td>" & Sig & "</td>").Groups(1).Value
        Dim Reporte = "/privivan/reportes/repempresas/reporte_empresa.aspx?NumEs=1&Detallado=1&NumEmpresa=" & Num & "&FechaInicial=" & Hoy & "&FechaFinal=" & Hoy & "%2023:59&TipoReporte="
        Dim Html = n.Abrir(Reporte & "5")
        Assert.Contains("repcargo.rpt", Html)
        Assert.Contains("TotalCargos</th><td>$150.00", Html)
        Html = n.Abrir(Reporte & "13")
        Assert.Contains("Empresa " & Sig, Html)
        Assert.Matches("Cargo</td><td>[\d.]+</td><td>150", Html)
        ' Las ventas de productos de FLOORI (empresa 4 de db/, el 01/06/2025) cuentan una vez en los consumos y los movimientos.
        Html = n.Abrir(Reporte.Replace("NumEmpresa=" & Num, "NumEmpresa=4").Replace(Hoy, "01/06/2025") & "13")
        Dim Valor = Function(Id As String) Decimal.Parse(Regex.Match(Html, "id=""" & Id & """[^>]*>([^<]*)<").Groups(1).Value.Replace("$", "").Replace(",", ""), Globalization.CultureInfo.InvariantCulture)
        Assert.NotEqual(0D, Valor("LTVentas"))
        Assert.Equal(Valor("LTConsumos"), Valor("LTConsumosT"))
        Assert.Equal(Valor("LTAbonos") - Valor("LTConsumos"), Valor("LTMovimientos"))
        ' La exportación a texto (10) toma el tipo de cada campo de su formato de syscolumns / systypes; el archivo se descarga.
        Dim Archivo = Regex.Match(n.Abrir(Reporte & "10&NumFormato=1&TipoMovTexto=1"), "location='(/privivan/radecexe/wfm\.dll/Archivo\?archivo=[^']+)'").Groups(1).Value
        Assert.Contains(Date.Today.ToString("yyyy-MM-dd"), n.Abrir(Archivo))
        ' El formato de columnas sembrado (tabla TMovs) en la ventana que abre el portal de la empresa: sus movimientos.
        Assert.Matches(Sig & "\s*</td><td>" & Hoy & " [\d:]+</td><td>150\.0000<", n.Abrir(Personalizados & "reporte_personalizado.aspx?NumEmpresa=" & Num & "&NumEs=1&TipoReporte=2"))
    End Sub

    ' Un centro nuevo (de una empresa nueva) con IPClientes 127.0.0.1:8737, donde IniciarCentro arranca stubs/centro.
    Private Shared Function AltaCentro(ByVal n As Navegador) As String
        Dim Sig = EmpresaConCargo(n, "10"), Numero = New Random().Next(30001, 60000).ToString
        n.Abrir("/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx")
        Dim Empresa = Regex.Match(n.Html, "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "CENTRO " & Sig}, {"CNumCentro", Numero}, {"CIP", "127.0.0.1"},
                 {"CPuerto", "8737"}, {"CIpClientes", "127.0.0.1:8737"}, {"CNumEmpresa", Empresa}, {"CIPPrincipal", "127.0.0.1"}, {"CPrioridad", "1"}}, "BtnAceptar")
        Return Numero
    End Function

    ' Reportes especiales: el selector abre el visor con el centro elegido; el visor pide las ventas al centro
    ' (stubs/centro en 127.0.0.1:8737, el IPClientes del centro) y muestra su reporte con las fechas.
    <Fact>
    Public Sub ReporteEspecialPideLasVentasAlCentroElegido()
        Dim n = Navegador.Administrador(), Hoy = Date.Today.ToString("dd/MM/yyyy")
        Dim Numero = AltaCentro(n), Centro = CentrosTests.IniciarCentro("8737")
        Try
            n.Abrir("/privivan/reportes/reportesespeciales/reportes_especiales.aspx")
            n.Enviar(New Dictionary(Of String, String) From {{"ddNumCentro", Numero}, {"CFechaInicial", Hoy}, {"CHoraInicial", "0000"},
                     {"CFechaFinal", Hoy}, {"CHoraFinal", "2359"}}, "BtnAceptar")
            Dim Ventana = Regex.Unescape(Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value)
            Assert.Contains("NumCentro=" & Numero, Ventana)
            Dim Html = n.Abrir(Ventana)
            Assert.Contains("RPVentasDesglosado.rpt", Html)
            Assert.Contains(Hoy, Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    ' Reporte especial a Excel y a texto: ventas a dos empresas del centro (por sus servicios); el selector, con los
    ' datos de la póliza, abre el visor, que copia las ventas del centro y escribe el archivo desglosado que se descarga.
    <Fact>
    Public Sub ReporteEspecialExcelYTextoDesglosaLasVentasDelCentro()
        Dim n = Navegador.Administrador(), Hoy = Date.Today.ToString("dd/MM/yyyy")
        Dim Numero = AltaCentro(n), Centro = CentrosTests.IniciarCentro("8737")
        Try
            For Each Cliente In {"CLIENTE A", "CLIENTE B"}
                n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles_centro_WS.aspx?NumCentro=" & Numero)
                n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Cliente}}, "BtnBuscar")
                n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "1"}, {"__EVENTTARGET", "CProducto"}})
                n.Enviar(New Dictionary(Of String, String) From {{"CMonto", If(Cliente = "CLIENTE A", "200", "60")}, {"CDescripcion", "Venta"}}, "BtnAceptar")
            Next
            ' Facturadores de ingresos a Excel: las dos empresas; movimientos de caja de las de crédito a texto: sólo la A
            ' (CENA, de crédito en el centro).
            Dim Archivo = Function(Tipo As String, Salida As String, Fecha As String)
                              n.Abrir("/privivan/reportes/reportesespeciales/reportes_especiales.aspx")
                              n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", Tipo}})
                              n.Enviar(New Dictionary(Of String, String) From {{"rbOpcionesImpresion", Salida}})
                              n.Enviar(New Dictionary(Of String, String) From {{"ddNumCentro", Numero}, {"CFechaInicial", Fecha}, {"CFechaFinal", Fecha}, {"ddTipoEmpresa", "2"},
                                       {"txtNumPoliza", "7"}, {"txtConceptoPoliza", "VENTAS DEL DIA"}, {"txtFechaPoliza", Hoy}}, "BtnAceptar")
                              Assert.Contains("EL REPORTE YA FUE GENERADO", n.Abrir(Regex.Unescape(Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value)))
                              Return n.Enviar(New Dictionary(Of String, String), "btnDescargaArchivo")
                          End Function
            Dim Excel = Archivo("0", "3", Hoy)
            Assert.Contains(Hoy & vbTab & "Ig" & vbTab & "7" & vbTab & "VENTAS DEL DIA" & vbTab & "CENA" & vbTab & "CLIENTE A DEL CENTRO" & vbTab & "1" & vbTab & "10" & vbTab & "200", Excel)
            Assert.Contains("CENB" & vbTab & "CLIENTE B DEL CENTRO" & vbTab & "1" & vbTab & "3" & vbTab & "60", Excel)
            Dim Texto = Archivo("1", "4", Hoy)
            Assert.Contains("Dr" & vbTab & "7" & vbTab & "VENTAS DEL DIA" & vbTab & "CENA" & vbTab & "CLIENTE A DEL CENTRO" & vbTab & "1" & vbTab & "10" & vbTab & "200", Texto)
            Assert.DoesNotContain("CENB", Texto)
            ' Un intervalo sin ventas: el archivo se genera vacío.
            Assert.Equal("", Archivo("0", "3", "01/01/2020").Trim)
        Finally
            Centro.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ListadoDeEmpresasMuestraSuReporteYTipos()
        Dim Html = Navegador.Administrador().Abrir("/privivan/reportes/listados/listado.aspx?NumEs=1&TipoReporte=0&Detallado=1&TipoEmpresa=1,2")
        Assert.Contains("listado_empresas.rpt", Html)
        Assert.Matches("TipoEmpresa</th><td>1, 2", Html)
    End Sub

    <Fact>
    Public Sub ReporteDeFacturasDiariasMuestraSuReporteYFechas()
        Dim Html = Navegador.Administrador().Abrir("/privivan/reportes/facturas/reporte_facturas.aspx?NumEs=1&TipoReporte=1&Orden=2&TTFactura=1,2,&FechaInicial=01/12/2026&FechaFinal=31/12/2026")
        Assert.Contains("Facturas_Diarias_OrdenFacturas.rpt", Html)
        Assert.Matches("FechaFinal</th><td>31/12/2026", Html)
    End Sub

    ' La ventana que abre un selector de reportes (su window.open), ya abierta; "" si no abrió ninguna.
    Private Shared Function Ventana(ByVal n As Navegador) As String
        Dim Url = Regex.Unescape(Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value)
        Return If(Url = "", "", n.Abrir(Url.Replace(" ", "%20")))
    End Function

    ' Selector de reportes de vales: vales en tránsito de las empresas de una nueva; una fecha imposible no abre el visor.
    <Fact>
    Public Sub ReportesValesAbreElVisorConLasEmpresasElegidas()
        Dim n = Navegador.Administrador(), Sig = EmpresaConCargo(n, "10"), Pagina = "/privivan/reportes/repvales/reportes_vales.aspx"
        n.Abrir(Pagina)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "3"}, {"CFechaInicial", "31/31/2026"}}, "BtnAceptar")
        Assert.Contains("alert(""Fecha no valida"")", n.Html)
        Assert.Equal("", Ventana(n))
        n.Abrir(Pagina)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "3"}, {"CValeFinal", "50"}, {"CEmpresaInicial", Sig}, {"CEmpresaFinal", Sig}}, "BtnAceptar")
        Dim Html = Ventana(n)
        Assert.Contains("vales_transito.rpt", Html)
        Assert.Contains("EmpresaInicial</th><td>" & Sig, Html)
        Assert.Contains("ValeFinal</th><td>50", Html)
    End Sub

    ' Selector de reportes de facturas: facturas vencidas de una empresa nueva; un número de clientes no numérico se rechaza.
    <Fact>
    Public Sub ReportesFacturasAbreLasVencidasDeLaEmpresa()
        Dim n = Navegador.Administrador(), Sig = EmpresaConCargo(n, "10")
        Dim Num = Regex.Match(n.Abrir("/privivan/reportes/facturas/reportes_facturas.aspx"), "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "3"}, {"CConsumio", "x"}}, "BtnAceptar")
        Assert.Contains("alert(""Numero no valido"")", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "2"}, {"CConsumio", "10"}, {"CNumEmpresa", Num}}, "BtnAceptar")
        Dim Html = Ventana(n)
        Assert.Contains("Facturas_Vencidas.rpt", Html)
        Assert.Contains("Emp_Seleccionadas</th><td>" & Num, Html)
    End Sub

    ' Selector de listados: los vehículos de una empresa nueva; el de empresas sin tipo de empresa se rechaza.
    <Fact>
    Public Sub ListadosAbreElListadoDeLaEmpresa()
        Dim n = Navegador.Administrador(), Sig = EmpresaConCargo(n, "10")
        Dim Num = Regex.Match(n.Abrir("/privivan/reportes/listados/listados.aspx"), "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "0"}}, "BtnAceptar")
        Assert.Contains("alert(""Seleccione un tipo de empresa"")", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "7"}, {"CNumEmpresa", Num}}, "BtnAceptar")
        Dim Html = Ventana(n)
        Assert.Contains("listado_vehiculos.rpt", Html)
        Assert.Contains("NumEmpresa</th><td>" & Num, Html)
    End Sub

    ' Selectores de gasolinera y de crédito y débito: cargos contra abonos de hoy (con el cargo de una empresa nueva) y ventas
    ' de la empresa; una hora imposible no abre el visor.
    <Fact>
    Public Sub ReportesGasolineraYCreditoAbrenSuReporte()
        Dim n = Navegador.Administrador(), Sig = EmpresaConCargo(n, "150")
        n.Abrir("/privivan/reportes/repgasolinera/reportes_gasolinera.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "2"}, {"CHoraFinal", "9999"}}, "BtnAceptar")
        Assert.Contains("alert(""Fecha no valida"")", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "2"}, {"CHoraFinal", "2359"}}, "BtnAceptar")
        Assert.True(CDec(Regex.Match(Ventana(n), "repmov_general.rpt.*TotalCargos</th><td>\$([\d,.]+)", RegexOptions.Singleline).Groups(1).Value) >= 150)
        n.Abrir("/privivan/reportes/repgasolinera/reportes_general_empresas.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "0"}, {"CEmpresaInicial", Sig}, {"CEmpresaFinal", Sig}}, "BtnAceptar")
        Dim Html = Ventana(n)
        Assert.Contains("Reporte_Movimientos_Diario.rpt", Html)
        Assert.Contains("EmpresaFinal</th><td>" & Sig, Html)
        ' Venta de exhibidores: los exhibidores elegidos llegan al visor (ExhibidoresAut).
        n.Abrir("/privivan/reportes/repgasolinera/reportes_gasolinera.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "28"}, {"Exhibidores", "1"}}, "BtnAceptar")
        Assert.Contains("Exhibidores</th><td>1<", Ventana(n))
    End Sub

    ' Reportes > Empresa: la búsqueda encuentra la empresa nueva y "Reportes" abre su selección; una búsqueda sin empresas avisa.
    <Fact>
    Public Sub EmpresaDeLosReportesSeBuscaYSeElige()
        Dim n = Navegador.Administrador(), Sig = EmpresaConCargo(n, "10")
        n.Abrir("/privivan/reportes/repempresas/listar_empresas.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "NO" & Sig}}, "BtnBuscar")
        Assert.Contains("alert(""No se encontraron empresas"")", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl00"}})
        Assert.Contains("reportes_empresa.aspx?NumEmpresa=", n.Url)
        Assert.Contains("Empresa " & Sig, n.Html)
    End Sub

    ' Selección de reportes de una empresa (desde la lista de empresas): el de cargos lleva los de la empresa; una fecha imposible no abre el visor y una
    ' empresa que no existe se avisa.
    <Fact>
    Public Sub ReportesDeEmpresaAbreSusCargos()
        Dim n = Navegador.Administrador(), Sig = EmpresaConCargo(n, "150")
        Assert.Contains("Empresa no encontrada", n.Abrir("/privivan/reportes/repempresas/reportes_empresa.aspx?NumEmpresa=0"))
        ' "Reportes" de la lista de empresas.
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl00"}})
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "5"}, {"CFechaFinal", "x"}}, "BtnAceptar")
        Assert.Contains("alert(""Fecha no valida"")", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "5"}, {"CFechaFinal", Date.Today.ToString("dd/MM/yyyy")}}, "BtnAceptar")
        Dim Html = Ventana(n)
        Assert.Contains("repcargo.rpt", Html)
        Assert.Contains("TotalCargos</th><td>$150.00", Html)
        ' Movimientos por departamento de la empresa sembrada 1 (General y Reparto): el departamento pasado a la lista del
        ' reporte (DeptosAut) llega al visor.
        Assert.Matches("name=""DeptosDisp""[^>]*>\s*<option value=""1"">General</option>\s*<option value=""2"">Reparto</option>", n.Abrir("/privivan/reportes/repempresas/reportes_empresa.aspx?NumEmpresa=1"))
        n.Enviar(New Dictionary(Of String, String) From {{"TipoReporte", "4"}, {"DeptosAut", "2"}}, "BtnAceptar")
        Assert.Contains("Deptos</th><td>2<", Ventana(n))
    End Sub

    ' Paso 1 de un reporte personalizado: sin descripción no se guarda; uno SQL sigue al paso del procedimiento; al
    ' modificarlo a columnas de movimientos sigue al paso 3. Sincronizar abre la sincronización con la base elegida.
    <Fact>
    Public Sub Paso1GuardaElFormatoYSigueSegunSuTipo()
        Dim n = Navegador.Administrador(), Nombre = "ZRP " & DateTime.Now.Ticks.ToString
        n.Abrir(Personalizados & "listar_formatos_reportes.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", " "}}, "BtnAceptar")
        Assert.Contains("alert(""Escriba la descripcion del reporte"")", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Nombre}, {"CTipoReporte", "SQL"}, {"CRepGas", "0"}}, "BtnAceptar")
        Assert.Contains("nuevo_reporte_SQL.aspx?NumFormatoReporte=", n.Url)
        Assert.Contains(Nombre, n.Html)
        Dim Num = Regex.Match(n.Url, "NumFormatoReporte=(\d+)").Groups(1).Value
        Assert.Contains("value=""" & Nombre & """", n.Abrir(Personalizados & "nuevo_reporte_personalizado.aspx?NumFormatoReporte=" & Num))
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Nombre & " M"}, {"CTipoReporte", "TMovs"}}, "BtnAceptar")
        Assert.Contains("nuevo_reporte_personalizado3.aspx?NumFormatoReporte=" & Num, n.Url)
        Assert.Matches(Nombre & " M\s*</td><td>TMovs", n.Abrir(Personalizados & "listar_formatos_reportes.aspx"))
        n.Abrir(Personalizados & "reportes_personalizados.aspx")
        n.Abrir(Personalizados & "listar_formatos_reportes.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnSincornizar")
        Assert.Contains("sincronziar_reportes_bd.aspx?BD=Selvoto", n.Url)
    End Sub

    ' Lista de formatos de texto: un formato nuevo (dado de alta en modifica_formato) aparece y abre su modificación.
    <Fact>
    Public Sub FormatosDeTextoListaElNuevoYLoAbre()
        Dim n = Navegador.Administrador(), Nombre = "TXT " & DateTime.Now.Ticks.ToString
        n.Abrir("/privivan/reportes/texto/formatos_texto/modifica_formato.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CNombre", Nombre}, {"Columnas", "[MOV.Fecha,16,0/]"}}, "BtnAceptar")
        Dim Liga = Regex.Match(n.Html, "href=""([^""]+)"">" & Nombre & "<").Groups(1).Value
        Assert.Contains("modifica_formato.aspx?NumFormato=", Liga)
        Assert.Contains("value=""" & Nombre & """", n.Abrir(Liga))
    End Sub
End Class
