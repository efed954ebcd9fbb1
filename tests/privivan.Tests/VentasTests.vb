Imports System.Linq
Imports System.Text.RegularExpressions
Imports Xunit

' Ventas de combustible y productos y sus movimientos, por HTTP contra el programa en marcha.
' Datos de db/: el despachador DESP1, las posiciones 1 y 2 (la 2 con una venta sin terminar) y el producto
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

    <Fact>
    Public Sub VentaManualDeContadoYExistencia()
        Dim n = Navegador.Administrador()
        VenderAceite(n, "2")
        Assert.Contains("Venta Manual Contado: DESP1, Volumen:2, Producto:ACEITE", n.Html)
        VenderAceite(n, "100000")
        Assert.Contains("err=913", n.Url)
        Assert.Contains("Solo hay en existencia", n.Html)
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

    <Fact>
    Public Sub FinalizarManualmenteUnaVenta()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/gasolinera/operacion/manualmente/manualmente.aspx")
        Assert.Contains("POSICION 2", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosPosCarga$ctl02$ctl00"}, {"DatosPosCarga$ctl02$Cantidad", ""}})
        Assert.Contains("Debe Asignar una Cantidad", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosPosCarga$ctl02$ctl00"}, {"DatosPosCarga$ctl02$Cantidad", "200"}})
        Assert.DoesNotContain("POSICION 2", n.Html)
    End Sub

End Class
