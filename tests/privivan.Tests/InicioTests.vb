Imports Xunit

' Entrada de una estación de trabajo por el programa terminal y las páginas de inicio, por HTTP contra el
' programa en marcha (test.sh lo arranca con ./start.sh).
Public Class InicioTests

    <Fact>
    Public Sub AdministradorEntraYVeSusMenus()
        Dim n = Navegador.Administrador()
        Assert.EndsWith("/privivan/selvoto_operacion.aspx", New Uri(n.Url).AbsolutePath)
        Assert.Contains("url=/privivan/vales/crear_vales.aspx", n.Html)
        Assert.Contains("url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx", n.Abrir("/privivan/selvoto_configuracion.aspx"))
    End Sub

    <Fact>
    Public Sub EntradaRechazadaPorIniciarSession()
        Dim n As New Navegador
        Assert.Contains("-2 NO ES UN ADAPTADOR", n.Abrir(Navegador.Entrada("0000000000000077", "1000000000000001", "PC1")))
        ' Estación sin registrar y un usuario sin la opción 91.
        Assert.Contains("03 ESTA ESTACION DE TRABAJO NO ESTA DADA DE ALTA", n.Abrir(Navegador.Entrada("0000000000000181", "2000000000000002", "PC9")))
    End Sub

    <Fact>
    Public Sub UsuarioDeCovesEntraConSuClave()
        Dim n As New Navegador
        Assert.Contains(">-1</span>", n.Abrir("/privivan/selvoto.aspx?SobreNombre=COVES&Clave=otra&NumEs=1"))
        Dim Cliente As New System.Net.Http.HttpClient(New System.Net.Http.HttpClientHandler With {.AllowAutoRedirect = False})
        Dim Respuesta = Cliente.GetAsync(Navegador.Base & "/privivan/selvoto.aspx?SobreNombre=COVES&Clave=coves&NumEs=1").Result
        Assert.Contains("reportes_personalizados.aspx?NumEs=1", Respuesta.Headers.Location.ToString)
    End Sub

End Class
