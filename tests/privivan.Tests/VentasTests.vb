Imports System.Linq
Imports System.Text.RegularExpressions
Imports Xunit

' Ventas de combustible y productos y sus movimientos, por HTTP contra el programa en marcha.
' Datos de db/: el despachador DESP1, las posiciones 1 y 2 (libres), el combustible MAGNA a $20 y el producto
' ACEITE (10, no combustible) con 1000 piezas en el exhibidor 1, que comparten las pruebas.
Public Class VentasTests

    Private Const Contado As String = "/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx"
    Private Const Notas As String = "/privivan/gasolinera/operacion/cancelarnotas/cancelar_notas.aspx"

    Private Shared Sub VenderAceite(ByVal n As Navegador, ByVal Piezas As String)
        n.Abrir(Contado)
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "10#0"}, {"CVolumen", Piezas}}, "BtnAceptar")
    End Sub

    ' El folio de la nota más reciente de productos (cancelar_notas, las del día: el mayor).
    Private Shared Function UltimaNota(ByVal n As Navegador) As String
        n.Abrir(Notas)
        n.Enviar(New Dictionary(Of String, String), "BtnTodas")
        Return Regex.Matches(n.Html, "<tr[^>]*>\s*<td>1</td><td>(\d+)</td>").Cast(Of Match).Max(Function(m) CInt(m.Groups(1).Value)).ToString
    End Function

    ' El folio del movimiento más reciente: el mayor de los últimos movimientos (selvoto_movimientos), que no
    ' espera al minuto siguiente como las listas por fecha y hora.
    Private Shared Function UltimoMovimiento(ByVal n As Navegador) As String
        n.Abrir("/privivan/gasolinera/consultas/movimientos/selvoto_movimientos.aspx")
        Return Regex.Matches(n.Html, "lblImg_\d+"".*?</td><td>\d+</td><td>(\d+)</td>").Cast(Of Match).Max(Function(m) CInt(m.Groups(1).Value)).ToString
    End Function

    <Fact>
    Public Sub VentaManualDeContadoYExistencia()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "2")
        Assert.Contains("Venta Manual Contado: DESP1, Volumen:2, Producto:ACEITE", n.Html)
        VenderAceite(n, "100000")
        Assert.Contains("err=913", n.Url)
        Assert.Contains("Solo hay en existencia", n.Html)
        ' Un combustible sembrado se vende al precio del producto (MAGNA, $20 el litro).
        n.Abrir(Contado)
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "1#1"}, {"CVolumen", "2"}}, "BtnAceptar")
        Dim Folio = UltimoMovimiento(n)
        n.Abrir("/privivan/gasolinera/consultas/movimientos/selvoto_movimiento.aspx")
        Assert.Contains("$40.00", n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", Folio}}, "BtnBuscar"))
    End Sub

    <Fact>
    Public Sub MovimientoPorNumero()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "1")
        Dim Folio = UltimaNota(n)
        n.Abrir("/privivan/gasolinera/consultas/movimientos/selvoto_movimiento.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", Folio}}, "BtnBuscar")
        Assert.Contains("VENTA MANUAL CONTADO", n.Html)
        Assert.Contains("DESP1", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", "999999"}}, "BtnBuscar")
        Assert.Matches("id=""PanelNo""[^>]*>\s*Movimiento no encontrado", n.Html)
    End Sub

    <Fact>
    Public Sub CancelarNotaDeProducto()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "1")
        Dim Folio = UltimaNota(n)
        n.Enviar(New Dictionary(Of String, String) From {{"CFolios", Folio}}, "BtnFolios")
        Assert.Contains("Datos de Despachador", n.Html)
        n.Enviar(New Dictionary(Of String, String), "BtnCancelarNota")
        n.Enviar(New Dictionary(Of String, String) From {{"CFolios", Folio}}, "BtnFolios")
        Assert.Contains("ya esta Cancelado", n.Html)
    End Sub

    ' Una venta que el controlador deja a medias en la posición 2 (lo que escribe el controlador, por la consola SQL),
    ' con el vehículo VEH-001 y el conductor CGENERAL de FLOVEH: se termina a mano; la posición queda libre, y el
    ' vehículo y el conductor tienen ya venta, así que FLOVEH deja de estar entre las empresas con chips sin consumo.
    <Fact>
    Public Sub FinalizarManualmenteUnaVenta()
        Dim n = Navegador.Administrador()
        UsuariosTests.Consola(n)
        n.Enviar(New Dictionary(Of String, String) From {{"CSQL", "Update TPosCarga Set EstadoActual = 7, EstadoPC = 2, FechaMov = GetDate(), " &
                 "NumEmpresa = (Select NumEmpresa From TEmpresas Where Siglas = 'FLOVEH'), NumVehiculo = (Select NumVehiculo From TVehiculos Where Placas = 'VEH-001'), " &
                 "NumConductor = (Select NumConductor From TConductores Where SobreNombre = 'CGENERAL') Where NumEs = 1 and NumPosCarga = 2"}, {"BtnPlay.x", "1"}, {"BtnPlay.y", "1"}})
        n.Abrir("/privivan/gasolinera/operacion/manualmente/manualmente.aspx")
        Assert.Contains("POSICION 2", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosPosCarga$ctl02$ctl00"}, {"DatosPosCarga$ctl02$Cantidad", ""}})
        Assert.Contains("Debe Asignar una Cantidad", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosPosCarga$ctl02$ctl00"}, {"DatosPosCarga$ctl02$Cantidad", "20"}})
        Assert.DoesNotContain("POSICION 2", n.Html)
        Assert.DoesNotContain(">FLOVEH<", n.Abrir("/privivan/gasolinera/configuracion/identificadores/liberar_chipst.aspx"))
        ' Una venta en estado 14, que la lista muestra como pendiente, también se termina a mano.
        UsuariosTests.Consola(n)
        n.Enviar(New Dictionary(Of String, String) From {{"CSQL", "Update TPosCarga Set EstadoActual = 14, FechaMov = GetDate() Where NumEs = 1 and NumPosCarga = 2"}, {"BtnPlay.x", "1"}, {"BtnPlay.y", "1"}})
        n.Abrir("/privivan/gasolinera/operacion/manualmente/manualmente.aspx")
        Assert.Contains("POSICION 2", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosPosCarga$ctl02$ctl00"}, {"DatosPosCarga$ctl02$Cantidad", "20"}})
        Assert.DoesNotContain("POSICION 2", n.Html)
    End Sub

    ' La empresa 1600 del portal (db/16_remoto.sql) entra con su RFC y su código y, desde kilometraje_remoto
    ' (LinkManual), captura el odómetro de su vehículo R16-001: el movimiento 14 y la venta 1601 lo llevan.
    <Fact>
    Public Sub CapturaManualDeKilometraje()
        Dim n As New Navegador
        n.Abrir("/privivan/remoto/selvoto_remoto.aspx?nada=0&Bandera=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CRFC", "TRE160101AB1"}, {"CCodAccesoRem", "R16CLAVE"}})
        n.Abrir("/privivan/remoto/kilometrajeremoto/kilometraje_remoto.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "LinkManual"}})
        Assert.Contains("kilometraje_manual.aspx", n.Url)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "NOEXISTE"}}, "BtnBuscar")
        Assert.Contains("No se Encontro Ninguna Vehiculo", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "R16-001"}}, "BtnBuscar")
        Assert.Contains(">CAMION UNO<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CVolumen", "40"}, {"CKilometraje", "150200"}, {"CDescripcion", "CARGA"}}, "BtnAceptar")
        Assert.Contains("Captura Kilometraje: CAMION UNO, Kilometraje:150200", n.Html)
        n.Abrir("/privivan/remoto/kilometrajeremoto/kilometraje_remoto.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", "1601"}}, "BtnBuscar")
        Assert.Contains("value=""150200", n.Html)
    End Sub

    ' Últimos movimientos (selvoto_movimientos): la venta de contado recién hecha encabeza la lista con su detalle.
    <Fact>
    Public Sub UltimosMovimientos()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "3")
        n.Abrir("/privivan/gasolinera/consultas/movimientos/selvoto_movimientos.aspx")
        Assert.Matches("id='T0'.*?ACEITE.*?Volumen.*?3\.00.*?Despachador.*?DESP1", n.Html)
    End Sub

    ' Monitor de movimientos (movimientos_visual): la búsqueda avanzada de hoy por tipo 2 da la venta de contado
    ' con su detalle; con unas siglas que no existen no da ninguno.
    <Fact>
    Public Sub MonitorDeMovimientosConBusquedaAvanzada()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "4")
        n.Abrir("/privivan/gasolinera/consultas/movimientos/movimientos_visual.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BtnBusquedaAvanzada"}})
        Dim Busqueda = n.Html
        n.Enviar(New Dictionary(Of String, String) From {{"CHoraInicial", "0000"}, {"CHoraFinal", "2359"}, {"DropTipoMov", "2"}}, "btnAceptar")
        Assert.Matches("id='T0'.*?VENTA CONTADO.*?Volumen</td><td align='right'>4\.00<.*?\$340\.00", n.Html)
        n.Html = Busqueda
        n.Enviar(New Dictionary(Of String, String) From {{"CHoraInicial", "0000"}, {"CHoraFinal", "2359"}, {"CSiglas", "NOEXISTE"}}, "btnAceptar")
        Assert.DoesNotContain("id='T0'", n.Html)
    End Sub

    ' Reimpresión de tickets: la venta recién hecha se manda a la cola de la impresora de su posición
    ' (TImpresionesPend); mandarla otra vez dice que ya está en la cola.
    <Fact>
    Public Sub ReimpresionDeTicketALaCola()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "1")
        Dim Folio = UltimoMovimiento(n)
        n.Abrir("/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnTodas")
        Dim Imp As String, Pagina = 1
        Do  ' la venta puede estar en otra página de la lista (la ordena por minuto)
            Imp = Regex.Match(n.Html, "(DatosTickets\$ctl\d+\$ctl00)&#39;,&#39;&#39;\)"">Imp</a></td><td align=""center"">" & Folio & "<").Groups(1).Value
            Pagina += 1
            Dim Siguiente = Regex.Match(n.Html, "(DatosTickets\$ctl\d+\$ctl\d+)&#39;,&#39;&#39;\)"">" & Pagina & "<").Groups(1).Value
            If Imp <> "" OrElse Siguiente = "" Then Exit Do
            n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Siguiente}})
        Loop
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Imp}})
        Assert.Contains("El Movimiento " & Folio & " de $85.00 se envio a Impresion", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Imp}})
        Assert.Contains("El Movimiento " & Folio & " de $85.00 ya esta en la cola de Impresion", n.Html)
    End Sub

    ' Carga una nota de contado nueva a la empresa de un centro nuevo (ventas_basadas_tickets_centro, con el centro de
    ' stubs/centro en un puerto libre de 127.0.0.1, al que apunta su IPClientes: un puerto fijo lo pueden tener otras
    ' corridas de las pruebas en la misma máquina); devuelve el folio de la nota y las siglas.
    Private Shared Function TicketACentro(ByVal n As Navegador) As String()
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start() : Dim Puerto = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port.ToString : Libre.Stop()
        Dim Centro = CentrosTests.IniciarCentro(Puerto)
        Try
            Dim Sig = "T" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper, Numero = CentrosTests.NumeroDeCentro()
            n.Abrir("/privivan/empresas/alta_empresa.aspx")
            n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig}, {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
            n.Abrir("/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx")
            Dim Empresa = Regex.Match(n.Html, "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
            n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "CENTRO " & Sig}, {"CNumCentro", Numero}, {"CIP", "127.0.0.1"}, {"CPuerto", Puerto},
                     {"CIpClientes", "127.0.0.1:" & Puerto}, {"CNumEmpresa", Empresa}, {"CIPPrincipal", "127.0.0.1"}, {"CPrioridad", "1"}}, "BtnAceptar")
            VenderAceite(n, "1")
            Dim Folio = UltimoMovimiento(n)
            n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx?NumCentro=" & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Folio}}, "BtnBuscarFolio")
            n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "Ticket " & Folio}}, "BtnAceptar")
            Return {Folio, Sig}
        Finally
            If Not Centro.HasExited Then Centro.Kill()
        End Try
    End Function

    ' Reporte de lo capturado hoy en ventas basadas en ticket: lista la nota cargada a la empresa del centro.
    <Fact>
    Public Sub ReporteDeTicketsCapturadosHoy()
        Dim n = Navegador.Administrador(), Ticket = TicketACentro(n)
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/reporte_capturado_tickets.aspx?NumUsuario=1")
        Assert.Matches(">" & Ticket(0) & "</td>.*?>" & Ticket(1) & "</td>.*?>Ticket " & Ticket(0) & "</td>.*?>\$85\.00</td>", n.Html)
    End Sub

    ' Movimiento por folio del centro (movimiento_centro): el centro mete una venta a la empresa de un centro nuevo con su
    ' folio (actualizar_folio_CR3, la llamada del centro, que responde "00 <movimiento>") y el visor da ese movimiento
    ' por centro y folio; el mismo folio sin el centro, no. No depende del centro de stubs/centro ni del "más reciente".
    <Fact>
    Public Sub MovimientoPorFolioDelCentro()
        Dim n = Navegador.Administrador(), Centro = CentrosTests.AltaCentro(n, CentrosTests.Siglas(), "127.0.0.1:" & CentrosTests.PuertoCentro)
        Dim Folio = New Random().Next(1000000, 9999999).ToString
        Dim Respuesta = n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/actualizar_folio_CR3.aspx?NumCentro=" & Centro & "&FolioCR=" & Folio &
                                "&Monto=85&Fecha=14/12/2026%2010:30&Descripcion=VENTA%20CENTRO&Producto=1&Tipo=10&NumUsuario=1")
        Dim NumMov = Regex.Match(Respuesta, "^00 (\d+)").Groups(1).Value
        Assert.NotEqual("", NumMov)
        Const Visor As String = "/privivan/gasolinera/consultas/movimientos/movimiento_centro.aspx?NumCentro="
        Assert.Contains("id=""LFolio"" style=""font-weight:bold;"">" & NumMov & "<", n.Abrir(Visor & Centro & "&NumFolioCentro=" & Folio))
        Assert.Contains("No se Encontro el Movimiento", n.Abrir(Visor & "0&NumFolioCentro=" & Folio))
    End Sub

    ' Aviso del centro de si tiene el producto (verificacion_producto_desde_centro_selvoto): lo dice en la página.
    <Fact>
    Public Sub VerificacionDeProductoDesdeElCentro()
        Dim n As New Navegador
        Const Verificacion As String = "/privivan/gasolinera/operacion/ventascombustibles/verificacion_producto_desde_centro_selvoto.aspx?Codigo=10&CodigoOK="
        Assert.Contains("El Producto si se Encuentra en el Centro Selvoto", n.Abrir(Verificacion & "1"))
        Assert.Contains("El Producto NO se Encuentra dado de alta en el Centro Selvoto", n.Abrir(Verificacion & "0"))
    End Sub

    ' Menú de operación: "Pagos a la Cuenta" abre el pago de facturas (lo que no toman las facturas va a la cuenta) y
    ' "Canc. de Pagos a la Cuenta" el ajuste de movimientos (que cancela un pago a la cuenta).
    <Fact>
    Public Sub PagosALaCuentaDesdeElMenu()
        Dim n = Navegador.Administrador(), Menu = n.Abrir("/privivan/comunes/menu_arriba_operacion.aspx")
        For Each Entrada In {"Pagos a la Cuenta|Aplicar Pagos a Facturas", "Canc. de Pagos a la Cuenta|Ajuste de Saldo por Facturar"}
            Dim Url = Regex.Match(Menu, "text=" & Regex.Escape(Entrada.Split("|"c)(0)) & ";url=([^;]+);").Groups(1).Value
            Assert.Contains("id=""Titulo"">" & Entrada.Split("|"c)(1), n.Abrir(Url))
        Next
    End Sub

End Class
