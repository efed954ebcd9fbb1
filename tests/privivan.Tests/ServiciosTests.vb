Imports System.Linq
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

' Servicios web: autocompletado, terminales de pago electrónico y su página de estatus, sistemas
' externos, reportes personalizados y la entrega a COVES; llamados por HTTP como los llaman sus clientes.
Public Class ServiciosTests
    Private Const Estatus As String = "/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx"
    Private Shared ReadOnly Azar As New Random

    Private Shared Function Campos(ParamArray Pares() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' Takes name/value pairs in order, so the array needs an even length or Pares(i + 1) runs
        ' past the end. A repeated name keeps its last value: Campos("a", "1", "a", "2") gives {a:
        ' "2"}.
        For i = 0 To Pares.Length - 1 Step 2 : d(Pares(i)) = Pares(i + 1) : Next
        Return d
    End Function

    ' Llamada SOAP 1.1 a /privivan/ws/<Servicio>.asmx con los parámetros dados (nombre, valor, …).
    Private Shared Function Soap(ByVal Servicio As String, ByVal Metodo As String, ParamArray Pares() As String) As String
        Dim Cuerpo As New StringBuilder
        For i = 0 To Pares.Length - 1 Step 2
            ' Each value is HTML-encoded so that <, > and & cannot break the XML. Names are
            ' inserted as they are and must be valid element names.
            Cuerpo.AppendFormat("<{0}>{1}</{0}>", Pares(i), WebUtility.HtmlEncode(Pares(i + 1)))
        Next
        Return SoapXml(Servicio, Metodo, Cuerpo.ToString)
    End Function

    Private Shared Function SoapXml(ByVal Servicio As String, ByVal Metodo As String, ByVal Cuerpo As String) As String
        ' Cuerpo goes into the method element verbatim. Callers of SoapXml therefore pass ready
        ' XML and may use the xsi and xsd prefixes declared here.
        Dim Sobre = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" " &
                    "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" &
                    "<soap:Body><" & Metodo & " xmlns=""http://tempuri.org/"">" & Cuerpo & "</" & Metodo & "></soap:Body></soap:Envelope>"
        Dim Pedido As New HttpRequestMessage(HttpMethod.Post, Navegador.Base & "/privivan/ws/" & Servicio & ".asmx")
        Pedido.Content = New StringContent(Sobre, Encoding.UTF8, "text/xml")
        ' The ASMX endpoint dispatches on this quoted SOAPAction, which must be the tempuri.org
        ' namespace followed by the method name.
        Pedido.Headers.Add("SOAPAction", """http://tempuri.org/" & Metodo & """")
        Using Cliente As New HttpClient
            ' Blocks on the call and returns the body whatever the HTTP status, so a SOAP fault
            ' still comes back as text for Valor to search.
            Return Cliente.SendAsync(Pedido).Result.Content.ReadAsStringAsync.Result
        End Using
    End Function

    Private Shared Function Valor(ByVal Xml As String, ByVal Etiqueta As String) As String
        ' Returns the text of the first leaf element with exactly that tag and no attributes, or
        ' "" when none matches. Etiqueta is used as a regex unescaped. Example:
        ' "<NumError>0</NumError>" gives "0".
        Return Regex.Match(Xml, "<" & Etiqueta & ">([^<]*)<").Groups(1).Value
    End Function

    ' Los tipos de transacción 1 y 2 (la página de estatus los trata aparte) dados de alta en su página si faltan.
    Private Shared Sub TiposDeTransaccion(ByVal n As Navegador)
        ' Each pass adds one transaction type and asks the service again, and stops once type 2 is
        ' listed. On an existing database it adds nothing.
        While Not Soap("WS_PagoElectronico", "TipoTransaccionesPagoElectronico").Contains("<TipoTransaccion>2<")
            n.Abrir("/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion=0")
            n.Enviar(Campos("txtDescripcion", "TIPO PRUEBA"), "btnAlta")
        End While
    End Sub

    ' Una terminal dada de alta en alta_vf.aspx; devuelve su número de serie.
    Private Shared Function Terminal(ByVal n As Navegador) As String
        ' Next's upper bound is exclusive, so the serial always has six digits (100000–999998).
        Dim Serie = Azar.Next(100000, 999999).ToString
        n.Abrir("/privivan/gasolinera/configuracion/vf/alta_vf.aspx")
        n.Enviar(Campos("CDescripcion", "TPV " & Serie, "CDireccionIP", "127.0.0.1", "CNumSerie", Serie), "BtnAceptar")
        Return Serie
    End Function

    Private Shared Function Prepago(ByVal Tipo As Integer, ByVal PosCarga As Integer, ByVal Monto As String, ByVal Serie As String) As String
        ' Only the type, load position, amount and serial vary. The card ID, product, odometer and
        ' empty credentials are fixed.
        Return Soap("WS_PagoElectronico", "AplicarPrepago_PC", "TipoTransaccion", Tipo.ToString, "NumPosCarga", PosCarga.ToString, "ID", "4111",
                    "Producto", "1", "Monto", Monto, "Usuario", "", "Clave", "", "NumSerie", Serie, "Kilometraje", "1000", "Dependencia", "")
    End Function

    ' La página de estatus con el tipo dado, de la última hora hasta el fin del día.
    Private Shared Function VerEstatus(ByVal n As Navegador, ByVal Tipo As Integer) As String
        n.Abrir(Estatus)
        Return n.Enviar(Campos("ddTipoTransaccion", Tipo.ToString, "CHoraFinal", "2359"), "BtnTodas")
    End Function

    <Fact>
    Public Sub AutocompletadoDevuelveProductosYDespachadores()
        ' Posts JSON to the ASMX script endpoint "<service>/<method>", whose reply wraps the
        ' result in a "d" property.
        Dim Json = Function(Metodo As String, Prefijo As String) New HttpClient().PostAsync(Navegador.Base & "/privivan/ws/WSBusquedas.asmx/" & Metodo,
            New StringContent("{""prefixText"":""" & Prefijo & """,""count"":10}", Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync.Result
        Assert.Contains("""10,ACEITE""", Json("BuscarProducto", "ACE"))
        ' A one-letter prefix yields d = null, while three letters ("ACE") already find product
        ' 10.
        Assert.Equal("{""d"":null}", Json("BuscarProducto", "A"))
        ' A lowercase prefix still finds DESP1.
        Assert.Contains("""1,DESP1""", Json("BuscarDespachador", "desp"))
    End Sub

    <Fact>
    Public Sub TerminalPrepagaYFinalizaUnaVentaQueMuestraLaPaginaDeEstatus()
        Dim n = Navegador.Administrador()
        TiposDeTransaccion(n)
        ' A random amount with the fixed ".25" cents identifies this run's sale on the status
        ' page; the expired-authorization test uses ".75".
        Dim Serie = Terminal(n), Monto = Azar.Next(100, 999).ToString & ".25"
        Dim Sesion = Soap("WS_PagoElectronico", "IniciarSesion", "NumSerie", Serie, "DireccionIP", "127.0.0.1", "Descripcion", "TPV")
        Assert.Equal("0", Valor(Sesion, "NumError"))
        Assert.Equal(Serie, Valor(Sesion, "NumSerie"))
        ' Load position 1 is shared with the expired-authorization test. It reads AUTORIZADA after
        ' the prepayment and DISPONIBLE again after finalization.
        Dim Transaccion = Valor(Prepago(1, 1, Monto, Serie), "NumTransaccionPE")
        Assert.Equal("AUTORIZADA", Valor(Soap("WS_PagoElectronico", "Estado_PC", "NumPosCarga", "1"), "EstadoPC"))
        ' The authorized transaction must be listed as pending for this serial before it can be
        ' finalized.
        Assert.Contains("<NumTransaccionPE>" & Transaccion & "<", Soap("WS_PagoElectronico", "VentasPorFinalizar_PC", "NumSerie", Serie))
        Dim Fin = Soap("WS_PagoElectronico", "FinalizarVenta_PCFin", "NumTransaccionPE", Transaccion, "NumPosCarga", "1", "transaccionId", "0", "Impreso", "true")
        Assert.Equal("0", Valor(Fin, "NumError"))
        Assert.Equal("DISPONIBLE", Valor(Soap("WS_PagoElectronico", "Estado_PC", "NumPosCarga", "1"), "EstadoPC"))
        Assert.Contains(Monto, VerEstatus(n, 1))
    End Sub

    <Fact>
    Public Sub TerminalDesconocidaYPosicionNoDisponibleDanError()
        ' Serial "0" belongs to no registered terminal, so the session is refused with NumError 1.
        Dim Sesion = Soap("WS_PagoElectronico", "IniciarSesion", "NumSerie", "0", "DireccionIP", "127.0.0.1", "Descripcion", "X")
        Assert.Equal("1", Valor(Sesion, "NumError"))
        ' Position 99 is not available, so the prepayment fails before the serial matters.
        Dim r = Prepago(1, 99, "100", "0")
        Assert.Equal("1", Valor(r, "NumError"))
        Assert.Contains("NO ESTA DISPONIBLE", Valor(r, "Respuesta"))
    End Sub

    <Fact>
    Public Sub AutorizacionCaducadaSeResuelveEnLaPaginaDeEstatus()
        Dim n = Navegador.Administrador()
        TiposDeTransaccion(n)
        Dim Serie = Terminal(n), Monto = Azar.Next(100, 999).ToString & ".75"
        Dim Transaccion = Valor(Prepago(2, 1, Monto, Serie), "NumTransaccionPE")
        Soap("WS_PagoElectronico", "CancelarAutorizacion_PCFin", "NumTransaccionPE", Transaccion, "NumPosCarga", "1")
        ' Finds the postback target of the "Caduc y Aplicada" link in the same table row as this
        ' run's amount. The apostrophes are HTML-encoded as &#39;, and the tempered (?!</tr>)
        ' keeps the match inside one row.
        Dim Renglon = Regex.Match(VerEstatus(n, 2), "__doPostBack\(&#39;(dgResultados\$ctl\d+\$btnOpcion1)&#39;[^>]*>Caduc y Aplicada</a>(?:(?!</tr>).)*?" & Regex.Escape(Monto), RegexOptions.Singleline)
        Assert.True(Renglon.Success)
        ' Posting only __EVENTTARGET stands for clicking that link.
        Dim Html = n.Enviar(Campos("__EVENTTARGET", Renglon.Groups(1).Value))
        Assert.Matches("(?s)CADUCADA Y APLICADA(?:(?!</tr>).)*?" & Regex.Escape(Monto), Html)
    End Sub

    <Fact>
    Public Sub SistemaExternoLeeUnaEmpresaYUnaVenta()
        ' "X" plus seven uppercase hex digits gives eight characters that are unique per run. They
        ' serve as acronym, name and RFC.
        Dim n = Navegador.Administrador(), Sig = "X" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(Campos("CRazonSocial", "Empresa " & Sig, "CSiglas", Sig, "CRFC", "R" & Sig & "01", "CRFC2", "AB1", "CEstado", "1", "CTipoEmpresa", "1"), "BtnAceptar")
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(Campos("CBusqueda", Sig), "BtnBuscar")
        ' Follows the link in the first result row of the company search.
        n.Enviar(Campos("__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"))
        n.Enviar(Campos("TipoMovimiento", "1", "CMonto", "150", "CDescripcion", "Cargo", "ChkImprimir", "on"), "BtnAceptar")
        ' The movement number comes from the receipt link the page shows because ChkImprimir was
        ' on. It is later queried as the sale folio.
        Dim NumMov = Regex.Match(n.Html, "comprobante_cargo_abono_ticket\.aspx\?NumMov=(\d+)").Groups(1).Value
        Assert.Equal("Empresa " & Sig, Valor(Soap("WS_SistemasExternos", "ConsultarEmpresa", "Siglas", Sig), "RazonSocial"))
        Dim Venta = Soap("WS_SistemasExternos", "ConsultarVenta", "Folio", NumMov)
        Assert.Equal(Sig, Valor(Venta, "Siglas"))
        ' The external service reports the 150 charge with four decimals.
        Assert.Equal("150.0000", Valor(Venta, "Monto"))
    End Sub

    <Fact>
    Public Sub DepositoJapayAbonaAlDespachadorUnaSolaVez()
        ' Only the operator and the operation code vary. The code is what detects a repeated
        ' deposit.
        Dim Deposito = Function(Despachador As String, Operacion As String) Soap("WS_SistemasExternos", "DepositoJapay", "TipoDispositivo", "KIOSCO",
            "NombreDispositivo", "JAPAY1", "FechaDispositivo", "2026-01-02T10:00:00", "UsuarioJapay", "japay", "ClaveJapay", "x",
            "CodigoOperacion", Operacion, "Despachador", Despachador, "MontoDeposito", "500")
        ' Ten random hex characters keep the code unused on every run.
        Dim Codigo = Guid.NewGuid.ToString("N").Substring(0, 10)
        Dim r = Deposito("1", Codigo)
        Assert.Equal("OK", Valor(r, "Respuesta"))
        Assert.Equal("1", Valor(r, "NumDesp"))
        Assert.Equal("false", Valor(r, "HuboError"))
        ' Repeating the same code is rejected with HuboError true, so the dispatcher is credited
        ' once.
        r = Deposito("1", Codigo)
        Assert.Contains("YA REGISTRADO", Valor(r, "Respuesta"))
        Assert.Equal("true", Valor(r, "HuboError"))
        ' A fresh code (Codigo & "b") keeps the duplicate check from answering before the
        ' dispatcher lookup.
        Assert.Contains("NO EXISTE EL DESPACHADOR", Valor(Deposito("999999", Codigo & "b"), "Respuesta"))
    End Sub

    <Fact>
    Public Sub ReportePersonalizadoCorreElProcedimientoYReportesWSPideLaClaveDeLaEmpresa()
        ' Parametros is an array whose items are also named Parametros. Valor needs xsi:type
        ' because its declared type gives no string schema.
        Dim Cuerpo = "<Procedimiento>ws_ConsultarEmpresa</Procedimiento><Parametros><Parametros><Nombre>@Siglas</Nombre>" &
                     "<Valor xsi:type=""xsd:string"">NOEXISTE</Valor><Tipo>VarChar</Tipo></Parametros></Parametros>"
        ' The key element's content is already entity-encoded because SoapXml inserts the body
        ' verbatim. The report runs and answers OK even though the acronym does not exist.
        Assert.Equal("OK", Valor(SoapXml("WS_ReportesPersonalizados", "ReportePersonalizado", Cuerpo & "<Clave>&lt;REPORTS_SERVICE_KEY&gt;</Clave>"), "Respuesta"))
        Assert.Equal("CLAVE INCORRECTA", Valor(SoapXml("WS_ReportesPersonalizados", "ReportePersonalizado", Cuerpo & "<Clave>x</Clave>"), "Respuesta"))
        ' ReportesWS checks an RFC and password instead of a key, and rejects a nonexistent RFC's
        ' password.
        Assert.Equal("CONTRASEÑA INCORRECTA", Valor(SoapXml("ReportesWS", "ReportePersonalizado", Cuerpo & "<RFC>NOEXISTE</RFC><Contra>x</Contra>"), "Respuesta"))
    End Sub

    <Fact>
    Public Sub AbrirCovesEntregaLaSesionDeLaEstacion()
        Dim n = Navegador.Administrador()
        Dim Pagina = n.Abrir("/privivan/abrir_coves.aspx")
        ' The page hands the session over in a form that posts to /coves/, and the test expects
        ' the exact IDSession value.
        Assert.Contains("<form method=""post"" action=""/coves/"">", Pagina)
        Assert.Contains("<input type=""hidden"" name=""IDSession"" value=""0000000000000081"" />", Pagina)
    End Sub

    ' Exportar ventas de pago electrónico a un centro (opción 91): las ventas de la empresa del tipo 1 (SIGGO) pagadas
    ' con la dependencia 1 (CENA) van a la empresa CENA del centro (stubs/centro); con el centro fuera de línea, el
    ' error en la página. Las ventas las escribe el control de las bombas: aquí, la consola SQL.
    <Fact>
    Public Sub ExportarVentasDePagoElectronicoAlCentro()
        Const Tipo = "/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion=1"
        Dim n = Navegador.Administrador(), Sig = CentrosTests.Siglas()
        TiposDeTransaccion(n)
        CentrosTests.AltaCentro(n, Sig, "127.0.0.1:" & CentrosTests.PuertoCentro)
        n.Abrir(Tipo)
        ' The company's number is read from the dropdown option labelled "Empresa <Sig>".
        Dim Empresa = Regex.Match(n.Html, "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
        ' Changing ddNumEmpresa by postback reloads the form for that company before the export
        ' fields are posted.
        n.Enviar(Campos("__EVENTTARGET", "ddNumEmpresa", "ddNumEmpresa", Empresa, "ddTipoVenta", "0"))
        n.Enviar(Campos("chkExportarMovimientos", "on", "txtSiglasEmpCentro", "CENA"), "btnAlta")
        n.Abrir(Tipo)
        ' Two postbacks on the same link of the first dependency row. The first carries no fields;
        ' the second carries the description CENA.
        n.Enviar(Campos("__EVENTTARGET", "DatosDependencias$ctl01$ctl00"))
        n.Enviar(Campos("__EVENTTARGET", "DatosDependencias$ctl01$ctl00", "DatosDependencias$ctl01$txtDescripcion", "CENA"))
        UsuariosTests.Consola(n)
        For Each Monto In {"111.50", "222.25"}
            ' Each batch inserts a movement and a status-3 electronic-payment transaction with
            ' dependency 1. @@IDENTITY links the transaction to the movement. BtnPlay.x/.y stand
            ' for the image-button click.
            n.Enviar(Campos("CSQL", "Insert Into TMovs (NumEs, NumEmpresa, TipoMov, TipoVenta, Producto, Precio, Volumen, Monto, Descripcion, Fecha) Values (1, " & Empresa &
                            ", 3, 0, 1, 20.5, 5, " & Monto & ", '1234', getdate()) Insert Into TTransaccionesPagoElectronico (TipoTransaccion, NumMov, NumDependencia, Estado) " &
                            "Values (1, @@IDENTITY, 1, 3)", "BtnPlay.x", "1", "BtnPlay.y", "1"))
        Next
        n.Abrir("/privivan/gasolinera/operacion/exportarventaspagoelectronico/exportar_ventas_pago_electronico.aspx")
        ' The window runs from yesterday 00:00 to tomorrow 23:59, so rows stamped with getdate()
        ' are found at any hour.
        Dim Fechas = Campos("CFechaInicial", Now.AddDays(-1).ToString("dd/MM/yyyy"), "CHoraInicial", "0000", "CFechaFinal", Now.AddDays(1).ToString("dd/MM/yyyy"), "CHoraFinal", "2359")
        ' With the center not running, the search leaves a non-empty message in lblMensaje.
        Assert.Matches("id=""lblMensaje""[^>]*>[^<]+<", n.Enviar(Fechas, "BtnBuscar"))
        Dim Centro = CentrosTests.IniciarCentro()
        ' Finally kills the center process even when an assertion fails.
        Try
            ' One ChkExportar checkbox per sale row. The query is lazy and is enumerated by both
            ' Count and ToDictionary.
            Dim Ventas = Regex.Matches(n.Enviar(Fechas, "BtnBuscar"), "name=""(DatosTicketsExportar\$ctl\d+\$ChkExportar)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value)
            Assert.Contains(">CLIENTE A DEL CENTRO<", n.Html)
            Assert.Equal(2, Ventas.Count)
            ' Every found checkbox is posted as checked together with btnExportar.
            n.Enviar(Ventas.ToDictionary(Function(v) v, Function(v) "on"), "btnExportar")
        Finally
            Centro.Kill()
        End Try
        ' After the export both sale rows show their checkbox disabled.
        Assert.Equal(2, Regex.Matches(n.Html, "ChkExportar"" disabled=""disabled""").Count)
        UsuariosTests.Consola(n)
        n.Enviar(Campos("CSQL", "Select Cancelado, FolioCR From TMovs Where NumEmpresa = " & Empresa, "BtnPlay.x", "1", "BtnPlay.y", "1"))
        ' Each of the company's two movements must now have Cancelado = 1 and a positive FolioCR.
        Assert.Equal(2, Regex.Matches(n.Html, "<td>1</td><td>[1-9]\d*</td>").Count)
        ' Un tipo sin lista de dependencias (no es el 1) busca con las siglas de su empresa en el centro y las ventas sin dependencia.
        n.Abrir(Tipo.Replace("TipoTransaccion=1", "TipoTransaccion=0"))
        n.Enviar(Campos("__EVENTTARGET", "ddNumEmpresa", "ddNumEmpresa", Empresa, "ddTipoVenta", "0"))
        n.Enviar(Campos("txtDescripcion", "PAGO " & Sig, "chkExportarMovimientos", "on", "txtSiglasEmpCentro", "CENA"), "btnAlta")
        Dim Pagina = "/privivan/gasolinera/operacion/exportarventaspagoelectronico/exportar_ventas_pago_electronico.aspx"
        ' The new type's number is read from the export page's type dropdown by its description.
        Dim Nuevo = Regex.Match(n.Abrir(Pagina), "<option value=""(\d+)"">PAGO " & Sig & "<").Groups(1).Value
        UsuariosTests.Consola(n)
        ' The sale uses the new type with NumDependencia 0, matching a type that has no dependency
        ' list.
        n.Enviar(Campos("CSQL", "Insert Into TMovs (NumEs, NumEmpresa, TipoMov, TipoVenta, Producto, Precio, Volumen, Monto, Descripcion, Fecha) Values (1, " & Empresa &
                        ", 3, 0, 1, 20.5, 5, 333.75, '1234', getdate()) Insert Into TTransaccionesPagoElectronico (TipoTransaccion, NumMov, NumDependencia, Estado) " &
                        "Values (" & Nuevo & ", @@IDENTITY, 0, 3)", "BtnPlay.x", "1", "BtnPlay.y", "1"))
        n.Abrir(Pagina)
        ' Selecting the type by postback switches the search to it before the dates are posted.
        n.Enviar(Campos("__EVENTTARGET", "ddTipoPagoElectronico", "ddTipoPagoElectronico", Nuevo))
        Centro = CentrosTests.IniciarCentro()
        Try
            ' The 333.75 sale is listed and the center's customer name appears, showing the lookup
            ' by the company's center acronym.
            Assert.Contains(">333.75", n.Enviar(Fechas, "BtnBuscar"))
            Assert.Contains(">CLIENTE A DEL CENTRO<", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub
End Class
