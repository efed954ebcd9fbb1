Imports System.Text.RegularExpressions
Imports Xunit

' Facturación: series de facturas, su selección por estación de trabajo y las facturas, por HTTP contra el
' programa en marcha.
Public Class FacturasTests

    Private Const Configuracion As String = "/privivan/facturacion/series/series_facturas_configuracion.aspx"

    ' Da de alta una serie (sin facturación electrónica activada la lista Electronica sólo tiene NO: no electrónica,
    ' la que ofrecen las páginas de facturas); regresa su número.
    Friend Shared Function AltaSerie(ByVal n As Navegador, ByVal Serie As String, ByVal Folio As Integer) As String
        n.Abrir(Configuracion)
        n.Enviar(New Dictionary(Of String, String) From {{"CSerieNueva", Serie}, {"CSerieBF", "F" & Serie}, {"CNumFacturaNueva", Folio.ToString}}, "BtnAlta")
        Return Regex.Match(n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx"), "<option value=""(\d+)"">" & Serie & "\s").Groups(1).Value
    End Function

    ' Una estación de trabajo nueva (adaptador terminado en 81) con dos series, y su entrada.
    Friend Shared Function EstacionConSeries(ByVal n As Navegador, ByVal Serie1 As String, ByVal Serie2 As String) As Navegador
        Dim Adaptador = "0000" & New Random().Next(10000000, 99999999).ToString & "0981"
        n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Adaptador}, {"CDescripcion", "PC" & Adaptador}, {"CSerie1", Serie1}, {"CSerie2", Serie2}, {"CNumEs", "1"}}, "BtnAceptar")
        Dim Caja As New Navegador
        Caja.Abrir(Navegador.Entrada(Adaptador, "1000000000000001", "PC" & Adaptador))
        Return Caja
    End Function

    Friend Shared Function Unica() As String
        Return "S" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    <Fact>
    Public Sub SeriesDeFacturasAltaModificacionYBaja()
        Dim n = Navegador.Administrador(), A = Unica(), B = Unica()
        n.Abrir(Configuracion)
        n.Enviar(New Dictionary(Of String, String) From {{"CSerieNueva", A}, {"CSerieBF", "FA"}, {"CNumFacturaNueva", "100"}}, "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CSerieNueva", B}, {"CSerieBF", "FB"}, {"CNumFacturaNueva", "500"}}, "BtnAlta")
        Assert.Matches(">" & A & "</span></td><td><span[^>]*>100</span></td><td><span[^>]*>NO<", n.Html)
        Dim FilaB = Regex.Match(n.Html, ">" & B & "<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosSeries\$ctl\d+)\$ctl00", RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", FilaB & "$ctl00"}})
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", FilaB & "$ctl00"}, {FilaB & "$CNumFacturaSerie", "650"}})
        Assert.Matches(">" & B & "</span></td><td><span[^>]*>650<", n.Html)
        Dim FilaA = Regex.Match(n.Html, ">" & A & "<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosSeries\$ctl\d+)\$ctl01", RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", FilaA & "$ctl01"}})
        Assert.DoesNotContain(">" & A & "<", n.Html)
        Assert.Contains(">" & B & "<", n.Html)
    End Sub

    <Fact>
    Public Sub SeriesDeFacturasSiguienteFolio()
        Dim n = Navegador.Administrador(), A = Unica()
        AltaSerie(n, A, 20)
        n.Abrir("/privivan/facturacion/series/series_facturas.aspx")
        Dim Fila = Regex.Match(n.Html, ">" & A & "<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosSeries\$ctl\d+)\$ctl00", RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}, {Fila & "$CNumFacturaSerie", "77"}})
        Assert.Matches(">" & A & "</td><td><span[^>]*>77<", n.Html)
    End Sub

    ' Las páginas de facturas mandan a selecciona_serie.aspx (selecciona_impresora) sin serie escogida; la
    ' serie escogida regresa a Session("Regresar"). Con una sola serie regresa sin preguntar.
    <Fact>
    Public Sub SeleccionDeSerieRegresaALaPaginaQueLaPidio()
        Dim n = Navegador.Administrador(), A = Unica(), B = Unica()
        Dim NumA = AltaSerie(n, A, 1), NumB = AltaSerie(n, B, 1)
        Dim Reimpresion = "/privivan/facturacion/mantenimiento_facturas/reimpresion_factura.aspx?NumEmpresa=1&NumFactura=999&NumSerie=" & NumA & "&NuevoFolio=0&TipoBusqueda=1"
        Dim Caja = EstacionConSeries(n, NumA, NumB)
        Caja.Abrir(Reimpresion)
        Assert.Contains("/facturacion/selecciona_serie.aspx", Caja.Url)
        Dim Fila = Regex.Match(Caja.Html, ">" & B & "<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosSeries\$ctl\d+)\$ctl00", RegexOptions.Singleline).Groups(1).Value
        Assert.Matches(">" & A & "<", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        ' De regreso en la reimpresión, ya con serie: busca la factura 999, que no existe.
        Assert.Matches("error\.aspx.*From TFacturas Where", Uri.UnescapeDataString(Caja.Url))
        Dim Sola = EstacionConSeries(n, NumA, NumA)
        Sola.Abrir(Reimpresion)
        Assert.Matches("error\.aspx.*From TFacturas Where", Uri.UnescapeDataString(Sola.Url))
    End Sub

    ' Selección de empresa para facturar (menú Factura Rapida): busca, manda a la factura de la empresa, y no
    ' deja modificar una empresa que no es esporádica.
    <Fact>
    Public Sub SeleccionDeEmpresaParaFacturar()
        Dim n = Navegador.Administrador(), Clave = Unica(), Fecha = New Random().Next(100000, 999999).ToString
        Dim Serie = AltaSerie(n, Clave, 1), Caja = EstacionConSeries(n, Serie, Serie)
        ' Razón social, siglas y RFC no se repiten entre empresas.
        For Each Empresa In {New With {.Nombre = "UNO", .Tipo = "2"}, New With {.Nombre = "DOS", .Tipo = "0"}}
            n.Abrir("/privivan/empresas/alta_empresa.aspx")
            n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Clave & " " & Empresa.Nombre}, {"CSiglas", Clave & Empresa.Nombre},
                                                             {"CRFC", "AAA" & Fecha & Empresa.Nombre}, {"CTipoEmpresa", Empresa.Tipo}, {"CEstado", "14"}}, "BtnAceptar")
        Next
        Assert.Contains("url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4", n.Abrir("/privivan/selvoto_operacion.aspx"))
        Caja.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=4")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Clave}}, "BtnBuscar")
        Dim Filas = Regex.Matches(Caja.Html, "<td>(\d+)</td><td>" & Clave & " (UNO|DOS)</td>")
        Assert.Equal(2, Filas.Count)
        Dim Uno = Regex.Match(Caja.Html, "<td>(\d+)</td><td>" & Clave & " UNO</td>").Groups(1).Value
        Dim Fila = Regex.Match(Caja.Html, Clave & " UNO<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosEmpresa\$ctl\d+)\$ctl01", RegexOptions.Singleline).Groups(1).Value
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        Assert.Contains("alert(""No se puede Modificar la empresa ya que es una Empresa de Credito o Debito"")", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl01"}})
        Assert.Contains("/privivan/facturacion/factura_rapida/factura_rapida.aspx?opcion=4&NumEmpresa=" & Uno, Caja.Url)
    End Sub

    ' Una empresa del tipo dado (0 contado, 2 crédito) con razón social "<Clave> <Nombre>"; la caja la escoge en la
    ' selección de empresas de la opción del menú, y abre su factura.
    Private Shared Sub FacturarEmpresa(ByVal n As Navegador, ByVal Caja As Navegador, ByVal Clave As String, ByVal Tipo As String, ByVal Opcion As String)
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Clave & " EMPRESA"}, {"CSiglas", Clave}, {"CEstado", "14"},
                                                         {"CRFC", "AAA" & New Random().Next(100000, 999999).ToString}, {"CTipoEmpresa", Tipo}}, "BtnAceptar")
        Caja.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Opcion)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Clave}}, "BtnBuscar")
        Dim Fila = Regex.Match(Caja.Html, Clave & " EMPRESA<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosEmpresa\$ctl\d+)\$ctl01", RegexOptions.Singleline).Groups(1).Value
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl01"}})
    End Sub

    ' Agrega un renglón a la factura rápida: cantidad y producto (por su descripción) en el renglón de captura.
    Private Shared Sub AgregarRenglon(ByVal Caja As Navegador, ByVal Cantidad As String, ByVal Producto As String)
        Dim Fila = Regex.Match(Caja.Html, "name=""(DatosFactura\$ctl\d+)\$CCantidad""").Groups(1).Value
        Dim Valor = Regex.Match(Caja.Html, "<option[^>]*value=""([^""]+)"">" & Producto & "<").Groups(1).Value
        Caja.Enviar(New Dictionary(Of String, String) From {{Fila & "$CCantidad", Cantidad}, {Fila & "$CProducto", Valor}}, Fila & "$BtnAgregar")
    End Sub

    ' Factura rápida (menú Factura Rapida) de una empresa de contado, con serie no electrónica: dos productos con su
    ' IVA y total; a crédito no se deja (la empresa no es de crédito); de contado queda la factura, el siguiente
    ' folio de la serie y el archivo de la factura impresa.
    <Fact>
    Public Sub FacturaRapidaDeContado()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim NumA = AltaSerie(n, A, 300)
        Dim Caja = EstacionConSeries(n, NumA, NumA)
        n.Abrir("/privivan/gasolinera/administracion/productos/alta_producto.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CCodigo", A}, {"CPrecio", "50"}, {"CDescripcion", A}, {"CUnidad", "PZA"}}, "BtnAceptar")
        FacturarEmpresa(n, Caja, A, "0", "4")
        Assert.Contains("/facturacion/factura_rapida/factura_rapida.aspx", Caja.Url)
        AgregarRenglon(Caja, "2", "ACEITE")
        AgregarRenglon(Caja, "3", A)
        Assert.Matches("id=""LIVA"">\$44\.14<(.|\n)*id=""LTotal"">\$320\.00<", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "0"}}, "BtnRealizarFactura")
        Assert.Contains("No puedes hacer una Factura de Credito si la Empresa no es de Credito", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "320"}}, "BtnRealizarFactura")
        Assert.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=", Caja.Url)
        Assert.Matches(">" & A & "</td><td><span[^>]*>301<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        ' El archivo tiene la factura impresa con el formato de la serie (el general): renglones, importe con letra,
        ' subtotal, IVA y total.
        Dim Impresa = n.Abrir("/privivan/temporales/F" & A & ".txt")
        Assert.Matches("\n +3\.00  " & A & " +50\.00 +150\.00\r?\n", Impresa)
        Assert.Matches("TRESCIENTOS +VEINTE +PESOS +00/100 M\.N\. +275\.86\r?\n +44\.14\r?\n +320\.00", Impresa)
    End Sub

    ' Renglón de un elemento en la forma del formato de factura: colocado (o no), renglón, columna, tamaño y alineación.
    Private Shared Function Elemento(ByVal n As Navegador, ByVal Descripcion As String, ByVal Colocado As String, ByVal Renglon As String, ByVal Columna As String, ByVal Tamano As String, ByVal Alineacion As String) As Dictionary(Of String, String)
        Dim Fila = Regex.Match(n.Html, ">" & Descripcion & "</span>(?:(?!</tr>).)*name=""(DatosElementosFact\$ctl\d+)\$ChkAgregarElemento""", RegexOptions.Singleline).Groups(1).Value
        Return New Dictionary(Of String, String) From {{Fila & "$ChkAgregarElemento", Colocado}, {Fila & "$CRenglon", Renglon}, {Fila & "$CColumna", Columna},
                                                      {Fila & "$CTamano", Tamano}, {Fila & "$CAlineacion", Alineacion}}
    End Function

    ' Formato de factura (el general, 0, el de las series sin formato escogido): un elemento que se empalma con otro de
    ' su renglón lo avisa la vista previa; con el concepto y el folio puestos en otro lugar, la factura rápida de una
    ' serie nueva sale impresa con ellos ahí.
    <Fact>
    Public Sub FormatoDeFacturaLoSigueLaImpresion()
        Dim n = Navegador.Administrador(), A = Unica()
        n.Abrir("/privivan/facturacion/formatos/formato_factura.aspx?NumFormatoFactura=0")
        n.Enviar(Elemento(n, "Concepto", "on", "3", "65", "10", "2"), "BtnAceptar")
        Assert.Contains("se esta empalmando una o varias cadenas de texto. Error en: Concepto", n.Url & n.Html)
        Dim Campos = Elemento(n, "Concepto", "on", "4", "2", "30", "2")
        For Each c In Elemento(n, "Folio", "on", "5", "40", "10", "2") : Campos.Add(c.Key, c.Value) : Next
        n.Enviar(Campos, "BtnAceptar")
        Assert.Contains("/privivan/facturacion/formatos/formatos.aspx?MostrarFactura=1", n.Url)
        Assert.Contains(vbLf & "  CONSUMO DE COMBUSTIBLE", n.Abrir(Regex.Match(n.Html, "window.open\('(/privivan/radecexe/wfm\.dll/Archivo\?archivo=[^']+FacturaPrevia\.txt)'").Groups(1).Value))
        Dim Serie = AltaSerie(n, A, 40), Caja = EstacionConSeries(n, Serie, Serie)
        FacturarEmpresa(n, Caja, A, "0", "4")
        AgregarRenglon(Caja, "2", "ACEITE")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "170"}}, "BtnRealizarFactura")
        Dim Impresa = n.Abrir("/privivan/temporales/F" & A & ".txt")
        Assert.Matches("\n  2\.00 ACEITE \(85\.00\) +\r?\n {40}40 {28}\d\d/\d\d/\d{4}\r?\n", Impresa)
    End Sub

    ' Exportar formato (reporte de la gasolinera, tipo 22) con el formato de texto sembrado: los movimientos de hoy en un
    ' archivo, un renglón por movimiento bajo los nombres de los campos; un formato que no existe no exporta.
    <Fact>
    Public Sub ExportarFormatoDeLosMovimientosDelDia()
        Dim n = Navegador.Administrador(), Hoy = DateTime.Now.ToString("dd/MM/yyyy")
        Dim Reporte = "/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?NumEs=1&TipoReporte=22&FechaInicial=" & Hoy & "&FechaFinal=" & Hoy & "%2023:59&NumFormato="
        Dim Exportados = Regex.Match(n.Abrir(Reporte & "1"), ": (\d+) movimientos exportados del " & Hoy & " 00:00 al " & Hoy & " 23:59<br /><a href=""/privivan/temporales/Exporta_1.csv"">")
        Assert.True(Exportados.Success, n.Html)
        Dim Archivo = n.Abrir("/privivan/temporales/Exporta_1.csv").Trim.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
        Assert.StartsWith("MOV.Fecha,", Archivo(0).TrimStart(ChrW(&HFEFF)))
        Assert.Equal(CInt(Exportados.Groups(1).Value) + 1, Archivo.Length)
        Assert.Contains("No existe el Formato 999999", n.Abrir(Reporte & "999999"))
    End Sub

    ' Factura de las ventas de contado de una empresa (menú opción 1): el periodo va de su última factura (su alta)
    ' a ahora; sin ventas de contado de la empresa en él, no hay factura.
    <Fact>
    Public Sub FacturaContadoSinVentasEnElPeriodo()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim NumA = AltaSerie(n, A, 1)
        Dim Caja = EstacionConSeries(n, NumA, NumA)
        FacturarEmpresa(n, Caja, A, "0", "1")
        Assert.Contains("/facturacion/factura_contado/factura_contado.aspx?opcion=1&NumEmpresa=", Caja.Url)
        Assert.Matches("id=""CFechaInicial""[^>]*value=""" & Now.ToString("dd/MM/yyyy") & """", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String), "BtnAceptar")
        Assert.Contains("alert(""No se Encontro Ningun Movimiento con estas Fechas"")", Caja.Html)
        Assert.DoesNotContain("BtnRealizarFactura", Caja.Html)
    End Sub

    ' La caja con la serie A (desde el folio dado) en la factura de punto de venta (opción 8) de la empresa de contado A,
    ' con el producto A a $50.
    Private Shared Function PuntoDeVenta(ByVal n As Navegador, ByVal A As String, ByVal Folio As Integer) As Navegador
        Dim NumA = AltaSerie(n, A, Folio), Caja = EstacionConSeries(n, NumA, NumA)
        n.Abrir("/privivan/gasolinera/administracion/productos/alta_producto.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CCodigo", A}, {"CPrecio", "50"}, {"CDescripcion", A}, {"CUnidad", "PZA"}}, "BtnAceptar")
        FacturarEmpresa(n, Caja, A, "0", "8")
        Return Caja
    End Function

    ' Factura de punto de venta (menú opción 8) de una empresa de contado: productos por cantidad*código, con su
    ' total; un código que no existe no se agrega; la factura toma el siguiente folio de la serie.
    <Fact>
    Public Sub FacturaPuntoDeVenta()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim Caja = PuntoDeVenta(n, A, 400)
        Assert.Contains("/facturacion/factura_pv/factura_pv.aspx?opcion=8&NumEmpresa=", Caja.Url)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBuscarProducto", "2*10"}}, "BtnBuscar")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBuscarProducto", "ZZ" & A}}, "BtnBuscar")
        Assert.Contains("No se encontro el Movimiento, o no es un Producto", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBuscarProducto", "3*" & A}}, "BtnBuscar")
        Assert.Matches("<td>10</td><td>2\.00</td><td>ACEITE</td><td>\$85\.00</td><td>\$170\.00</td>", Caja.Html)
        Assert.Matches("<td>" & A & "</td><td>3\.00</td><td>" & A & "</td><td>\$50\.00</td><td>\$150\.00</td>", Caja.Html)
        Assert.Matches("<td>TOTAL</td><td>\$320\.00</td>", Caja.Html)
        ' Quitar el renglón de en medio y agregar otro: el nuevo lleva su propio ID, y quitar el último no lo quita.
        n.Abrir("/privivan/gasolinera/administracion/productos/alta_producto.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CCodigo", A & "B"}, {"CPrecio", "7"}, {"CDescripcion", A & "B"}, {"CUnidad", "PZA"}}, "BtnAceptar")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBuscarProducto", "1*" & A & "B"}}, "BtnBuscar")
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Regex.Match(Caja.Html, ">" & A & "</td><td>3\.00<(?:(?!</tr>).)*__doPostBack\(&#39;([^&]+)&#39;", RegexOptions.Singleline).Groups(1).Value}})
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBuscarProducto", "3*" & A}}, "BtnBuscar")
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Regex.Match(Caja.Html, ">" & A & "B</td><td>1\.00<(?:(?!</tr>).)*__doPostBack\(&#39;([^&]+)&#39;", RegexOptions.Singleline).Groups(1).Value}})
        Assert.Matches("<td>" & A & "</td><td>3\.00</td><td>" & A & "</td><td>\$50\.00</td><td>\$150\.00</td>", Caja.Html)
        Assert.Matches("<td>TOTAL</td><td>\$320\.00</td>", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
        Assert.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=", Caja.Url)
        Assert.Matches(">" & A & "</td><td><span[^>]*>401<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
    End Sub

    ' Lista de productos de la factura de punto de venta (ventana del botón Lista de Productos): elegir un producto
    ' agrega su código a la búsqueda de la factura.
    <Fact>
    Public Sub ListaDeProductosDelPuntoDeVenta()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim Caja = PuntoDeVenta(n, A, 1)
        Caja.Enviar(New Dictionary(Of String, String), "BtnListarProductos")
        Dim Ruta = Regex.Match(Caja.Html, "window\.open\('([^']+)'").Groups(1).Value
        Assert.StartsWith("/privivan/facturacion/factura_pv/listar_productos_pv.aspx?NumEs=", Ruta)
        Caja.Abrir(Ruta)
        ' Los productos van por descripción, siete por página: pasa de página hasta el del producto.
        Dim Boton = Regex.Match(Caja.Html, ">" & A & "<(?:(?!</tr>).)*name=""(DatosProductos\$ctl\d+\$Button1)""", RegexOptions.Singleline)
        For Pagina = 1 To 20
            If Boton.Success Then Exit For
            Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Regex.Match(Caja.Html, "<span>\d+</span>(?:&nbsp;|\s)*<a href=""javascript:__doPostBack\(&#39;([^&]+)&#39;").Groups(1).Value}})
            Boton = Regex.Match(Caja.Html, ">" & A & "<(?:(?!</tr>).)*name=""(DatosProductos\$ctl\d+\$Button1)""", RegexOptions.Singleline)
        Next
        Caja.Enviar(New Dictionary(Of String, String), Boton.Groups(1).Value)
        Assert.Contains("window.opener.forma.CBuscarProducto.value + '" & A & "'", Caja.Html)
    End Sub

    ' Modificación de una empresa esporádica (la de db/, desde la selección de empresas para facturar): guarda su
    ' dirección y una banda magnética nueva; unas siglas de otra empresa no se guardan, y corregidas, se guarda la
    ' segunda parte del RFC que se cambió.
    <Fact>
    Public Sub ModificacionDeEmpresaEsporadica()
        Dim n = Navegador.Administrador(), Calle = "CALLE " & Unica(), Banda = New Random().Next(10000000, 99999999).ToString, Homoclave = New Random().Next(10000, 99999).ToString
        n.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=4")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "CLIENTE ESPORADICO PRUEBA"}}, "BtnBuscar")
        Dim Fila = Regex.Match(n.Html, "CLIENTE ESPORADICO PRUEBA<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosEmpresa\$ctl\d+)\$ctl00", RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        Assert.Contains("/facturacion/ed_empresa_facturacion.aspx?opcion=4&NumEmpresa=", n.Url)
        Dim Pagina = n.Url
        Assert.Matches("value=""EPR010101AA1""[^>]*name=""CRFC""", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CSiglas", "FLOVEH"}}, "BtnAceptar")
        Assert.Contains("SIGLAS YA EXISTE, CAMBIELA E INTENTE DE NUEVO", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CSiglas", "ESPORADICO"}, {"CRFC2", Homoclave}, {"CDireccion", Calle}, {"IDBandasMagneticas", "-1#" & Banda & "#0#0#0"}}, "BtnAceptar")
        Assert.Contains("/facturacion/listar_empresas_factura.aspx?opcion=4", n.Url)
        n.Abrir(Pagina)
        Assert.Matches("value=""" & Calle & """[^>]*name=""CDireccion""", n.Html)
        Assert.Matches("<option value=""\d+#" & Banda & "#0#0#0"">" & Banda & "</option>", n.Html)
        Assert.Matches("value=""EPR010101AA1""[^>]*name=""CRFC""(.|\n)*value=""" & Homoclave & """[^>]*name=""CRFC2""", n.Html)
    End Sub

End Class
