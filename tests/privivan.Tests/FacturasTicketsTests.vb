Imports System.Text.RegularExpressions
Imports Xunit

' Facturas de tickets de crédito, de vales, de productos (PV), de depósito y débito, y de los tickets de contado de
' una empresa, por HTTP contra el programa en marcha, con series no electrónicas (la facturación electrónica no
' está activada).
Public Class FacturasTicketsTests

    ' Una empresa del tipo dado con razón social "<Clave> EMPRESA"; la caja la escoge en la selección de empresas de
    ' la opción del menú y abre su factura. Regresa el número de la empresa.
    Friend Shared Function FacturarEmpresa(ByVal n As Navegador, ByVal Caja As Navegador, ByVal Clave As String, ByVal Tipo As String, ByVal Opcion As String) As String
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Clave & " EMPRESA"}, {"CSiglas", Clave}, {"CEstado", "14"},
                                                         {"CRFC", "AAA" & New Random().Next(100000, 999999).ToString}, {"CTipoEmpresa", Tipo}}, "BtnAceptar")
        Caja.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Opcion)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Clave}}, "BtnBuscar")
        Dim Fila = Regex.Match(Caja.Html, "<td>(\d+)</td><td>" & Clave & " EMPRESA<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosEmpresa\$ctl\d+)\$ctl01", RegexOptions.Singleline)
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila.Groups(2).Value & "$ctl01"}})
        Return Fila.Groups(1).Value
    End Function

    ' Crea e imprime Cantidad vales del producto de vale 11 (quedan en almacén) y regresa el primero.
    Friend Shared Function CrearVales(ByVal n As Navegador, ByVal Cantidad As Integer) As Integer
        n.Abrir("/privivan/vales/crear_vales.aspx")
        Dim Inicial = CInt(Regex.Match(n.Html, "value=""(\d+)"" name=""CValeInicial""").Groups(1).Value)
        n.Enviar(New Dictionary(Of String, String) From {{"CCantidad", Cantidad.ToString}, {"CValeFinal", (Inicial + Cantidad - 1).ToString}}, "BtnAceptar")
        Return Inicial
    End Function

    ' Da de alta un combustible con su precio.
    Friend Shared Sub AltaCombustible(ByVal n As Navegador, ByVal Descripcion As String, ByVal Precio As String)
        n.Abrir("/privivan/gasolinera/administracion/productos/alta_producto.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CCodigo", Descripcion}, {"CPrecio", Precio}, {"CDescripcion", Descripcion}, {"CUnidad", "LTS"}, {"CTipo", "1"}}, "BtnAceptar")
    End Sub

    ' Agrega un renglón de vales (del primero al último) a la factura de vales.
    Friend Shared Sub AgregarVales(ByVal Caja As Navegador, ByVal Inicial As Integer, ByVal Final As Integer)
        Dim Fila = Regex.Match(Caja.Html, "name=""(DatosFactura\$ctl\d+)\$CCantidad""").Groups(1).Value
        Caja.Enviar(New Dictionary(Of String, String) From {{Fila & "$CCantidad", (Final - Inicial + 1).ToString}, {Fila & "$CValeInicial", Inicial.ToString},
                                                            {Fila & "$CValeFinal", Final.ToString}}, Fila & "$BtnAgregar")
    End Sub

    ' Factura de vales (menú opción 9) de contado: dos rangos de vales en almacén, su IVA y total; los vales quedan en
    ' tránsito con la factura; a crédito no se deja a una empresa de contado.
    <Fact>
    Public Sub FacturaDeVales()
        Dim n = Navegador.Administrador(), A = FacturasTests.Unica()
        Dim Serie = FacturasTests.AltaSerie(n, A, 40)
        Dim Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
        Dim Inicial = CrearVales(n, 5)
        AltaCombustible(n, A, "20")
        FacturarEmpresa(n, Caja, A, "0", "9")
        Assert.True(Caja.Url.Contains("/facturacion/factura_vales/factura_vales.aspx?opcion=9&NumEmpresa="), Uri.UnescapeDataString(Caja.Url))
        AgregarVales(Caja, Inicial, Inicial + 1)
        AgregarVales(Caja, Inicial + 2, Inicial + 4)
        Assert.Matches("id=""LIVA"">\$68\.97<(.|\n)*id=""LTotal"">\$500\.00<", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CProductoX", Regex.Match(Caja.Html, "value=""([^""]*)"">" & A & "<").Groups(1).Value}}, "BtnRealizarFactura")
        Assert.True(Caja.Url.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF="), Uri.UnescapeDataString(Caja.Url))
        Assert.Matches(">" & A & "</td><td><span[^>]*>41<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        n.Abrir("/privivan/vales/consultar_vales.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CCodigoBarras", "11" & (Inicial + 4).ToString.PadLeft(7, "0"c)}}, "BtnBuscarPorCodigo")
        Assert.Equal("EN TRANSITO", Regex.Match(n.Html, "id=""LEstadoVale"">([^<]*)<").Groups(1).Value)
        ' Los mismos vales otra vez: ya no están en almacén (err 1400) y no se hace otra factura.
        FacturarEmpresa(n, Caja, A, "0", "9")
        AgregarVales(Caja, Inicial, Inicial + 1)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CProductoX", Regex.Match(Caja.Html, "value=""([^""]*)"">" & A & "<").Groups(1).Value}}, "BtnRealizarFactura")
        Assert.Contains("err=1400", Caja.Url)
        Assert.Matches(">" & A & "</td><td><span[^>]*>41<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        ' A crédito no se deja: la empresa no es de crédito.
        FacturarEmpresa(n, Caja, FacturasTests.Unica(), "0", "9")
        AgregarVales(Caja, Inicial, Inicial + 1)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "0"}}, "BtnRealizarFactura")
        Assert.Contains("No puedes hacer una Factura de Credito si la Empresa no es de Credito", Caja.Html)
    End Sub

    ' Factura de vales a crédito (TipoFactura 6) de una empresa de crédito, con el combustible sembrado MAGNA y el
    ' departamento de la empresa: su consulta en el mantenimiento de facturas muestra su tipo.
    <Fact>
    Public Sub FacturaDeValesACredito()
        Dim n = Navegador.Administrador(), A = FacturasTests.Unica()
        Dim Serie = FacturasTests.AltaSerie(n, A, 60)
        Dim Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
        Dim Inicial = CrearVales(n, 2)
        FacturarEmpresa(n, Caja, A, "2", "9")
        AgregarVales(Caja, Inicial, Inicial + 1)
        ' A crédito (el monto no cubre el total) pide el departamento al que se cargan las ventas.
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "0"}, {"CProductoX", Regex.Match(Caja.Html, "value=""([^""]*)"">MAGNA<").Groups(1).Value}}, "BtnRealizarFactura")
        Assert.Contains("Seleccione un Departamento para Continuar", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CNumDepto", Regex.Match(Caja.Html, "value=""(\d+)"">General<").Groups(1).Value}}, "BtnRealizarFactura")
        Assert.True(Caja.Url.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF="), Uri.UnescapeDataString(Caja.Url))
        Caja.Abrir("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CFacturaInicial", "60"}, {"CFacturaFinal", "60"}}, "BtnBuscarFactura")
        Dim m = Regex.Match(Caja.Html, "combo\(this,(\d+),(\d+),6,\d,&#39;[^&]*&#39;,(\d+),")
        Assert.True(m.Success, "sin la factura de vales a crédito")
        Assert.Contains("VALES CREDITO", Caja.Abrir("/privivan/facturacion/mantenimiento_facturas/factura.aspx?NumFactura=" & m.Groups(1).Value & "&NumSerie=" & m.Groups(2).Value & "&NumEmpresa=" & m.Groups(3).Value))
    End Sub

    ' Escoge en la selección de empresas de la opción del menú la empresa de razón social dada y abre su factura.
    Private Shared Sub Escoger(ByVal Caja As Navegador, ByVal RazonSocial As String, ByVal Opcion As String)
        Caja.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Opcion)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", RazonSocial}}, "BtnBuscar")
        Dim Fila = Regex.Match(Caja.Html, RazonSocial & "<(?:(?!</tr>).)*__doPostBack\(&#39;(DatosEmpresa\$ctl\d+)\$ctl01", RegexOptions.Singleline).Groups(1).Value
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl01"}})
    End Sub

    ' Vende una pieza de ACEITE de contado ($85) y regresa el folio de su ticket.
    Private Shared Function TicketDeContado(ByVal n As Navegador) As String
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "10#0"}, {"CVolumen", "1"}}, "BtnAceptar")
        n.Abrir("/privivan/gasolinera/operacion/cancelarnotas/cancelar_notas.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnTodas")
        Dim Contado = Regex.Matches(n.Html, "<td>1</td><td>(\d+)</td><td>[^<]*</td><td>\$85\.00</td><td>[^<]*</td><td>DESP1</td><td>&nbsp;</td>")
        Return Contado.Cast(Of Match).Max(Function(m) CLng(m.Groups(1).Value)).ToString
    End Function

    ' Un ticket de contado cargado a la empresa del centro (ventas basadas en tickets): regresa su folio, por el que
    ' se encuentra el ticket de crédito de la empresa que lo apunta.
    Private Shared Function TicketDeCredito(ByVal n As Navegador, ByVal Centro As String) As String
        Dim Folio = TicketDeContado(n)
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx?NumCentro=" & Centro)
        n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Folio}}, "BtnBuscarFolio")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "Venta Ticket"}}, "BtnAceptar")
        Return Folio
    End Function

    ' Factura de crédito de tickets (menú opción 6) de una empresa de crédito: dos tickets de crédito (dados por el
    ' folio del ticket de contado que cargan) en un renglón con su IVA y total; la factura queda por pagar, los
    ' tickets facturados y la serie en su siguiente folio. Un ticket que no es de la empresa no se factura.
    <Fact>
    Public Sub FacturaCreditoDeTickets()
        Dim Centro = CentrosTests.IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = CentrosTests.Siglas()
            Dim Serie = FacturasTests.AltaSerie(n, Sig, 70)
            Dim Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
            Dim Numero = CentrosTests.AltaCentro(n, Sig, "127.0.0.1:" & CentrosTests.PuertoCentro)
            Dim Uno = TicketDeCredito(n, Numero), Dos = TicketDeCredito(n, Numero)
            Escoger(Caja, "Empresa " & Sig, "6")
            Assert.Contains("/facturacion/factura_credito/factura_credito_tickets.aspx?NumEmpresa=", Caja.Url)
            Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", "999999"}}, "BtnFolios")
            Assert.Contains("Estos Movimientos Ya estan Facturados", Caja.Html)
            Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Uno & "," & Dos}}, "BtnFolios")
            Assert.Matches("id=""LIVA"">\$23\.45<(.|\n)*id=""LTotal"">\$170\.00<", Caja.Html)
            Caja.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
            Assert.True(Caja.Url.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF="), Uri.UnescapeDataString(Caja.Url))
            Assert.Matches(">" & Sig & "</td><td><span[^>]*>71<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
            Escoger(Caja, "Empresa " & Sig, "6")
            Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Uno}}, "BtnFolios")
            Assert.Contains("Estos Movimientos Ya estan Facturados", Caja.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    ' Factura de tickets de contado (menú opción 5) a una empresa: dos tickets con su IVA y total; un folio que no
    ' existe no deja facturar y se muestra; la factura queda pagada y los tickets facturados.
    <Fact>
    Public Sub FacturaDeTicketsDeContado()
        Dim n = Navegador.Administrador(), A = FacturasTests.Unica()
        Dim Serie = FacturasTests.AltaSerie(n, A, 90)
        Dim Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
        Dim Uno = TicketDeContado(n), Dos = TicketDeContado(n)
        FacturarEmpresa(n, Caja, A, "0", "5")
        Assert.Contains("/facturacion/factura_tickets/factura_tickets.aspx?opcion=5&NumEmpresa=", Caja.Url)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Uno & ",999999"}}, "BtnFolios")
        Assert.Contains("AL MENOS UNO NO SE PUEDE FACTURAR", Caja.Html)
        Assert.Contains("id=""LTicketsNoEncontrados"">999999<", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Uno & "," & Dos}}, "BtnFolios")
        Assert.Matches("id=""LTotal"">\$\d", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
        Assert.True(Caja.Url.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF="), Uri.UnescapeDataString(Caja.Url))
        Assert.Matches(">" & A & "</td><td><span[^>]*>91<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        FacturarEmpresa(n, Caja, FacturasTests.Unica(), "0", "5")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Dos}}, "BtnFolios")
        Assert.Contains(">Ticket Facturado<", Caja.Html)
        ' Dos tickets buscados en una ventana; otra factura uno de ellos: la primera ya no factura ninguno.
        Dim Tres = TicketDeContado(n), Cuatro = TicketDeContado(n)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Tres & "," & Cuatro}}, "BtnFolios")
        Dim Ventana = Caja.Html, UrlVentana = Caja.Url
        Caja.Enviar(New Dictionary(Of String, String) From {{"CFolios", Tres}}, "BtnFolios")
        Caja.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura")
        Caja.Html = Ventana : Caja.Url = UrlVentana
        Assert.Contains("AL MENOS UNO NO SE PUEDE FACTURAR", Caja.Enviar(New Dictionary(Of String, String), "BtnRealizarFactura"))
        Assert.Matches(">" & A & "</td><td><span[^>]*>92<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
    End Sub

    ' Factura de depósito (menú opción 2) de una empresa de débito: con más comentarios que los que pide la forma de
    ' pago no hay factura; sin ellos queda pagada, la serie en su siguiente folio y el saldo de la empresa sube el
    ' depósito.
    <Fact>
    Public Sub FacturaDeDeposito()
        Dim n = Navegador.Administrador(), A = FacturasTests.Unica()
        Dim Serie = FacturasTests.AltaSerie(n, A, 60)
        Dim Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
        FacturarEmpresa(n, Caja, A, "1", "2")
        Assert.Contains("/facturacion/factura_deposito/factura_deposito.aspx?opcion=2&NumEmpresa=", Caja.Url)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "1160"}, {"CConcepto", "DEPOSITO"}, {"CInfoAdicional", "BANCO,1234"}}, "BtnAceptar")
        Assert.Contains("Complete la informacion en el campo Comentarios", Caja.Html)
        Caja.Enviar(New Dictionary(Of String, String) From {{"CMonto", "1160"}, {"CConcepto", "DEPOSITO"}, {"CInfoAdicional", "BANCO"}}, "BtnAceptar")
        Assert.True(Caja.Url.Contains("/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF="), Uri.UnescapeDataString(Caja.Url))
        Assert.Matches(">" & A & "</td><td><span[^>]*>61<", n.Abrir("/privivan/facturacion/series/series_facturas.aspx"))
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", A}}, "BtnBuscar")
        Assert.Matches(New Regex(A & " EMPRESA<(?:(?!</tr>).)*>1,160\.00<", RegexOptions.Singleline), Caja.Html)
    End Sub

End Class
