Imports System.Text.RegularExpressions
Imports Xunit

' Turnos de los despachadores: inicio y corte de turno, por HTTP contra el programa en marcha. Cada prueba da
' de alta sus propios despachadores con identificadores libres (db/05_despachadores.sql).
Public Class TurnosTests

    Private Const Corte As String = "/privivan/gasolinera/administracion/corteturno/"

    ' Alta de un despachador disponible (EstadoOper 2); devuelve su número.
    Private Shared Function Alta(ByVal n As Navegador, ByVal Identificador As String, ByVal Nombre As String) As String
        n.Abrir("/privivan/despachadores/listar_despachadores.aspx?opcion=22")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Identificador}, {"CNombre", Nombre},
                 {"CSobreNombre", Nombre.Split(" "c)(0)}, {"CCreditoMax", "1000"}, {"CCargaMax", "50"}, {"CEstadoOper", "2"}}, "BtnAceptar")
        n.Abrir("/privivan/despachadores/listar_despachadores.aspx?opcion=25")
        Return Regex.Match(n.Html, "<td>(\d+)</td><td>\d</td><td>[^<]*</td><td>" & Nombre & "</td>").Groups(1).Value
    End Function

    ' Inicia el turno de los despachadores dados desde la lista de inicio de turno (sin zonas: la elección masiva).
    Private Shared Function Iniciar(ByVal n As Navegador, ByVal Despachadores As String) As String
        n.Abrir(Corte & "listar_despachadores_iniciar_corte.aspx")
        Assert.Contains("listar_despachadores_iniciar_corte_masivo.aspx", n.Url)
        Return n.Enviar(New Dictionary(Of String, String) From {{"DespAut", Despachadores}}, "BtnSiguiente")
    End Function

    ' Botón "Corte" de la fila del despachador en la lista de cortes.
    Private Shared Function Fila(ByVal n As Navegador, ByVal Nombre As String) As String
        Return Regex.Match(n.Html, "<td>" & Nombre & "</td>.*?name=""([^""]+)""", RegexOptions.Singleline).Groups(1).Value
    End Function

    <Fact>
    Public Sub InicioYCorteDeTurnoDeDosDespachadores()
        Dim n = Navegador.Administrador()
        Dim D1 = Alta(n, "4000000000000011", "JUAN PEREZ"), D2 = Alta(n, "4000000000000012", "LUIS GOMEZ")
        Assert.Contains("los despachadores seleccionados", Iniciar(n, D1 & "," & D2))
        ' En turno (EstadoOper 1): la venta manual de contado los ofrece.
        Assert.Matches("value=""" & D1 & """>JUAN<(.|\n)*value=""" & D2 & """>LUIS<", n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx"))
        n.Abrir(Corte & "listar_cortes_turno.aspx?DespAut=" & D1 & "," & D2)
        Assert.Matches("<td>JUAN PEREZ</td><td>JUAN</td><td>[^<]*</td><td>\$0\.00</td><td>\d{4}-\d\d-\d\d [\d:]+</td><td>\d+</td>", n.Html)
        ' Corte de uno con su dinero entregado; el otro con "Recibir" de la lista.
        n.Enviar(New Dictionary(Of String, String), Fila(n, "JUAN PEREZ"))
        Assert.Contains("corte_turno.aspx?NumDespachador=" & D1, n.Url)
        n.Enviar(New Dictionary(Of String, String) From {{"CDinero", "150"}, {"CTotal", "150"}, {"CDescripcion", "TURNO"}}, "BtnRecibir")
        Assert.Matches("<td>JUAN PEREZ</td><td>JUAN</td><td>[^<]+</td><td>\$150\.00</td><td>&nbsp;</td><td>&nbsp;</td>", n.Html)
        n.Abrir(Corte & "listar_cortes_turno.aspx?DespAut=" & D2)
        n.Enviar(New Dictionary(Of String, String), "BtnRecibir")
        Assert.Matches("<td>LUIS GOMEZ</td><td>LUIS</td><td>[^<]*</td><td>\$0\.00</td><td>&nbsp;</td><td>&nbsp;</td>", n.Html)
    End Sub

    <Fact>
    Public Sub CorteSinDineroNoCierraElTurno()
        Dim n = Navegador.Administrador()
        Dim D = Alta(n, "4000000000000013", "RAUL SOTO")
        Iniciar(n, D)
        n.Abrir(Corte & "listar_cortes_turno.aspx?DespAut=" & D)
        n.Enviar(New Dictionary(Of String, String), Fila(n, "RAUL SOTO"))
        n.Enviar(New Dictionary(Of String, String) From {{"CDinero", ""}, {"CTotal", "0"}, {"CDescripcion", "TURNO"}}, "BtnRecibir")
        Assert.Contains("err=-1", n.Url)
        n.Abrir(Corte & "listar_cortes_turno.aspx?DespAut=" & D)
        Assert.Matches("<td>RAUL SOTO</td><td>RAUL</td><td>[^<]*</td><td>\$0\.00</td><td>\d{4}-\d\d-\d\d [\d:]+</td><td>\d+</td>", n.Html)
    End Sub

    ' Los reportes inicial y final del turno: la lista de cortes abre la ventana .asp, que pasa a la página del reporte.
    <Fact>
    Public Sub ReportesInicialYFinalDelTurno()
        Dim n = Navegador.Administrador()
        Dim D = Alta(n, "4000000000000014", "EVA LARA")
        Iniciar(n, D)
        For Each Reporte In {"Inicial|corte_antes.rpt", "Final|corte_despues.rpt"}
            n.Abrir(Corte & "listar_cortes_turno.aspx?DespAut=" & D)
            Dim Ventana = Regex.Match(n.Enviar(New Dictionary(Of String, String), "BtnReporte" & Reporte.Split("|"c)(0)), "window.open\('([^']+)'").Groups(1).Value
            Assert.Contains(".aspx"" + location.search", n.Abrir(Ventana))
            Assert.Matches(Reporte.Split("|"c)(1) & ".*NumDesp.*\b" & D & "\b", n.Abrir(Ventana.Replace(".asp?", ".aspx?")))
        Next
    End Sub

    ' Inicio masivo sencillo: el despachador marcado queda trabajando (EstadoOper 1) y pasa a la lista de los que trabajan.
    <Fact>
    Public Sub InicioMasivoSencilloPoneAlDespachadorATrabajar()
        Dim n = Navegador.Administrador()
        Alta(n, "4000000000000015", "OLGA RIOS")
        n.Abrir(Corte & "listar_despachadores_iniciar_corte_masivo_sencillo2.aspx")
        Dim Casilla = Regex.Match(n.Html, "name=""(ChkDespachadores\$\d+)"" /><label for=""[^""]+"">OLGA<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{Casilla, "on"}}, "BtnSiguiente")
        Assert.Contains("corte_turno_pc2.aspx", n.Url)
        n.Abrir(Corte & "listar_despachadores_iniciar_corte_masivo_sencillo2.aspx")
        Assert.Matches("name=""ChkDespachadoresTrabajando\$\d+"" disabled=""disabled"" /><label for=""[^""]+"">OLGA<", n.Html)
    End Sub

End Class
