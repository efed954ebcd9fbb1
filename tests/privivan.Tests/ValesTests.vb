Imports System.Text.RegularExpressions
Imports Xunit

' Vales: crear, imprimir, consultar, cambiar de estado y caducar, por HTTP contra el programa en marcha.
' El producto de vale 11 ('VALE 100', formato 1) es el de db/11_vales.sql.
Public Class ValesTests

    ' Crea Cantidad vales del producto de vale 11 desde el siguiente número que propone la página y devuelve el primero.
    Private Shared Function CrearVales(ByVal n As Navegador, ByVal Cantidad As Integer, Optional ByVal Imprimir As Boolean = True) As Integer
        n.Abrir("/privivan/vales/crear_vales.aspx")
        ' Reads the next voucher number the page proposes. If the field is not found, CInt("")
        ' throws.
        Dim Inicial = CInt(Regex.Match(n.Html, "value=""(\d+)"" name=""CValeInicial""").Groups(1).Value)
        ' The form is posted from n.Html, so dropping checked="checked" sends the print box
        ' unchecked.
        If Not Imprimir Then n.Html = n.Html.Replace("name=""ChkMandarImprimir"" checked=""checked""", "name=""ChkMandarImprimir""")
        ' The last voucher is Inicial + Cantidad − 1: starting at 120 with 3 vouchers gives 122.
        ' Only quantity and final number are given; CValeInicial keeps the value the page
        ' proposed.
        n.Enviar(New Dictionary(Of String, String) From {{"CCantidad", Cantidad.ToString}, {"CValeFinal", (Inicial + Cantidad - 1).ToString}}, "BtnAceptar")
        Return Inicial
    End Function

    Private Shared Function Codigo(ByVal NumVale As Integer) As String
        ' The product code 11 comes first, then the number left-padded to 7 digits: 42 gives
        ' "110000042". PadLeft does not cut longer numbers.
        Return "11" & NumVale.ToString.PadLeft(7, "0"c)
    End Function

    ' El estado que muestra la consulta de un vale.
    Private Shared Function Estado(ByVal n As Navegador, ByVal NumVale As Integer) As String
        n.Abrir("/privivan/vales/consultar_vales.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CCodigoBarras", Codigo(NumVale)}}, "BtnBuscarPorCodigo")
        ' Returns the text of the LEstadoVale label, or "" when the page has no such label.
        Return Regex.Match(n.Html, "id=""LEstadoVale"">([^<]*)<").Groups(1).Value
    End Function

    ' Cambia el estado de un vale (opción de RadioEstadoVale) y devuelve la página.
    Private Shared Function Cambiar(ByVal n As Navegador, ByVal Opcion As String, ByVal NumVale As Integer, Optional ByVal Fecha As String = Nothing) As String
        n.Abrir("/privivan/vales/estado_vales.aspx")
        Dim Campos As New Dictionary(Of String, String) From {{"RadioEstadoVale", Opcion}, {"CCodigoBarras", Codigo(NumVale)}}
        ' In a single-line If, both statements joined by the colon depend on the condition. So
        ' CHora is sent only with a date, always as 0930.
        If Fecha IsNot Nothing Then Campos("CFecha") = Fecha : Campos("CHora") = "0930"
        Return n.Enviar(Campos, "BtnBuscarPorTeclado")
    End Function

    <Fact>
    Public Sub CrearValesLosImprimeYNoRepiteUnRango()
        Dim n = Navegador.Administrador()
        ' La petición de impresión va al adaptador (puerto 8001) de la máquina que pidió la página: su largo sin el "?" y "IMPRIMIR.<serie>?".
        Dim Adaptador As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 8001)
        Adaptador.Start()
        Dim Peticion = System.Threading.Tasks.Task.Run(Function()
                                                           ' Accepts a single connection and reads until the
                                                           ' sender closes it. The full request is returned as
                                                           ' ASCII.
                                                           Using Cliente = Adaptador.AcceptTcpClient(), Leido As New System.IO.MemoryStream
                                                               Cliente.GetStream().CopyTo(Leido)
                                                               Return System.Text.Encoding.ASCII.GetString(Leido.ToArray())
                                                           End Using
                                                       End Function)
        Dim Inicial = CrearVales(n, 3)
        Adaptador.Stop()
        ' Result waits for the read to finish.
        Assert.Equal(Chr(17) & "IMPRIMIR.VALE 100?", Peticion.Result)
        Assert.EndsWith("/privivan/selvoto_operacion.aspx", New Uri(n.Url).AbsolutePath)
        ' Inicial + 2 is the last of the three vouchers, so the whole range was printed.
        Assert.Equal("IMPRESO", Estado(n, Inicial + 2))
        n.Abrir("/privivan/vales/crear_vales.aspx")
        ' The range Inicial..Inicial + 1 overlaps vouchers that already exist, so creation is
        ' refused.
        Assert.Contains("Ya existen Vales dados de Alta", n.Enviar(New Dictionary(Of String, String) From {{"CValeInicial", Inicial.ToString}, {"CCantidad", "2"}, {"CValeFinal", (Inicial + 1).ToString}}, "BtnAceptar"))
    End Sub

    <Fact>
    Public Sub ImprimirValesCreados()
        Dim n = Navegador.Administrador()
        Dim Inicial = CrearVales(n, 2, False)
        Assert.Equal("CREADO", Estado(n, Inicial))
        n.Abrir("/privivan/vales/imprimir_vales.aspx")
        Assert.Contains("No se han Creado algunos Vales", n.Enviar(New Dictionary(Of String, String) From {{"CValeInicial", Inicial.ToString}, {"CCantidad", "3"}, {"CValeFinal", (Inicial + 2).ToString}}, "BtnAceptar"))
        n.Abrir("/privivan/vales/imprimir_vales.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CValeInicial", Inicial.ToString}, {"CCantidad", "2"}, {"CValeFinal", (Inicial + 1).ToString}}, "BtnAceptar")
        Assert.Equal("IMPRESO", Estado(n, Inicial + 1))
    End Sub

    <Fact>
    Public Sub ConsultarValePorProductoYNumero()
        Dim n = Navegador.Administrador()
        Dim Inicial = CrearVales(n, 1)
        n.Abrir("/privivan/vales/consultar_vales.aspx")
        ' Switches the page to search by product and number. The next post fills those two fields.
        n.Enviar(New Dictionary(Of String, String), "BtnBuscarPorTipo")
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "11"}, {"CNumVale", Inicial.ToString}}, "BtnBuscarPorTeclado")
        Assert.Contains("id=""LNumVale"">" & Inicial & "<", n.Html)
        Assert.Contains("id=""LTipoVale"">VALE 100<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "11"}, {"CNumVale", "9999999"}}, "BtnBuscarPorTeclado")
        Assert.Contains("NO SE ENCONTRO EL VALE", n.Html)
    End Sub

    <Fact>
    Public Sub CambiarEstadoDeVales()
        Dim n = Navegador.Administrador()
        Dim Inicial = CrearVales(n, 2)
        ' Options 3, 1, 4 and 5 move the voucher through EN TRANSITO, RECIBIDO, PERDIDO and back
        ' to RECIBIDO.
        Assert.Contains("id=""LEstadoVale"">EN TRANSITO<", Cambiar(n, "3", Inicial))
        Assert.Contains("id=""LEstadoVale"">RECIBIDO<", Cambiar(n, "1", Inicial))
        Assert.Contains("id=""LEstadoVale"">PERDIDO<", Cambiar(n, "4", Inicial))
        Assert.Contains("id=""LEstadoVale"">RECIBIDO<", Cambiar(n, "5", Inicial))
        ' Inicial + 1 is still IMPRESO, so receiving it is refused and its status stays the same.
        Assert.Contains("no se encuentra en Transito", Cambiar(n, "1", Inicial + 1))
        Assert.Equal("IMPRESO", Estado(n, Inicial + 1))
        n.Abrir("/privivan/vales/estado_vales.aspx")
        Assert.Contains("NO SE ENCONTRO EL VALE", n.Enviar(New Dictionary(Of String, String) From {{"RadioEstadoVale", "1"}, {"CCodigoBarras", "1"}}, "BtnBuscarPorTeclado"))
        ' Una fecha que no existe va a la página de error y deja el vale como estaba.
        Cambiar(n, "3", Inicial + 1, "31/02/2026")
        Assert.Contains("error.aspx?back=-1&err=-1", n.Url)
        Assert.Equal("IMPRESO", Estado(n, Inicial + 1))
    End Sub

    <Fact>
    Public Sub CaducarValesEnTransito()
        Dim n = Navegador.Administrador()
        Dim Inicial = CrearVales(n, 1)
        ' Sent in transit 40 days back, which is past the 30-day limit searched for next.
        Cambiar(n, "3", Inicial, Now.AddDays(-40).ToString("dd/MM/yyyy"))
        n.Abrir("/privivan/vales/caducar_vales.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"txtDiasCaducidad", "30"}}, "btnBuscar")
        Assert.Contains("VALE 100", n.Html)
        ' Takes the name of the first mark checkbox in the results grid.
        Dim Marca = Regex.Match(n.Html, "name=""([^""]*chkMarcado)""").Groups(1).Value
        Assert.Contains("PROCESO REALIZADO CORRECTAMENTE", n.Enviar(New Dictionary(Of String, String) From {{Marca, "on"}}, "btnCaducar"))
        Assert.Contains("NO SE ENCONTRO NINGUN VALE CON MAS DE 30 DIAS", n.Html)
        Assert.Equal("CADUCADO", Estado(n, Inicial))
    End Sub

    <Fact>
    Public Sub FormatoDeValesNuevoYModificado()
        Dim n = Navegador.Administrador()
        ' Now.Ticks Mod 100000000 adds up to 8 digits, so each run gets a different format name.
        Dim Nombre = "FORMATO " & Now.Ticks Mod 100000000
        ' Builds grid field names: row 5 with CRenglon gives DatosElementosVale$ctl05$CRenglon.
        ' The fixed "ctl0" fits rows 0–9.
        Dim Elemento = Function(Fila As Integer, Campo As String) "DatosElementosVale$ctl0" & Fila & "$" & Campo
        n.Abrir("/privivan/vales/formatos/formatos.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        ' Elemento 1 (número de vale) en el renglón 1 y elemento 5 (código de barras) en el 2.
        n.Enviar(New Dictionary(Of String, String) From {{"CFormatoVale", Nombre}, {"CTamanoVale", "2"}, {"CInicio", "27,64"},
            {Elemento(1, "ChkAgregarElemento"), "on"}, {Elemento(1, "CRenglon"), "1"}, {Elemento(1, "CColumna"), "0"}, {Elemento(1, "CTamano"), "10"}, {Elemento(1, "CAlineacion"), "1"},
            {Elemento(5, "ChkAgregarElemento"), "on"}, {Elemento(5, "CRenglon"), "2"}, {Elemento(5, "CColumna"), "0"}, {Elemento(5, "CTamano"), "20"}, {Elemento(5, "CAlineacion"), "2"}}, "BtnAceptar")
        Dim Numero = Regex.Match(n.Html, "<td>(\d+)</td><td>" & Nombre & "</td><td>2</td>").Groups(1).Value
        Assert.NotEqual("", Numero)
        ' Reads the digits of the value attribute that comes before the field's name. Regex.Escape
        ' is needed because the name contains $.
        Dim Valor = Function(Fila As Integer, Campo As String) Regex.Match(n.Html, "value=""(\d*)""[^>]*name=""" & Regex.Escape(Elemento(Fila, Campo)) & """").Groups(1).Value
        n.Abrir("/privivan/vales/formatos/formato_vales.aspx?NumFormatoVale=" & Numero)
        Assert.Equal("2", Valor(5, "CRenglon"))
        ' Element 2 was not added, so its row reads 0.
        Assert.Equal("0", Valor(2, "CRenglon"))
        ' Only column 5 of element 1 is posted; the other fields keep what the page holds.
        n.Enviar(New Dictionary(Of String, String) From {{Elemento(1, "CColumna"), "5"}}, "BtnAceptar")
        Assert.EndsWith("/privivan/vales/formatos/formatos.aspx", New Uri(n.Url).AbsolutePath)
        n.Abrir("/privivan/vales/formatos/formato_vales.aspx?NumFormatoVale=" & Numero)
        Assert.Equal("5", Valor(1, "CColumna"))
        ' Un renglón que no es número va a la página de error y el formato no se guarda.
        n.Abrir("/privivan/vales/formatos/formatos.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CFormatoVale", Nombre & "X"}, {"CTamanoVale", "2"}, {"CInicio", "27,64"},
            {Elemento(1, "ChkAgregarElemento"), "on"}, {Elemento(1, "CRenglon"), "x"}, {Elemento(1, "CColumna"), "0"}, {Elemento(1, "CTamano"), "10"}, {Elemento(1, "CAlineacion"), "1"}}, "BtnAceptar")
        Assert.Contains("error.aspx?back=-1&err=-1", n.Url)
        Assert.DoesNotContain(Nombre & "X<", n.Abrir("/privivan/vales/formatos/formatos.aspx"))
    End Sub

    <Fact>
    Public Sub ReportesDeVales()
        Dim n = Navegador.Administrador()
        ' El menú de operación abre el inventario por comunes/abrir_pagina.htm (liga = el reporte).
        Dim Liga = Regex.Match(n.Html, "abrir_pagina\.htm\?liga=([^&]*&Detallado=0)").Groups(1).Value
        ' ToString("d") writes the status as a number, so an OK answer reads "200".
        Assert.Contains("200", n.Cliente.GetAsync(Navegador.Base & "/privivan/comunes/abrir_pagina.htm?liga=" & Liga).Result.StatusCode.ToString("d"))
        Assert.Matches("inventario_vales\.rpt.*ValeInicial</th><td>1<.*ValeFinal</th><td>9999999<", n.Abrir(Liga))
        ' No ValeFinal is given, so the page fills in 9999999, as it does for the inventory
        ' report.
        n.Abrir("/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=4&Detallado=1&FechaInicial=01/12/2026&FechaFinal=31/12/2026&EmpresaInicial=1&EmpresaFinal=5&ValeInicial=3")
        Assert.Matches("vales_recibidos\.rpt.*FechaFinal</th><td>31/12/2026<.*ValeFinal</th><td>9999999<.*EmpresaFinal</th><td>5<", n.Html)
    End Sub

End Class
