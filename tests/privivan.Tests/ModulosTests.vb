Imports Xunit

' Reglas de los módulos de 001 en que descansan las páginas.
Public Class ModulosTests

    <Fact>
    Public Sub FirmaDeLaTerminalEsSha1EnHexadecimal()
        ' Identificador.ObtenerIdentificador compara la firma de la estación con este valor.
        Assert.Equal("A9993E364706816ABA3E25717850C26C9CD0D89D", encripta.encriptarHEX("abc"))
        Assert.Equal("qZk+NkcGgWq6PiVxeFDCbJzQ2J0=", encripta.encriptar("abc"))
    End Sub

    <Fact>
    Public Sub FechaDeLaTerminalSeLeeComoAnioMesDiaHoraMinutoSegundo()
        Assert.Equal(New DateTime(2026, 12, 14, 17, 5, 9), Fechas.FechaTerminalVellaro("20261214170509"))
        Assert.Equal("0905", Fechas.Hora4("9:05"))
        Assert.Equal("9:05", Fechas.Hora5("905"))
    End Sub

    <Fact>
    Public Sub ErrorViajaEnUnaSolaLineaYSinMarcas()
        ' La página de error recibe el texto en la URL: sin saltos de línea ni <, > o #.
        Assert.Equal("a b [c] -1&sql=", Codificar.QuitarCambioDeLinea("a" & Chr(10) & "b <c> #1"))
        Assert.Equal("x&sql=Select 1", Codificar.QuitarCambioDeLinea("x", "Select 1"))
    End Sub

    <Fact>
    Public Sub CerosALaIzquierdaYSumaDeCaracteres()
        Assert.Equal("00042", Codificar.LlenarCeros("42", 5))
        Assert.Equal("123456", Codificar.LlenarCeros("123456", 5))
        Assert.Equal("294", Codificar.CodificarCadena("abc"))
    End Sub

End Class
