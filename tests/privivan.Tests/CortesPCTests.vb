Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Posiciones de carga y cortes de turno por posición de carga, por HTTP contra el programa en marcha. Datos de
' db/: el despachador DESP1 (1), las posiciones 1 y 2 del dispensario 1 y el producto ACEITE (10); los
' despachadores de estas pruebas usan los identificadores libres 40000000000000 2x (db/05_despachadores.sql).
Public Class CortesPCTests

    Private Const Corte As String = "/privivan/gasolinera/administracion/corteturno/"
    Private Const Lista As String = Corte & "listar_cortes_turno_edicion_pc.aspx"

    Private Shared Function Campos(ParamArray Pares As String()) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To Pares.Length - 2 Step 2 : d(Pares(i)) = Pares(i + 1) : Next
        Return d
    End Function

    ' Una pieza de ACEITE que DESP1 vende en la posición 1 y el corte de esa posición (corte_turno_pc); devuelve
    ' el número del corte, leído en la lista de cortes.
    Private Shared Function Cortar(ByVal n As Navegador, ByVal Descripcion As String) As String
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx")
        n.Enviar(Campos("CNumDespachador", "1", "CNumPosCarga", "1", "CProducto", "10#0", "CVolumen", "1"), "BtnAceptar")
        Threading.Thread.Sleep(1100)  ' el corte llega hasta el segundo en que se abre su página, sin sus milésimas
        n.Abrir(Corte & "corte_turno_pc.aspx")
        n.Enviar(Campos("PosCargas", "1", "CDescripcion", Descripcion), "BtnAplicarCorte")
        Assert.Contains("listar_despachadores_iniciar_corte_masivo_sencillo2.aspx?IrA=1", n.Url)
        Return Renglon(n.Abrir(Lista), Descripcion).Groups(1).Value
    End Function

    ' El renglón de un corte en la lista: su número y lo que sigue hasta el fin del renglón.
    Private Shared Function Renglon(ByVal Html As String, ByVal Descripcion As String) As Match
        Return Regex.Match(Html, "<td[^>]*>(\d+)</td><td[^>]*>[^<]*</td><td[^>]*>[^<]*</td><td[^>]*>" & Descripcion & "</td>(.*?)</tr>", RegexOptions.Singleline)
    End Function

    ' Corte por posición de carga: el siguiente corte a editar se captura por despachador (piezas vendidas y
    ' efectivo) y se cierra.
    <Fact>
    Public Sub CortePorPosicionSeCapturaYSeCierra()
        Dim n = Navegador.Administrador()
        Dim Num = Cortar(n, "CORTE PC CAPTURA")
        Assert.Contains("capturar_aceites.aspx?NumCorteTurno=" & Num, Renglon(n.Html, "CORTE PC CAPTURA").Value)
        n.Abrir(Corte & "capturar_aceites.aspx?NumCorteTurno=" & Num)
        n.Enviar(New Dictionary(Of String, String), Regex.Match(n.Html, "<td>DESP1</td>.*?name=""([^""]+)""", RegexOptions.Singleline).Groups(1).Value)
        Assert.Contains("capturar_aceites_despachador.aspx?NumCorteTurno=" & Num & "&NumDespachador=1", n.Url)
        Dim Aceite = Regex.Match(n.Html, ">ACEITE</td><td>\s*<input type=""text"" value=""([\d.]+)"" name=""([^""]+)""")
        Dim Piezas = (CDec(Aceite.Groups(1).Value) + 1).ToString("0")
        n.Enviar(Campos(Aceite.Groups(2).Value, Piezas, "CEfectivo", "500"), "BtnRecibir")
        Assert.Contains("capturar_aceites.aspx?NumCorteTurno=" & Num, n.Url)
        Assert.Matches("<td>DESP1</td><td>DESPACHADOR UNO</td><td>\d{4}-\d\d-\d\d [\d:]+</td>", n.Html)
        n.Abrir(Corte & "capturar_aceites_despachador.aspx?NumCorteTurno=" & Num & "&NumDespachador=1")
        Assert.Contains("value=""" & Piezas & """ name=""" & Aceite.Groups(2).Value & """", n.Html)
        Assert.Contains("value=""500"" size=""10"" name=""CEfectivo""", n.Html)
        ' Un monto que no es número en la captura simplificada va a la página de error, no se da por guardado.
        UsuariosTests.Consola(n)
        n.Enviar(Campos("CSQL", "Insert Into TDetallesCortesTurno (Descripcion) Values ('VALES')", "BtnPlay.x", "1", "BtnPlay.y", "1"))
        n.Abrir(Corte & "capturar_aceites_despachador.aspx?NumCorteTurno=" & Num & "&NumDespachador=1")
        n.Enviar(Campos(Regex.Match(n.Html, "name=""([^""]*DatosDetallesDinero2[^""]*CCCantidadDinero2)""").Groups(1).Value, "abc"), "BtnRecibir2")
        Assert.Contains("error.aspx?back=-1&err=-1&ref=ERROR", n.Url)
        UsuariosTests.Consola(n)
        n.Enviar(Campos("CSQL", "Delete TDetallesCortesTurno Where Descripcion = 'VALES'", "BtnPlay.x", "1", "BtnPlay.y", "1"))
        n.Abrir(Corte & "capturar_aceites.aspx?NumCorteTurno=" & Num)
        n.Enviar(New Dictionary(Of String, String), "BtnCerrarCorte")
        Assert.Contains("listar_cortes_turno_edicion_pc.aspx?Mensaje=1", n.Url)
        Assert.Contains("El Corte de Turno quedo Cerrado", n.Html)
        Assert.DoesNotContain("capturar_aceites.aspx", Renglon(n.Html, "CORTE PC CAPTURA").Value)
    End Sub

    ' Imprimir desde la lista: sin la casilla del reporte simplificado (marcada al abrir), un corte de menos de 4 horas
    ' no se imprime; "Cerrar Corte" lo cierra.
    <Fact>
    Public Sub ImprimirYCerrarDesdeLaLista()
        Dim n = Navegador.Administrador()
        Cortar(n, "CORTE PC IMPRIMIR")
        Dim Imprimir = Regex.Match(Renglon(n.Html, "CORTE PC IMPRIMIR").Value, "__doPostBack\(&#39;([^&]+)&#39;").Groups(1).Value
        n.Html = n.Html.Replace("name=""ChkImprimirSimplificado"" checked=""checked""", "name=""ChkImprimirSimplificado""")
        Assert.DoesNotContain("window.open", n.Enviar(Campos("__EVENTTARGET", Imprimir)))
        Dim Ventana = Regex.Match(n.Enviar(Campos("__EVENTTARGET", Imprimir, "ChkImprimirSimplificado", "on")), "window.open\('([^']+)'").Groups(1).Value
        Assert.Contains("reporte_corte_turno_pc.aspx?ImprimirCompleto=1&NumEs=1&NumCorteTurno=", Ventana)
        Dim Pdf = Function() Regex.Match(New Navegador().Abrir(Ventana), "location='(/privivan/temporales/corte_turno_pc_\w+\.pdf)'").Groups(1).Value
        Dim Primero = Pdf()
        Assert.NotEqual("", Primero)
        Assert.NotEqual(Primero, Pdf())
        n.Abrir(Lista)
        Dim Cerrar = Regex.Matches(Renglon(n.Html, "CORTE PC IMPRIMIR").Value, "__doPostBack\(&#39;([^&]+)&#39;")(1).Groups(1).Value
        n.Enviar(Campos("__EVENTTARGET", Cerrar))
        Assert.DoesNotContain("Cerrar Corte", Renglon(n.Html, "CORTE PC IMPRIMIR").Value)
    End Sub

    ' Reporte del corte por posiciones (reporte_inicial_pc): la ventana que abre el corte aplicado tiene lo vendido en
    ' la posición; el Reporte Inicial, antes de otro corte, la posición elegida.
    <Fact>
    Public Sub ReporteDelCortePorPosiciones()
        Dim n = Navegador.Administrador()
        Dim Num = Cortar(n, "CORTE PC REPORTE")
        Dim Ventana = Regex.Match(n.Abrir(Corte & "listar_despachadores_iniciar_corte_masivo_sencillo2.aspx?IrA=1"), "window.open\('([^']+)'").Groups(1).Value
        Assert.Matches("Reporte de Corte de Turno.*<td>1</td><td>ACEITE</td><td>[1-9][\d.]*</td><td>[1-9][\d.]*</td>", n.Abrir(Ventana).Replace(vbLf, ""))
        n.Abrir(Corte & "capturar_aceites.aspx?NumCorteTurno=" & Num)
        n.Enviar(New Dictionary(Of String, String), "BtnCerrarCorte")
        n.Abrir(Corte & "corte_turno_pc.aspx")
        Ventana = Regex.Match(n.Enviar(Campos("PosCargas", "1"), "btnReporteInicial"), "window.open\('([^']+)'").Groups(1).Value
        Assert.Contains("<span id=""LPosCargas"">1</span>", n.Abrir(Ventana))
    End Sub

    ' Movimientos de un despachador en un corte (el enlace de la captura del corte).
    <Fact>
    Public Sub MovimientosDeUnCorte()
        Dim n = Navegador.Administrador()
        Dim Num = Cortar(n, "CORTE PC MOVIMIENTOS")
        n.Abrir(Corte & "capturar_aceites_despachador.aspx?NumCorteTurno=" & Num & "&NumDespachador=1")
        n.Abrir(Corte & WebUtility.HtmlDecode(Regex.Match(n.Html, "href=""(reporte_movimientos_corte.aspx[^""]+)""").Groups(1).Value))
        Assert.Contains("CORTE PC MOVIMIENTOS(" & Num & ")", n.Html)
        Assert.Matches("<td>1</td><td>AC</td><td>1\.0+</td><td>\$85\.00</td><td>VENTA MANUAL CONTADO</td>", n.Html)
        n.Abrir(Corte & "capturar_aceites.aspx?NumCorteTurno=" & Num)
        n.Enviar(New Dictionary(Of String, String), "BtnCerrarCorte")
    End Sub

    ' Corte de la estación (corte_turno_pc2): con un corte de menos de 2 horas (o una posición despachando, o fuera
    ' de las horas de corte) no se aplica.
    <Fact>
    Public Sub CorteDeLaEstacionRecienteNoSeAplica()
        Dim n = Navegador.Administrador()
        Dim Num = Cortar(n, "CORTE PC RECIENTE")
        n.Abrir(Corte & "corte_turno_pc2.aspx")
        Assert.Matches("proceso de Despacho|No es una Hora apropiada|LA FECHA DE ULTIMO CORTE ES MUY RECIENTE", n.Html)
        Assert.Matches("name=""BtnAplicarCorte""[^>]*disabled=""disabled""", n.Html)
        n.Abrir(Corte & "capturar_aceites.aspx?NumCorteTurno=" & Num)
        n.Enviar(New Dictionary(Of String, String), "BtnCerrarCorte")
    End Sub

    ' Alta de un despachador (disponible) y su inicio de turno; devuelve su número y el del corte que abre.
    Private Shared Function EnTurno(ByVal n As Navegador, ByVal Identificador As String, ByVal Nombre As String) As String()
        n.Abrir("/privivan/despachadores/listar_despachadores.aspx?opcion=22")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        n.Enviar(Campos("CIdentificador", Identificador, "CNombre", Nombre, "CSobreNombre", Nombre.Split(" "c)(0),
                        "CCreditoMax", "1000", "CCargaMax", "50", "CEstadoOper", "2"), "BtnAceptar")
        n.Abrir("/privivan/despachadores/listar_despachadores.aspx?opcion=25")
        Dim D = Regex.Match(n.Html, "<td>(\d+)</td><td>\d</td><td>[^<]*</td><td>" & Nombre & "</td>").Groups(1).Value
        n.Abrir(Corte & "listar_despachadores_iniciar_corte.aspx")
        n.Enviar(Campos("DespAut", D), "BtnSiguiente")
        n.Abrir(Corte & "listar_cortes_turno.aspx?DespAut=" & D)
        Return {D, Regex.Match(n.Html, "<td>" & Nombre & "</td>.*?<td>(\d+)</td><td><input", RegexOptions.Singleline).Groups(1).Value}
    End Function

    ' Edición de un corte de turno desde la lista de cortes por fecha; un corte que no existe va a la página de error.
    <Fact>
    Public Sub EdicionDeUnCorteDeTurno()
        Dim n = Navegador.Administrador()
        Dim T = EnTurno(n, "4000000000000021", "PEDRO CRUZ"), Num = T(1)
        n.Abrir(Corte & "listar_cortes_turno_edicion.aspx")
        Dim RI = Regex.Match(n.Html, "<td>" & Num & "</td><td>" & T(0) & "</td>.*?window.open\('([^']+)'").Groups(1).Value
        Assert.Contains(".aspx"" + location.search", New Navegador().Abrir(RI))
        Assert.Matches("corte_antes.rpt.*NumDesp.*\b" & T(0) & "\b", n.Abrir(RI.Replace("_ed.asp?", ".aspx?")))
        n.Abrir(Corte & "listar_cortes_turno_edicion.aspx")
        n.Enviar(New Dictionary(Of String, String), Regex.Match(n.Html, "<td>" & Num & "</td><td>\d+</td><td>PEDRO</td>.*?name=""([^""]+)""", RegexOptions.Singleline).Groups(1).Value)
        Assert.Contains("ed_corte_turno.aspx?NumCorteTurno=" & Num, n.Url)
        n.Enviar(Campos("CDinero", "80", "CVales", "5", "CTarjeta", "0", "COtros", "0", "CDescripcion", "CORREGIDO"), "BtnRecibir")
        Assert.EndsWith("listar_cortes_turno_edicion.aspx", n.Url)
        n.Abrir(Corte & "ed_corte_turno.aspx?NumCorteTurno=" & Num)
        Assert.Contains("value=""80.0000"" name=""CDinero""", n.Html)
        Assert.Contains("value=""CORREGIDO"" name=""CDescripcion""", n.Html)
        n.Abrir(Corte & "ed_corte_turno.aspx?NumCorteTurno=0")
        Assert.Contains("error.aspx", n.Url)
    End Sub

    ' Recibir el corte de un despachador por zonas: el dinero queda en el corte y como abono del despachador.
    <Fact>
    Public Sub RecibirElCorteDeUnDespachadorPorZonas()
        Dim n = Navegador.Administrador()
        Dim Num = EnTurno(n, "4000000000000022", "ROSA DIAZ")(1)
        Dim Recibir = "corte_turno_zonas.aspx?NumCorteTurno=" & Num & """"
        Assert.Contains(Recibir, n.Abrir(Corte & "listar_cortes_turno_zonas.aspx"))
        n.Abrir(Corte & "corte_turno_zonas.aspx?NumCorteTurno=" & Num)
        Assert.Contains("ROSA", n.Html)
        n.Enviar(Campos("CDinero", "100", "CVales", "20", "CTotal", "120", "CDescripcion", "ZONA"), "BtnRecibir")
        Assert.Contains("listar_cortes_turno_zonas.aspx", n.Url)
        Assert.DoesNotContain(Recibir, n.Html)
        n.Abrir(Corte & "ed_corte_turno.aspx?NumCorteTurno=" & Num)
        Assert.Contains("value=""100.0000"" name=""CDinero""", n.Html)
        Assert.Contains("$120.00", n.Html)
    End Sub

    ' Corte por despachador con saldo (corte_turno2): sin descripción no se aplica; con ella su saldo queda en cero.
    <Fact>
    Public Sub CorteDeUnDespachadorConSaldo()
        Dim n = Navegador.Administrador()
        Dim D = EnTurno(n, "4000000000000025", "LAURA MEZA")(0)
        n.Abrir("/privivan/despachadores/abono_cargo_despachador.aspx?NumDespachador=" & D)
        n.Enviar(Campos("CMonto", "75", "CDescripcion", "FALTANTE", "TipoMovimiento", "2"), "BtnAceptar")
        ' Un monto fuera del rango de REMonto no se aplica aunque la forma llegue sin la validación del navegador.
        n.Enviar(Campos("CMonto", "-75", "CDescripcion", "FALTANTE", "TipoMovimiento", "2"), "BtnAceptar")
        n.Abrir(Corte & "corte_turno1.aspx")
        Assert.Contains("Seleccione los despachadores", n.Enviar(Campos(), "BtnSiguiente"))
        n.Enviar(Campos("DespAut", D), "BtnSiguiente")
        Assert.Contains("value=""75.0000"" name=""DatosDespachadores$ctl01$Cantidad""", n.Html)
        n.Enviar(New Dictionary(Of String, String), "DatosDespachadores$ctl01$ctl00")
        Assert.Contains("Debe Asignar una Descripcion para el Movimiento", n.Html)
        n.Enviar(Campos("DatosDespachadores$ctl01$Descripcion", "PAGO FALTANTE"), "DatosDespachadores$ctl01$ctl00")
        Assert.Matches(">LAURA</td><td[^>]*>\$0\.00</td>", n.Html)
        Assert.Contains("<option value=""" & D & """>LAURA</option>", n.Enviar(Campos(), "BtnAtras"))
    End Sub

    ' Terminar turno en masa: el despachador marcado pasa a descansar; uno con ventas sin corte no se puede marcar.
    <Fact>
    Public Sub TerminarElTurnoDeDespachadores()
        Dim n = Navegador.Administrador()
        EnTurno(n, "4000000000000023", "IVAN RUIZ")
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx")
        n.Enviar(Campos("CNumDespachador", "1", "CNumPosCarga", "1", "CProducto", "10#0", "CVolumen", "1"), "BtnAceptar")
        n.Abrir(Corte & "listar_despachadores_terminar_corte_masivo_sencillo.aspx")
        Assert.Matches("name=""ChkDespachadoresSinVentas\$\d+"" disabled=""disabled"" /><label for=""[^""]+"">DESP1<", n.Html)
        Dim Casilla = Regex.Match(n.Html, "name=""(ChkDespachadoresSinVentas\$\d+)"" /><label for=""[^""]+"">IVAN<").Groups(1).Value
        n.Enviar(Campos(Casilla, "on"), "BtnSiguiente")
        Assert.Contains("selvoto_operacion.aspx", n.Url)
        n.Abrir(Corte & "listar_despachadores_terminar_corte_masivo_sencillo.aspx")
        Assert.Matches("name=""ChkDespachadoresDescansando\$\d+"" disabled=""disabled"" /><label for=""[^""]+"">IVAN<", n.Html)
    End Sub

    ' Renglones de dinero de los cortes: alta de dos, cambio de nombre de uno y baja del otro.
    <Fact>
    Public Sub DetallesDeCortes()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/selvoto_configuracion_detalles_de_cortes.aspx")
        n.Enviar(Campos("CDescripcion", "CHEQUES"), "BtnAlta")
        n.Enviar(Campos("CDescripcion", "CUPONES"), "BtnAlta")
        Dim Fila = Function(Nombre As String) Regex.Match(n.Html, ">" & Nombre & "</span></td>.*?__doPostBack\(&#39;(\w+\$ctl\d+\$)", RegexOptions.Singleline).Groups(1).Value
        Dim Cheques = Fila("CHEQUES")
        n.Enviar(Campos("__EVENTTARGET", Cheques & "ctl00"))
        n.Enviar(Campos("__EVENTTARGET", Cheques & "ctl00", Cheques & "CDescripcionUpdate", "CHEQUES VIAJERO"))
        n.Enviar(Campos("__EVENTTARGET", Fila("CUPONES") & "ctl01"))
        Assert.Contains(">CHEQUES VIAJERO<", n.Html)
        Assert.DoesNotContain(">CUPONES<", n.Html)
    End Sub

    ' Despachadores en las posiciones de carga: el de la posición 1 se asigna y se quita; un número que no lo es
    ' no cambia la posición 2.
    <Fact>
    Public Sub DespachadoresEnPosicionesDeCarga()
        Dim n = Navegador.Administrador()
        Dim D = EnTurno(n, "4000000000000024", "NORA VEGA")(0)
        Const Pagina As String = "/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx"
        n.Abrir(Pagina)
        Dim Antes = Regex.Match(n.Html, "value=""([^""]*)"" name=""dlPosCargas\$ctl00\$txtDespachador2""").Groups(1).Value
        n.Enviar(Campos("dlPosCargas$ctl00$txtDespachador1", D, "dlPosCargas$ctl00$txtDespachador2", "X"), "btnAceptar")
        Assert.Contains("value=""NORA"" name=""dlPosCargas$ctl00$txtDespachador1""", n.Html)
        Assert.Contains("value=""" & Antes & """ name=""dlPosCargas$ctl00$txtDespachador2""", n.Html)
        n.Enviar(Campos("dlPosCargas$ctl00$txtDespachador1", "", "dlPosCargas$ctl00$txtDespachador2", "X"), "btnAceptar")
        Assert.DoesNotContain("value=""NORA""", n.Abrir(Pagina))
    End Sub

    ' Estado de las posiciones para otros programas (GetPosCargas): todas, y la última venta de una.
    <Fact>
    Public Sub EstadoDeLasPosicionesDeCarga()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx")
        n.Enviar(Campos("CNumDespachador", "1", "CNumPosCarga", "1", "CProducto", "10#0", "CVolumen", "3"), "BtnAceptar")
        Assert.Matches("\[NumPoscarga\]1\[/NumPoscarga\].*\[NumPoscarga\]2\[/NumPoscarga\]", n.Abrir("/privivan/PP/GetPosCargas.aspx").Replace(vbLf, ""))
        Dim Ultima = n.Abrir("/privivan/PP/GetPosCargas.aspx?NumPosCarga=1&Top=1").Replace(vbLf, "")
        Assert.Contains("[NumPoscarga]1[/NumPoscarga] [Monto]255.0000[/Monto] [Volumen]3.0000[/Volumen] [Producto]ACEITE[/Producto]", Ultima)
        Assert.Single(Regex.Matches(Ultima, "\[NumPosCargas\]"))
    End Sub

    ' El control de posición de carga (captura de datos extra): kilometraje de la posición 1; unos dólares que no
    ' son número no se guardan.
    <Fact>
    Public Sub DatosExtraDeUnaPosicion()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx")
        n.Enviar(Campos("PC1$txtCantidadDolares", "DIEZ"), "PC1$btnAceptarDolares")
        Assert.DoesNotContain(" dlls", Regex.Match(n.Html, "id=""PC1_lblInfoExtra"">[^<]*").Value)
        n.Enviar(Campos("PC1$txtKilometraje", "45678"), "PC1$btnAceptarKilometraje")
        Assert.Contains("45,678 Km", n.Html)
    End Sub

End Class
