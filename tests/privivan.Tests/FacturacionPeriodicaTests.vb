Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Facturación periódica: facturación automática, factura mensual al público en general, cobro del 1 %, reporte
' previo a la factura y formato de impresión de facturas, por HTTP contra el programa en marcha.
Public Class FacturacionPeriodicaTests

    Private Shared Function Unica() As String
        Return "P" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    ' Una serie no electrónica nueva (alta y modificación, como FacturasTests); regresa su número.
    Private Shared Function AltaSerie(ByVal n As Navegador, ByVal Serie As String, ByVal Folio As Integer) As String
        n.Abrir("/privivan/facturacion/series/series_facturas_configuracion.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CSerieNueva", Serie}, {"CSerieBF", "F" & Serie}, {"CNumFacturaNueva", Folio.ToString}}, "BtnAlta")
        Dim Fila = Regex.Match(n.Html, "<tr[^>]*>(?:(?!</tr>).)*>" & Serie & "<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosSeries\$ctl\d+)\$ctl00", RegexOptions.Singleline)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila.Groups(1).Value & "$ctl00"}})
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila.Groups(1).Value & "$ctl00"}})
        Return Regex.Match(n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx"), "<option value=""(\d+)"">" & Serie & "\s").Groups(1).Value
    End Function

    ' Una estación de trabajo nueva con esa serie, y su entrada con el administrador.
    Private Shared Function Caja(ByVal n As Navegador, ByVal Serie As String) As Navegador
        Dim Adaptador = "0000" & New Random().Next(10000000, 99999999).ToString & "0981"
        n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Adaptador}, {"CDescripcion", "PC" & Adaptador}, {"CSerie1", Serie}, {"CSerie2", Serie}, {"CNumEs", "1"}}, "BtnAceptar")
        Dim c As New Navegador
        c.Abrir(Navegador.Entrada(Adaptador, "1000000000000001", "PC" & Adaptador))
        Return c
    End Function

    ' Una empresa de crédito que se factura todos los días de la semana, con un cargo; regresa su número.
    Private Shared Function EmpresaConCargo(ByVal n As Navegador, ByVal Clave As String, ByVal Cargo As String) As String
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Clave & " EMPRESA"}, {"CSiglas", Clave}, {"CEstado", "14"}, {"CRFC", "AAA" & New Random().Next(100000, 999999).ToString},
                                                         {"CTipoEmpresa", "2"}, {"VarDiasFacturacionSemanal", "1111111"}}, "BtnAceptar")
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Clave}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", Cargo}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        Return Regex.Match(n.Url, "NumEmpresa=(\d+)").Groups(1).Value
    End Function

    ' Busca las empresas de crédito por facturar hasta mañana en la facturación automática: la casilla de la empresa A.
    Private Shared Function FilaAutomatica(ByVal c As Navegador, ByVal A As String) As String
        c.Abrir("/privivan/facturacion/factura_automatica/factura_automatica.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CTipoEmpresa", "2"}, {"CFechaFinal", Now.AddDays(1).ToString("dd/MM/yyyy")}}, "BtnBuscarFacturas")
        Return Regex.Match(c.Html, ">" & A & " EMPRESA<(?:(?!</tr>).)*name=""(DatosFacturas\$ctl\d+\$ChkFacturar)""", RegexOptions.Singleline).Groups(1).Value
    End Function

    ' Facturación automática (menú) de empresas de crédito: lista las que tienen movimientos sin facturar hasta el
    ' corte, y factura la marcada con su cargo; el siguiente folio de la serie y el archivo de la factura quedan.
    <Fact>
    Public Sub FacturacionAutomaticaDeCredito()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim c = Caja(n, AltaSerie(n, A, 700))
        EmpresaConCargo(n, A, "116")
        Dim Fila = FilaAutomatica(c, A)
        Assert.Matches(">" & A & " EMPRESA</td><td>Factura de Credito hasta: [^<]*<br /> Cargos \$116\.00</td><td>116\.0000<", c.Html)
        ' Una venta de ayer de un producto con apóstrofo en su descripción es un renglón más de la factura.
        UsuariosTests.Consola(n)
        n.Enviar(New Dictionary(Of String, String) From {{"CSQL", "Insert Into TProductos (Codigo, Descripcion, Precio, PrecioFact) " &
                 "Values ('" & A & "', 'D''ORO " & A & "', 100, 100) Insert Into TMovs (NumEs, NumEmpresa, TipoMov, Producto, Precio, Volumen, Monto, FechaFact) " &
                 "Select 1, NumEmpresa, 3, (Select Producto From TProductos Where Codigo = '" & A & "'), 100, 1, 100, GetDate() - 1 From TEmpresas Where Siglas = '" & A & "'"}, {"BtnPlay.x", "1"}, {"BtnPlay.y", "1"}})
        c.Enviar(New Dictionary(Of String, String) From {{Fila, "on"}}, "BtnRealizarFacturas")
        Assert.Contains("Facturas realizadas", c.Html)
        Assert.Matches(">" & A & "</td><td><span[^>]*>701<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
    End Sub

    Private Shared Sub VentaManualDeContado(ByVal n As Navegador, ByVal Producto As String, ByVal Cantidad As String)
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", Producto}, {"CVolumen", Cantidad}}, "BtnAceptar")
    End Sub

    ' Factura al público en general de las ventas de contado sin empresa de un periodo: la vista previa y la
    ' factura toman las mismas ventas (la factura no sale vacía); un periodo sin ventas no muestra renglones.
    <Fact>
    Public Sub FacturaPublicoGeneralDeVentasNoFacturadas()
        Dim n = Navegador.Administrador(), A = Unica(), Hoy = Now.ToString("dd/MM/yyyy")
        Dim c = Caja(n, AltaSerie(n, A, 40))
        VentaManualDeContado(n, "10#0", "2")
        VentaManualDeContado(n, "10#0", "1")
        Const Pagina = "/privivan/facturacion/factura_mensual/factura_mensual_nofacturado.aspx"
        c.Abrir(Pagina)
        Assert.Matches(">XAXX010101000\s*<", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", "01/01/2001"}, {"CFechaFinal", "02/01/2001"}}, "BtnAceptar")
        Assert.DoesNotContain(">ACEITE<", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", Hoy}, {"CFechaFinal", Hoy}}, "BtnAceptar")
        Assert.Matches("<td>[\d,.]+</td><td>ACEITE</td>", c.Html)
        c.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
        Assert.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=", c.Url)
        Assert.Matches(">" & A & "</td><td><span[^>]*>41<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        c.Abrir(Pagina)
        c.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", Hoy}, {"CFechaFinal", Hoy}}, "BtnAceptar")
        Assert.DoesNotContain(">ACEITE<", c.Html)
    End Sub

    ' Hoja de factura mensual (menú): ventas de contado del combustible en el periodo y lo sugerido a facturar,
    ' con liga a la factura mensual.
    <Fact>
    Public Sub HojaDeFacturaMensual()
        Dim n = Navegador.Administrador(), Hoy = Now.ToString("dd/MM/yyyy"), Manana = Now.AddDays(1).ToString("dd/MM/yyyy")
        n.Abrir("/privivan/gasolinera/administracion/productos/consulta_productos.aspx?Producto=2")
        n.Enviar(New Dictionary(Of String, String), "BtnModificar")
        n.Enviar(New Dictionary(Of String, String) From {{"CPrecio", "20"}, {"CClavePemex", "7"}}, "BtnGuardar")
        n.Abrir("/privivan/facturacion/factura_mensual/factura_mensual.aspx")
        Dim Antes = n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "2"}, {"CFechaInicial", Hoy}, {"CFechaFinal", Manana}}, "BtnBuscarMovimientos")
        Dim Total = CDbl(Regex.Match(Antes, "id=""LVentasContado"">([\d,.]+)<").Groups(1).Value)
        VentaManualDeContado(n, "2#1", "10")
        n.Abrir("/privivan/facturacion/factura_mensual/factura_mensual.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "2"}, {"CFechaInicial", Hoy}, {"CFechaFinal", Manana}}, "BtnBuscarMovimientos")
        Assert.True(CDbl(Regex.Match(n.Html, "id=""LVentasContado"">([\d,.]+)<").Groups(1).Value) > Total)
        Assert.Matches("id=""LSugerido""><a href='factura_mensual_realizar\.aspx\?Producto=2&", n.Html)
    End Sub

    ' Reporte previo a la factura de una empresa: sus movimientos sin facturar del periodo, con los totales de
    ' ventas, cargos y abonos; fuera del periodo no hay ninguno.
    <Fact>
    Public Sub ReportePrevioALaFactura()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim Empresa = EmpresaConCargo(n, A, "116")
        Dim Ruta = "/privivan/facturacion/factura_credito/reporte_rapido_factura.aspx?ProductosSql=0&DeptosSql=0&CargosAbonos=1&NumEmpresa=" & Empresa
        n.Abrir(Ruta & "&FechaInicial=" & Now.AddDays(-1).ToString("dd/MM/yyyy") & "&FechaFinal=" & Now.AddDays(1).ToString("dd/MM/yyyy"))
        Assert.Contains(">" & A & " EMPRESA<", n.Html)
        Assert.Matches("<td>C</td><td>Cargo</td>", n.Html)
        Assert.Matches("id=""LTCargos"">\$116\.00<(.|\n)*id=""LTotal"">\$116\.00<", n.Html)
        n.Abrir(Ruta & "&FechaInicial=01/01/2001&FechaFinal=02/01/2001")
        Assert.DoesNotContain("<td>Cargo</td>", n.Html)
    End Sub

    ' Cobro del 1 %: la empresa de crédito con una factura sin pagar; facturar su 1 % hace una factura nueva (tipo 8,
    ' siguiente folio de la serie) y deja la factura marcada con ella; una empresa que no existe no se encuentra.
    <Fact>
    Public Sub CobroDelUnoPorCiento()
        Dim n = Navegador.Administrador(), A = Unica()
        Dim c = Caja(n, AltaSerie(n, A, 800))
        EmpresaConCargo(n, A, "116")
        c.Enviar(New Dictionary(Of String, String) From {{FilaAutomatica(c, A), "on"}}, "BtnRealizarFacturas")
        c.Abrir("/privivan/facturacion/cobrar1porciento/cobrar1porciento.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "NO" & A}}, "BtnBuscar")
        Assert.Contains("No se Encontro Ninguna Empresa", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", A}}, "BtnBuscar")
        Assert.Matches(">" & A & "800</td><td>[^<]*</td><td>\$116\.00</td><td>\$116\.00</td><td>[^<]*</td><td>0\.0000</td><td></td>", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosFacturas$ctl02$ctl00"}})
        Assert.Contains("Factura Realizada", c.Html)
        Assert.Matches(">" & A & "800</td>(?:(?!</tr>).)*<td>801</td>", c.Html)
        ' Un número de factura que no es número no tira la página: la lista sigue ahí.
        c.Enviar(New Dictionary(Of String, String) From {{"CNumFacturaBuscar", "abc"}}, "BtnBuscarFactura")
        Assert.Matches(">" & A & "800</td>", c.Html)
        Assert.Matches(">" & A & "</td><td><span[^>]*>802<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
    End Sub

    ' Factura mensual al público en general (liga de lo sugerido en la hoja): un renglón del combustible con los litros
    ' del monto al precio de factura; al realizarla la serie sigue (una sola vez aunque la forma se envíe de nuevo) y
    ' la hoja ya no sugiere nada por facturar.
    <Fact>
    Public Sub FacturaMensualAlPublicoEnGeneral()
        Dim n = Navegador.Administrador(), A = Unica(), Hoy = Now.ToString("dd/MM/yyyy"), Manana = Now.AddDays(1).ToString("dd/MM/yyyy")
        Dim c = Caja(n, AltaSerie(n, A, 60))
        n.Abrir("/privivan/gasolinera/administracion/productos/consulta_productos.aspx?Producto=2")
        n.Enviar(New Dictionary(Of String, String), "BtnModificar")
        n.Enviar(New Dictionary(Of String, String) From {{"CPrecio", "20"}, {"CPrecioFact", "20"}, {"CClavePemex", "7"}}, "BtnGuardar")
        VentaManualDeContado(n, "2#1", "10")
        Const Hoja = "/privivan/facturacion/factura_mensual/factura_mensual.aspx"
        c.Abrir(Hoja)
        c.Enviar(New Dictionary(Of String, String) From {{"CProducto", "2"}, {"CFechaInicial", Hoy}, {"CFechaFinal", Manana}}, "BtnBuscarMovimientos")
        Dim Liga = Regex.Match(c.Html, "id=""LSugerido""><a href='([^']+)'>([\d,.]+)<")
        Dim Monto = CDbl(Liga.Groups(2).Value)
        c.Abrir("/privivan/facturacion/factura_mensual/" & WebUtility.HtmlDecode(Liga.Groups(1).Value))
        Assert.Matches(">XAXX010101000\s*<", c.Html)
        Assert.Matches("id=""DatosFactura_ctl01_LCantidad_0"">" & Regex.Escape(Math.Round(Monto / 20, 2).ToString) & "<(.|\n)*id=""DatosFactura_ctl01_LProducto_0"">PREMIUM<", c.Html)
        Assert.Matches("id=""LTotal"">\$" & Monto.ToString("#,##0.00", Globalization.CultureInfo.InvariantCulture) & "<", c.Html)
        ' Cambiar la serie regresa a la misma factura.
        c.Enviar(New Dictionary(Of String, String), "BtnCambiarSerie")
        Assert.Contains("/factura_mensual/factura_mensual_realizar.aspx?", c.Url)
        Dim Forma = c.Html, Pagina = c.Url
        c.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
        Assert.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=", c.Url)
        ' La misma forma enviada otra vez (regresar en el navegador) no hace otra factura.
        c.Html = Forma : c.Url = Pagina
        c.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
        Assert.Contains("/facturacion/listar_empresas_factura.aspx?opcion=4", c.Url)
        Assert.Matches(">" & A & "</td><td><span[^>]*>61<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        c.Abrir(Hoja)
        c.Enviar(New Dictionary(Of String, String) From {{"CProducto", "2"}, {"CFechaInicial", Hoy}, {"CFechaFinal", Manana}}, "BtnBuscarMovimientos")
        Assert.Matches("id=""LSugerido"">0\.00<", c.Html)
    End Sub

End Class
