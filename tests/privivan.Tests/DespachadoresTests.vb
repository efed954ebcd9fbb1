Imports System.Text.RegularExpressions
Imports Xunit

' Despachadores: alta, lista y sus acciones, modificación, consulta, cargo y abono, por HTTP contra el
' programa en marcha. Cada prueba usa sus propios identificadores libres (db/05_despachadores.sql) y da de
' baja a sus despachadores al terminar, así que no depende de las otras.
Public Class DespachadoresTests

    Private Const Lista As String = "/privivan/despachadores/listar_despachadores.aspx?opcion="

    ' Alta desde el botón Alta de la lista, como lo hace el usuario.
    Private Shared Function Alta(ByVal n As Navegador, ByVal Identificador As String, ByVal Nombre As String) As String
        n.Abrir(Lista & "22")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        Return n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Identificador}, {"CNombre", Nombre},
                        {"CSobreNombre", Nombre.Split(" "c)(0)}, {"CCreditoMax", "1000"}, {"CCargaMax", "50"}, {"CEstadoOper", "2"}}, "BtnAceptar")
    End Function

    ' Pulsa el botón de la fila del despachador en la lista de la opción dada.
    Private Shared Function Elegir(ByVal n As Navegador, ByVal Opcion As Integer, ByVal Nombre As String) As String
        n.Abrir(Lista & Opcion)
        Dim Fila = Regex.Match(n.Html, "<td>" & Nombre & "</td>.*?name=""([^""]+)""", RegexOptions.Singleline)
        Assert.True(Fila.Success, Nombre & " no está en la lista")
        Return n.Enviar(New Dictionary(Of String, String), Fila.Groups(1).Value)
    End Function

    <Fact>
    Public Sub AltaDeDespachadoresSuListaYSuBaja()
        Dim n = Navegador.Administrador()
        Assert.Contains("url=/privivan/despachadores/listar_despachadores.aspx?opcion=21", n.Abrir("/privivan/comunes/menu_arriba.aspx"))
        Alta(n, "4000000000000001", "ANA RUIZ")
        Alta(n, "4000000000000002", "BETO SOSA")
        Assert.Contains("No Existe el Identificador", Alta(n, "4000000000000001", "CARLOS DIAZ"))
        n.Abrir(Lista & "25")
        Assert.Contains("<td>ANA RUIZ</td>", n.Html)
        Assert.Contains("<td>4000000000000002</td>", n.Html)
        Assert.DoesNotContain("<td>CARLOS DIAZ</td>", n.Html)
        Elegir(n, 21, "ANA RUIZ")
        Elegir(n, 21, "BETO SOSA")
        Assert.DoesNotContain("<td>BETO SOSA</td>", n.Html)
    End Sub

    <Fact>
    Public Sub ModificacionYConsultaDeUnDespachador()
        Dim n = Navegador.Administrador()
        Alta(n, "4000000000000003", "DORA MENA")
        Elegir(n, 22, "DORA MENA")
        Assert.Contains("modifica_despachador.aspx", n.Url)
        n.Enviar(New Dictionary(Of String, String) From {{"CNombre", "DORA MENA VEGA"}, {"CCreditoMax", "2500"}, {"ProductosAut", "1,3"}}, "BtnAceptar")
        Elegir(n, 25, "DORA MENA VEGA")
        Assert.Contains(">DORA MENA VEGA</span>", n.Html)
        Assert.Contains(">$2,500.00</span>", n.Html)
        Assert.Contains(">DIESEL</option>", n.Html)
        Elegir(n, 21, "DORA MENA VEGA")
    End Sub

    <Fact>
    Public Sub AbonoYCargoAUnDespachador()
        Dim n = Navegador.Administrador()
        Alta(n, "4000000000000004", "ELSA NAVA")
        Elegir(n, 23, "ELSA NAVA")
        n.Enviar(New Dictionary(Of String, String) From {{"CMonto", "500"}, {"CDescripcion", "ABONO"}, {"TipoMovimiento", "1"}}, "BtnAceptar")
        Assert.Contains("Abono a Despachador: ELSA NAVA", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CMonto", "120.50"}, {"CDescripcion", "FALTANTE"}, {"TipoMovimiento", "2"}}, "BtnAceptar")
        Assert.Contains("<span id=""CSaldo"">$379.50</span>", n.Html)
        Assert.Contains("No se Encontraron los Datos del Despachador", n.Abrir("/privivan/despachadores/abono_cargo_despachador.aspx?NumDespachador=999"))
        ' Un abono que no se pudo insertar va a la página de error (110) con el despachador.
        Assert.Contains("Nombre Corto: DESP1", n.Abrir("/privivan/comunes/error.aspx?back=-1&err=110&ref=1"))
        Elegir(n, 21, "ELSA NAVA")
    End Sub

End Class
