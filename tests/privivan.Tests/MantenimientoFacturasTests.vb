Imports System.Text.RegularExpressions
Imports Xunit

' Mantenimiento de facturas: lista, consulta, pagos, cancelación y reimpresión, por HTTP contra el programa en
' marcha. Las facturas son las de prueba de db/09_facturas_mantenimiento.sql (serie PMF, folios 1 a 20 de
' la empresa de crédito PMFCRE, 21 a 30 de la de contado PMFCON, $1,000.00 cada una); cada prueba usa folios
' suyos.
Public Class MantenimientoFacturasTests

    Private Const Ruta As String = "/privivan/facturacion/mantenimiento_facturas/"

    ' Una estación de trabajo nueva con la serie PMF como su serie de facturas, y su entrada.
    Private Shared Function Caja() As Navegador
        Dim n = Navegador.Administrador()
        Dim Serie = Regex.Match(n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx"), "<option value=""(\d+)"">PMF\s").Groups(1).Value
        Dim Adaptador = "0000" & New Random().Next(10000000, 99999999).ToString & "1081"
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Adaptador}, {"CDescripcion", "PC" & Adaptador}, {"CSerie1", Serie}, {"CSerie2", Serie}, {"CNumEs", "1"}}, "BtnAceptar")
        Dim c As New Navegador
        c.Abrir(Navegador.Entrada(Adaptador, "1000000000000001", "PC" & Adaptador))
        Return c
    End Function

    ' Los datos que el combo de la lista manda a las páginas de una factura (combo(this, folio, serie, tipo, ...)).
    Private Shared Function Liga(ByVal c As Navegador, ByVal Folio As Integer, Optional ByVal Lista As String = "listar_solo_facturas.aspx") As String
        c.Abrir(Ruta & Lista)
        c.Enviar(New Dictionary(Of String, String) From {{"CFacturaInicial", Folio.ToString}, {"CFacturaFinal", Folio.ToString}}, "BtnBuscarFactura")
        Dim m = Regex.Match(c.Html, "combo\(this,(\d+),(\d+),(\d+),(\d),&#39;([^&]*)&#39;,(\d+),")
        Assert.True(m.Success, "sin la factura " & Folio)
        Return "NumFactura=" & m.Groups(1).Value & "&NumSerie=" & m.Groups(2).Value & "&NumEmpresa=" & m.Groups(6).Value & "&tipobusqueda=" & m.Groups(4).Value &
               "&FacturaInicial=" & Folio & "&FacturaFinal=" & Folio & "&serie_factura=" & m.Groups(5).Value &
               "&tipofactura=" & m.Groups(3).Value & "&pagina=0"
    End Function

    Private Shared Function Saldo(ByVal c As Navegador, ByVal NumEmpresa As String) As Decimal
        c.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=4")
        c.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "PRUEBA MF"}}, "BtnBuscar")
        Return Decimal.Parse(Regex.Match(c.Html, "<td>" & NumEmpresa & "</td><td>PRUEBA MF[^<]*</td><td>[^<]*</td><td[^>]*>.*?</td><td>[^<]*</td><td>([-\d,.]+)</td>").Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ' Lista de la serie: busca un rango de folios y muestra sus facturas con el combo de acciones del usuario.
    <Fact>
    Public Sub ListaDeFacturasDeLaSerie()
        Dim c = Caja()
        c.Abrir(Ruta & "listar_solo_facturas.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CFacturaInicial", "13"}, {"CFacturaFinal", "14"}}, "BtnBuscarFactura")
        Assert.Contains(">PMF13-0<", c.Html)
        Assert.Contains(">PMF14-0<", c.Html)
        Assert.DoesNotContain(">PMF15-0<", c.Html)
        Assert.Matches("<option value=""87"">Aplicar Pago</option>", c.Html)
    End Sub

    ' Facturas de una empresa: busca un rango de folios de la empresa; un pago desde su combo regresa a ella; una
    ' empresa que no existe manda a la página de error.
    <Fact>
    Public Sub ListaDeFacturasDeLaEmpresa()
        Dim c = Caja(), Empresa = Regex.Match(Liga(c, 16), "NumEmpresa=(\d+)").Groups(1).Value
        c.Abrir(Ruta & "listar_facturas.aspx?NumEmpresa=" & Empresa)
        Assert.Contains("PRUEBA MF CREDITO", c.Html)
        Dim q = Liga(c, 16, "listar_facturas.aspx?NumEmpresa=" & Empresa)
        Assert.Contains("tipobusqueda=1", q)
        Assert.DoesNotContain(">PMF17-0<", c.Html)
        ' La búsqueda de la empresa muestra también su factura de vales (tipo 5, folio 501 de db/09), como la lista inicial.
        Assert.Contains("&tipofactura=5&", Liga(c, 501, "listar_facturas.aspx?NumEmpresa=" & Empresa))
        c.Abrir(Ruta & "pago_facturas.aspx?" & q)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "100"}, {"CDescripcion", "PAGO"}}, "BtnAceptar")
        Assert.Contains("listar_facturas.aspx?NumEmpresa=" & Empresa, c.Url)
        c.Abrir(Ruta & "listar_facturas.aspx?NumEmpresa=99999")
        Assert.Contains("/comunes/error.aspx", c.Url)
    End Sub

    ' Consulta de una factura: encabezado y sus pagos; una factura que no existe manda a la página de error.
    <Fact>
    Public Sub ConsultaDeFactura()
        Dim c = Caja(), q = Liga(c, 15)
        c.Abrir(Ruta & "pago_facturas.aspx?" & q)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "250"}, {"CDescripcion", "ABONO"}}, "BtnAceptar")
        c.Abrir(Ruta & "factura.aspx?" & q)
        Assert.Contains("PRUEBA MF CREDITO", c.Html)
        Assert.Matches(">\$750\.00<", c.Html)
        Assert.Matches("ABONO</td><td>\$250\.00<", c.Html)
        c.Abrir(Ruta & "factura.aspx?" & q.Replace("NumFactura=15", "NumFactura=9999"))
        Assert.Contains("/comunes/error.aspx", c.Url)
    End Sub

    ' Pago de dos facturas, una completa y otra en parte; un pago mayor al adeudo no pasa. El saldo de la
    ' empresa sube con lo pagado.
    <Fact>
    Public Sub PagoDeFacturas()
        Dim c = Caja(), q1 = Liga(c, 1), q2 = Liga(c, 2)
        Dim Empresa = Regex.Match(q1, "NumEmpresa=(\d+)").Groups(1).Value, Antes = Saldo(c, Empresa)
        c.Abrir(Ruta & "pago_facturas.aspx?" & q1)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "1500"}, {"CDescripcion", "DE MAS"}}, "BtnAceptar")
        Assert.Contains("El Monto no puede ser mayor al Adeudo", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "1000"}, {"CDescripcion", "PAGO TOTAL"}}, "BtnAceptar")
        Assert.Contains("listar_solo_facturas.aspx", c.Url)
        c.Abrir(Ruta & "pago_facturas.aspx?" & q2)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "400"}, {"CDescripcion", "PAGO PARCIAL"}}, "BtnAceptar")
        Assert.Matches("PMF2-0<(?:(?!</tr>).)*>\$600\.00<", c.Html)
        Liga(c, 1)
        Assert.Matches("PMF1-0<(?:(?!</tr>).)*>\$0\.00<", c.Html)
        Assert.Equal(Antes + 1400D, Saldo(c, Empresa))
    End Sub

    ' Cancelación: una factura de crédito pagada y otra sin pagar (lo que debía regresa al saldo), una de
    ' contado; una factura ya cancelada no se cancela otra vez.
    <Fact>
    Public Sub CancelacionDeFacturas()
        Dim c = Caja(), Pagada = Liga(c, 3), SinPagar = Liga(c, 4), Contado = Liga(c, 21)
        Dim Empresa = Regex.Match(Pagada, "NumEmpresa=(\d+)").Groups(1).Value
        c.Abrir(Ruta & "pago_facturas.aspx?" & Pagada)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "1000"}, {"CDescripcion", "PAGO"}}, "BtnAceptar")
        Dim Antes = Saldo(c, Empresa)
        c.Abrir(Ruta & "Cancelar_Factura.aspx?desmarcar=0&" & Pagada)
        Assert.Equal(Antes, Saldo(c, Empresa))
        c.Abrir(Ruta & "Cancelar_Factura.aspx?desmarcar=0&" & SinPagar)
        Assert.Contains("listar_solo_facturas.aspx", c.Url)
        Assert.Equal(Antes + 1000D, Saldo(c, Empresa))
        c.Abrir(Ruta & "Cancelar_Factura.aspx?desmarcar=0&" & Contado)
        Liga(c, 21)
        Assert.Matches("combo\(this,21,[^""]*"">\s*<option value=""-1"">[^<]*</option>\s*<option value=""89"">Consultar</option>\s*</select>", c.Html)
        c.Abrir(Ruta & "Cancelar_Factura.aspx?desmarcar=0&" & SinPagar)
        Assert.Contains("Factura cancelada o no encontrada", Uri.UnescapeDataString(c.Url))
    End Sub

    ' Reimpresión con folio nuevo: la factura pasa al siguiente folio de la serie, con sus artículos, y la
    ' original queda cancelada.
    <Fact>
    Public Sub ReimpresionConFolioNuevo()
        Dim c = Caja(), q = Liga(c, 6)
        c.Abrir(Ruta & "reimpresion_factura.aspx?NuevoFolio=1&" & q)
        Assert.Contains("listar_solo_facturas.aspx", c.Url)
        Liga(c, 6)
        Assert.Matches("combo\(this,6,[^""]*"">\s*<option value=""-1"">[^<]*</option>\s*<option value=""89"">Consultar</option>\s*</select>", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CFacturaInicial", "31"}, {"CFacturaFinal", "99"}}, "BtnBuscarFactura")
        Dim Nueva = Regex.Matches(c.Html, ">PMF(\d+)-0<").Cast(Of Match).Select(Function(m) CInt(m.Groups(1).Value)).Max
        Assert.True(Nueva > 30)
        c.Abrir(Ruta & "factura.aspx?" & q.Replace("NumFactura=6&", "NumFactura=" & Nueva & "&"))
        Assert.Contains("PRUEBA MF CREDITO", c.Html)
    End Sub

    ' Pagos a varias facturas (menú Aplicar Pagos; facturas 701 y 702 de prueba): $150.00 de dos facturas de $100.00 pagan la primera completa y
    ' la segunda en parte; $250.00 las pagan con la fecha del pago y lo que pasa del adeudo queda como pago a la
    ' cuenta; una empresa que no existe no se encuentra.
    <Fact>
    Public Sub PagosAVariasFacturas()
        Dim c = Caja(), Folios = {"701", "702"}
        Assert.Contains("/privivan/facturacion/pagosfacturas/pagos_facturas.aspx", Navegador.Administrador().Abrir("/privivan/selvoto_operacion.aspx"))
        c.Abrir("/privivan/facturacion/pagosfacturas/pagos_facturas.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "NO EXISTE MF"}}, "BtnBuscar")
        Assert.Contains("No se Encontro Ninguna Empresa", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "PRUEBA MF PAGOS"}}, "BtnBuscar")
        Assert.Matches(">PMF701<(.|\n)*>PMF702<", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "150"}}, "BtnBuscarPorMonto")
        Assert.Matches(">PMF" & Folios(1) & "<(?:(?!</tr>).)*>50\.00</td>", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CMonto", "250"}}, "BtnBuscarPorMonto")
        Dim Ayer = Now.AddDays(-1).ToString("dd/MM/yyyy")
        c.Enviar(New Dictionary(Of String, String) From {{"CDescripcion2", "DEPOSITO"}, {"CFecha2", Ayer}, {"CHora2", "0930"}}, "BtnPagarEstasFacturas")
        Assert.Contains("Pago Facturas: PMF" & Folios(0) & ", PMF" & Folios(1) & ", Monto:200 Pago Cuenta:50", c.Html)
        c.Abrir(Ruta & "factura.aspx?" & Liga(c, CInt(Folios(1))))
        Assert.Matches(Ayer & " 09:30[^<]*</td><td>PM DEPOSITO</td><td>\$100\.00<", c.Html)
    End Sub

    ' Cancelación de una factura de vales (folio 501 de prueba) desde el combo de la lista: los vendidos quedan
    ' cancelados, los recibidos regresan al almacén libres de la factura y el adeudo regresa al saldo; otra vez no se
    ' cancela.
    <Fact>
    Public Sub CancelacionDeFacturaDeVales()
        Dim c = Caja(), q = Liga(c, 501)
        Assert.Contains("&tipofactura=5&", q)
        Dim Empresa = Regex.Match(q, "NumEmpresa=(\d+)").Groups(1).Value, Antes = Saldo(c, Empresa)
        c.Abrir(Ruta & "Cancelar_Factura_Vales.aspx?" & q)
        Assert.Matches("90003</td>(.|\n)*90005</td>(.|\n)*90006</td>", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"RadioVendidos", "6"}, {"RadioRecibidos", "3"}, {"RadioCancelados", "0"}}, "BtnCancela")
        Assert.Contains("listar_solo_facturas.aspx", c.Url)
        Assert.Equal(Antes + 600D, Saldo(c, Empresa))
        c.Abrir(Ruta & "Cancelar_Factura_Vales.aspx?" & q)
        Assert.DoesNotContain("90004</td>", c.Html)
        Assert.Matches("90001</td>(.|\n)*90006</td>", c.Html)
        c.Enviar(New Dictionary(Of String, String), "BtnCancela")
        Assert.Contains("Factura cancelada o no encontrada", Uri.UnescapeDataString(c.Url))
    End Sub

    ' Factura de vales a crédito (tipo 6, de factura_vales): Cancelar del combo de la lista la manda a
    ' Cancelar_Factura_Vales, como la de contado (5); Cancelar y liberar sus ventas (Cancelar_Factura) la cancela.
    <Fact>
    Public Sub CancelacionDeFacturaDeValesACredito()
        Dim n = Navegador.Administrador(), A = FacturasTests.Unica()
        Dim Serie = FacturasTests.AltaSerie(n, A, 1), Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
        Dim Vale = FacturasTicketsTests.CrearVales(n, 1)
        FacturasTicketsTests.AltaCombustible(n, A, "20")
        FacturasTicketsTests.FacturarEmpresa(n, Caja, A, "2", "9")
        FacturasTicketsTests.AgregarVales(Caja, Vale, Vale)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "0"}, {"CProductoX", Regex.Match(Caja.Html, "value=""([^""]*)"">" & A & "<").Groups(1).Value}}, "BtnRealizarFactura")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CNumDepto", Regex.Match(Caja.Html, "value=""(\d+)"">General<").Groups(1).Value}}, "BtnRealizarFactura")
        Dim q = Liga(Caja, 1)
        Assert.Contains("&tipofactura=6&", q)
        Assert.Contains("TipoFactura == 6) { location.href = r + 'Cancelar_Factura_Vales.aspx?'", Caja.Html)
        Caja.Abrir(Ruta & "Cancelar_Factura.aspx?desmarcar=1&" & q)
        Liga(Caja, 1)
        Assert.Matches("combo\(this,1,[^""]*"">\s*<option value=""-1"">[^<]*</option>\s*<option value=""89"">Consultar</option>\s*</select>", Caja.Html)
    End Sub

    ' Reimpresión de un rango de la serie (menú ReImpresion Facturas): tal cual, y con folio nuevo (las originales
    ' quedan canceladas y en rojo al buscarlas otra vez).
    <Fact>
    Public Sub ReimpresionDeUnRango()
        Dim c = Caja()
        Assert.Contains("url=/privivan/facturacion/reimpresion/reimpresion.aspx", Navegador.Administrador().Abrir("/privivan/selvoto_operacion.aspx"))
        c.Abrir("/privivan/facturacion/reimpresion/reimpresion.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CFacturaInicial", "9"}, {"CFacturaFinal", "10"}}, "BtnBuscarFacturas")
        Assert.Matches(">PMF\s+9<(.|\n)*>PMF\s+10<", c.Html)
        c.Enviar(New Dictionary(Of String, String), "BtnRealizarFacturas")
        Assert.Contains("alert(""Facturas Realizadas"")", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"ChkNuevoFolio", "on"}}, "BtnRealizarFacturas")
        Assert.Contains("alert(""Facturas Realizadas"")", c.Html)
        ' El archivo de impresión de la serie lleva las facturas con folio nuevo, no solo renglones en blanco.
        Assert.Contains("M.N.", New Navegador().Abrir("/privivan/temporales/FPMF.txt"))
        c.Enviar(New Dictionary(Of String, String), "BtnBuscarFacturas")
        Assert.Contains("Facturas Canceldas : 2", c.Html)
    End Sub

    ' Reimpresión de una factura sin folio nuevo, desde el combo de la lista: regresa a la lista y la factura sigue
    ' vigente con su folio.
    <Fact>
    Public Sub ReimpresionSinFolioNuevo()
        Dim c = Caja(), q = Liga(c, 7)
        c.Abrir(Ruta & "reimpresion_factura.aspx?NuevoFolio=0&" & q)
        Assert.Contains("listar_solo_facturas.aspx", c.Url)
        Liga(c, 7)
        Assert.Matches("combo\(this,7,[^""]*"">\s*<option value=""-1"">[^<]*</option>\s*<option value=""154""", c.Html)
    End Sub

    ' Cambio de folio (menú Modificar Facturas): una factura que no existe no se muestra; a un folio que ya tiene la
    ' serie no se cambia; a uno libre sí, con sus artículos y movimientos.
    <Fact>
    Public Sub CambioDeFolio()
        Dim c = Caja()
        c.Abrir("/privivan/facturacion/modifica_facturas/modifica_facturas.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CBusquedaFact", "999"}}, "BtnBuscar")
        Assert.Contains("No se encontro la Factura", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CBusquedaFact", "11"}}, "BtnBuscar")
        Assert.Matches("MAGNA</td><td>\$18\.95</td><td>\$862\.07</td>", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CNumFacturaNuevo", "12"}}, "BtnCambiarFolio")
        Assert.Contains("ya Existe", Uri.UnescapeDataString(c.Url))
        c.Abrir("/privivan/facturacion/modifica_facturas/modifica_facturas.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CBusquedaFact", "11"}}, "BtnBuscar")
        c.Enviar(New Dictionary(Of String, String) From {{"CNumFacturaNuevo", "611"}}, "BtnCambiarFolio")
        c.Enviar(New Dictionary(Of String, String) From {{"CBusquedaFact", "611"}}, "BtnBuscar")
        Assert.Contains("PRUEBA MF CREDITO", c.Html)
        Assert.Contains("$862.07", c.Html)
    End Sub

    ' Estatus de facturas electrónicas: una fecha que no se lee no busca; sin transacciones lo dice; sin series
    ' electrónicas los folios ya son iguales al RefID.
    <Fact>
    Public Sub EstatusDeFacturasElectronicas()
        Dim c = Caja()
        c.Abrir(Ruta & "estatus_factura_electronica.aspx")
        c.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", "31/02/2026"}}, "BtnTodas")
        Assert.Contains("Fecha (DD/MM/AAAA) u Hora (HHMM) no valida", c.Html)
        c.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", "01/01/2000"}, {"CFechaFinal", "01/01/2000"}}, "BtnTodas")
        Assert.Contains("No se encontraron transacciones", c.Html)
    End Sub

    ' Nota de crédito (combo "Nota Credito (Cancelar)"): su serie es del servidor de facturación electrónica (no
    ' activada, TSeriesNC vacía), así que regresa a la lista con el aviso y la factura queda como estaba.
    <Fact>
    Public Sub NotaDeCreditoSinSerie()
        Dim c = Caja(), q = Liga(c, 19)
        c.Abrir(Ruta & "Nota_Credito.aspx?" & q)
        Assert.Contains("listar_solo_facturas.aspx?CarpetaEnFE_PDF=" & Now.ToString("yyyyMM") & "&", c.Url)
        Assert.Contains("NO SE TIENE CONFIGURADO LA SERIE DE NOTA DE CREDITO POR DEFAULT", c.Html)
        Assert.Matches("PMF19-0<(?:(?!</tr>).)*>\$1,000\.00</td><td>\$1,000\.00<", c.Html)
        Assert.Matches("combo\(this,19,[^""]*"">\s*<option value=""-1"">[^<]*</option>\s*<option value=""154"">Nota Credito", c.Html)
    End Sub

End Class
