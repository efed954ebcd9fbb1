Imports System.Net
Imports System.Net.Http
Imports Xunit

' Entrada de una estación de trabajo por el programa terminal y las páginas de inicio, por HTTP contra el
' programa en marcha (test.sh lo arranca con ./start.sh).
Public Class InicioTests

    Public Shared ReadOnly Base As String = If(Environment.GetEnvironmentVariable("PRIVIVAN_URL"), "http://127.0.0.1:8080")

    ' Lo que manda el programa terminal: la firma que Identificador.ObtenerIdentificador comprueba.
    Public Shared Function Entrada(ByVal Adaptador As String, ByVal Identificador1 As String, ByVal NombrePC As String) As String
        Dim FechaTC As String = Now.ToString("yyyyMMddHHmmss")
        Return Base & "/privivan/selvoto.aspx?IDAdaptador=" & Adaptador & "&Identificador1=" & Identificador1 & "&Identificador2=&NombrePC=" & NombrePC & _
               "&FechaTC=" & FechaTC & "&Firma=" & encripta.encriptarHEX("CADISATC" & Adaptador & Identificador1 & FechaTC)
    End Function

    Public Shared Function Navegador() As HttpClient
        Return New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.Timeout = TimeSpan.FromMinutes(3)}
    End Function

    <Fact>
    Public Sub AdministradorEntraYVeSusMenus()
        Dim Cliente = Navegador()
        Dim Inicio = Cliente.GetAsync(Entrada("0000000000000081", "1000000000000001", "PC1")).Result
        Assert.EndsWith("/privivan/selvoto_operacion.aspx", Inicio.RequestMessage.RequestUri.AbsolutePath)
        Assert.Contains("url=/privivan/vales/crear_vales.aspx", Inicio.Content.ReadAsStringAsync.Result)
        Assert.Contains("url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx", _
                        Cliente.GetStringAsync(Base & "/privivan/selvoto_configuracion.aspx").Result)
    End Sub

    <Fact>
    Public Sub EntradaRechazadaPorIniciarSession()
        Dim Cliente = Navegador()
        Assert.Contains("-2 NO ES UN ADAPTADOR", Cliente.GetStringAsync(Entrada("0000000000000077", "1000000000000001", "PC1")).Result)
        ' Estación sin registrar y un usuario sin la opción 91.
        Assert.Contains("03 ESTA ESTACION DE TRABAJO NO ESTA DADA DE ALTA", Cliente.GetStringAsync(Entrada("0000000000000181", "2000000000000002", "PC9")).Result)
    End Sub

End Class
