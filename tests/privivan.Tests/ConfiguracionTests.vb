Imports Xunit

' Configuración de la estación, por HTTP contra el programa en marcha: datos de la estación, modo de
' despacho, tipos de cambio, tipos de venta, tipos de transacción de pago electrónico, favoritos, terminales VF,
' zonas, kioscos y procesos programados. Cada prueba crea sus propios datos con nombres únicos.
Public Class ConfiguracionTests

    ''' <summary>
    ''' Builds a per-run name: the prefix as given (a trailing space is kept) plus the first six hex
    ''' digits of a new GUID in upper case, so Unico("DOLAR") gives "DOLAR" followed by six
    ''' characters such as "3F9A0C". With 16^6 possible endings, rows left by earlier runs against
    ''' the same database rarely collide with the names searched for here.
    ''' </summary>
    Private Shared Function Unico(ByVal Prefijo As String) As String
        Return Prefijo & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    ''' <summary>
    ''' The station page starts read-only. BtnModificar turns it into a form, and BtnGuardar saves
    ''' it. Reopening the page must show the new name and no CRazonSocial input, which proves the
    ''' page went back to display mode after saving.
    ''' </summary>
    <Fact>
    Public Sub DatosDeLaEstacionSeModifican()
        Dim n = Navegador.Administrador()
        Dim Nombre = Unico("ESTACION ")
        n.Abrir("/privivan/gasolinera/configuracion/estacionservicio/estacionservicio.aspx")
        Assert.Contains("name=""BtnModificar""", n.Html)
        ' An empty field set posts only the BtnModificar click, and the response must already
        ' contain the editable name field.
        Assert.Contains("name=""CRazonSocial""", n.Enviar(New Dictionary(Of String, String), "BtnModificar"))
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Nombre}, {"CDireccion", "AV JUAREZ 100"}, {"CCiudad", "TIJUANA"}, {"CColonia", "CENTRO"}, {"CCodigoPostal", "22000"}, {"CTelefono", "6641234567"}, {"CFax", "6641234568"}, {"CHoraActPresupuestos", "0700"}}, "BtnGuardar")
        Assert.Contains(Nombre, n.Abrir("/privivan/gasolinera/configuracion/estacionservicio/estacionservicio.aspx"))
        ' Checks the page opened just above, not the save response.
        Assert.DoesNotContain("name=""CRazonSocial""", n.Html)
    End Sub

    <Fact>
    Public Sub ModoDeDespachoSeCambiaYSeLee()
        Dim n = Navegador.Administrador()
        Const Pagina = "/privivan/gasolinera/operacion/mododedespacho/mododedespacho.aspx"
        ' Sets mode 1 and then mode 0, so both values are written and read back. Each pass reopens
        ' the page first, so the post starts from a fresh form.
        For Each Modo In {"1", "0"}
            n.Abrir(Pagina)
            Assert.Contains("SE CAMBIO EL MODO DE DESPACHO", n.Enviar(New Dictionary(Of String, String) From {{"rbModoDespacho", Modo}}, "btnAceptar"))
            ' The radio input whose value is Modo must have checked="checked" right after its
            ' value attribute, so a change in attribute order would break the match.
            Assert.Matches("<input[^>]*value=""" & Modo & """ checked=""checked""", n.Abrir(Pagina))
        Next
    End Sub

    <Fact>
    Public Sub TiposDeCambioSeAgreganYSeEditan()
        Dim n = Navegador.Administrador()
        Dim Dolar = Unico("DOLAR"), Euro = Unico("EURO")
        n.Abrir("/privivan/gasolinera/configuracion/tipocambio/tipo_cambio.aspx")
        ' Dates go in day/month/year order. Two rows are added so the edit below has to find the
        ' euro row among others.
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Dolar}, {"CValor", "17.25"}, {"CFechaInicial", "01/01/2026"}, {"CFechaFinal", "31/12/2026"}}, "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Euro}, {"CValor", "19.5"}, {"CFechaInicial", "01/02/2026"}, {"CFechaFinal", "30/06/2026"}}, "BtnAlta")
        Assert.Contains(Dolar, n.Html)
        Assert.Contains(Euro, n.Html)
        ' La fila del euro: su liga Editar, luego Guardar con el valor nuevo.
        Dim Fila = Text.RegularExpressions.Regex.Match(n.Html, Euro & ".*?__doPostBack\(&#39;(DatosTipoCambio\$ctl\d+)\$ctl00", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        ' The same $ctl00 target is sent a second time, now with the row's CValor field, which
        ' saves the value typed into the row opened by the previous post.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}, {Fila & "$CValor", "20.1"}})
        ' The saved value is shown with four decimals, so 20.1 is displayed as "20.1000".
        Assert.Contains("20.1000", n.Html)
        ' Una fecha imposible lleva a la página de error.
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Unico("MAL")}, {"CValor", "1"}, {"CFechaInicial", "45/13/2026"}, {"CFechaFinal", "x"}}, "BtnAlta")
        ' Neither 45/13/2026 nor "x" is a date. n.Url shows where the post ended after being
        ' redirected.
        Assert.Contains("/privivan/comunes/error.aspx", n.Url)
    End Sub

    <Fact>
    Public Sub TiposDeVentaSeAgreganEditanYBorran()
        Dim n = Navegador.Administrador()
        Dim Uno = Unico("FLOTILLA"), Dos = Unico("PROMO")
        n.Abrir("/privivan/gasolinera/configuracion/tipoventas/tipo_ventas.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Uno}}, "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Dos}}, "BtnAlta")
        ' The number cell before Uno's description must be 9 or more. "12" matches, while "5" and
        ' "09" do not.
        Assert.Matches(">(9|[1-9]\d+)</td><td>\s*<span[^>]*>" & Uno, n.Html)
        Dim Fila = Text.RegularExpressions.Regex.Match(n.Html, Dos & ".*?__doPostBack\(&#39;(DatosTipoVenta\$ctl\d+)\$ctl00", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}, {Fila & "$CDescripcionUpdate", Dos & " VERANO"}})
        Assert.Contains(Dos & " VERANO", n.Html)
        ' The row prefix is read again from the page returned by the edit instead of reusing the
        ' earlier value.
        Fila = Text.RegularExpressions.Regex.Match(n.Html, Uno & ".*?__doPostBack\(&#39;(DatosTipoVenta\$ctl\d+)\$ctl00", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        ' $ctl01 is the row's second link. Here it removes the row, as the next assertion shows.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl01"}})
        Assert.DoesNotContain(Uno, n.Html)
    End Sub

    <Fact>
    Public Sub TiposDeTransaccionPagoElectronicoSeAgreganYSeListan()
        Dim n = Navegador.Administrador()
        Dim Tipo = Unico("TPE")
        ' TipoTransaccion=0 opens the form empty, for a new record.
        n.Abrir("/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion=0")
        n.Enviar(New Dictionary(Of String, String) From {{"txtDescripcion", Tipo}, {"ddTipoVenta", "1"}}, "btnAlta")
        ' AbsolutePath drops any query string, so only the page the save redirected to is
        ' compared.
        Assert.EndsWith("/tipo_transaccion_pago_electronico.aspx", New Uri(n.Url).AbsolutePath)
        ' Reads the record number from the list link whose text is the new description. An empty
        ' result means no such link was found.
        Dim Num = Text.RegularExpressions.Regex.Match(n.Html, "TipoTransaccion=(\d+)"">" & Tipo).Groups(1).Value
        Assert.NotEqual("", Num)
        ' Reopening the form with that number and pressing btnAlta again stores the changed
        ' description under the same record.
        n.Abrir("/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion=" & Num)
        n.Enviar(New Dictionary(Of String, String) From {{"txtDescripcion", Tipo & "B"}}, "btnAlta")
        Assert.Contains(Tipo & "B", n.Html)
    End Sub

    <Fact>
    Public Sub FavoritosSeAgreganYSeEditan()
        Dim n = Navegador.Administrador()
        Dim Uno = Unico("MANUAL"), Dos = Unico("SOPORTE")
        n.Abrir("/privivan/gasolinera/configuracion/favoritos/favoritos_configuracion.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Uno}, {"CURL", "http://127.0.0.1/manual"}, {"COrden", "1"}}, "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Dos}, {"CURL", "http://127.0.0.1/soporte"}, {"COrden", "2"}}, "BtnAlta")
        Assert.Contains(Uno, n.Html)
        ' Looks in the favorites grid for the row of the second entry, so the first entry stays
        ' unchanged.
        Dim Fila = Text.RegularExpressions.Regex.Match(n.Html, Dos & ".*?__doPostBack\(&#39;(DatosFavoritos\$ctl\d+)\$ctl00", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}})
        ' CURL2 is the row's own URL box in edit mode, separate from the CURL add field.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila & "$ctl00"}, {Fila & "$CURL2", "http://127.0.0.1/ayuda"}})
        Assert.Contains("http://127.0.0.1/ayuda", n.Html)
    End Sub

    <Fact>
    Public Sub TerminalesVFSeAgreganListanYEditan()
        Dim n = Navegador.Administrador()
        Dim Caja = Unico("C")
        ' Una terminal se guarda con su tipo de transacción de pago electrónico: se da uno de alta antes.
        n.Abrir("/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/Tipo_transaccion_pago_electronico_m.aspx?TipoTransaccion=0")
        n.Enviar(New Dictionary(Of String, String) From {{"txtDescripcion", Unico("TPE")}}, "btnAlta")
        n.Abrir("/privivan/gasolinera/configuracion/vf/listar_vf.aspx")
        ' The list's BtnAlta only leads to the add page. The terminal data is posted on the next
        ' page.
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        Assert.EndsWith("/alta_vf.aspx", New Uri(n.Url).AbsolutePath)
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Caja}, {"CDireccionIP", "127.0.0.1"}, {"CNumSerie", "1001"}}, "BtnAceptar")
        Assert.EndsWith("/listar_vf.aspx", New Uri(n.Url).AbsolutePath)
        ' Unlike the other grids, the capture here includes "$ctl00", so Fila is already the whole
        ' event target.
        Dim Fila = Text.RegularExpressions.Regex.Match(n.Html, Caja & ".*?__doPostBack\(&#39;(DatosTerminalesVF\$ctl\d+\$ctl00)", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila}})
        Assert.Contains("terminal_vf.aspx?NumTerminal=", n.Url)
        ' Posting on the terminal_vf.aspx page saves and returns a page that lists the new
        ' description.
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Caja & "B"}, {"CAutorizacion", "AUT77"}}, "BtnAceptar")
        Assert.Contains(Caja & "B", n.Html)
    End Sub

    <Fact>
    Public Sub ZonasSeAgreganEditanYListan()
        Dim n = Navegador.Administrador()
        ' Random.Next excludes its upper bound, so the zone number falls between 1000 and 999998.
        ' Zone numbers are typed by hand, so a random value keeps runs from reusing one.
        Dim Zona = (New Random).Next(1000, 999999).ToString, Isla = Unico("ISLA")
        n.Abrir("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        n.Enviar(New Dictionary(Of String, String) From {{"CNumZonaGasolinera", Zona}, {"CDescripcion", Isla}}, "BtnAceptar")
        Assert.Contains(Isla, n.Html)
        ' Opens the edit page directly by zone number for station 1.
        n.Abrir("/privivan/gasolinera/configuracion/zonasgasolinera/zona_gasolinera.aspx?NumZonaGasolinera=" & Zona & "&NumEs=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Isla & "B"}}, "BtnAceptar")
        Assert.EndsWith("/listar_zonas.aspx", New Uri(n.Url).AbsolutePath)
        Assert.Contains(Isla & "B", n.Html)
        ' Un número de zona que no es número: SQL Server no lo convierte (error 245), la página de error lo dice y
        ' no se guarda; la lista sigue abriendo.
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        ' The "X" prefix makes the zone number non-numeric.
        n.Enviar(New Dictionary(Of String, String) From {{"CNumZonaGasolinera", "X" & Zona}, {"CDescripcion", Isla & "X"}}, "BtnAceptar")
        Assert.Contains("/privivan/comunes/error.aspx", n.Url)
        ' The database message travels URL-encoded in the error page's address, so the address is
        ' decoded before matching.
        Assert.Contains("Conversion failed when converting", Net.WebUtility.UrlDecode(n.Url))
        ' The list is opened again: the rejected zone is missing and the earlier edit is still
        ' there.
        Assert.DoesNotContain(Isla & "X", n.Abrir("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx"))
        Assert.Contains(Isla & "B", n.Html)
    End Sub

    ' Un kiosco se guarda con impresora (las registra el programa de impresión de la estación: db/13_configuracion.sql), serie de
    ' facturas y despachador comodín: la prueba da de alta su serie y su despachador en sus páginas.
    <Fact>
    Public Sub KioscosSeAgreganListanYModifican()
        Dim n = Navegador.Administrador()
        ' Seeded from a new GUID's hash, so the kiosk number and identifier change from run to
        ' run.
        Dim Azar As New Random(Guid.NewGuid.GetHashCode)
        ' Num is between 1 and 89, which keeps Num+1 and Num+2 below 92. Iden is eight random
        ' digits followed by "00000013", so 12345678 gives "1234567800000013".
        Dim Serie = Unico("K"), Uno = Unico("KIOSCO "), Dos = Unico("KIOSCO "), Num = Azar.Next(1, 90), Iden = Azar.Next(10000000, 99999999).ToString & "00000013"
        n.Abrir("/privivan/facturacion/series/series_facturas_configuracion.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CSerieNueva", Serie}, {"CSerieBF", "F" & Serie}, {"CNumFacturaNueva", "1"}}, "BtnAlta")
        n.Abrir("/privivan/despachadores/listar_despachadores.aspx?opcion=22")
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        ' The dispatcher alias COMODIN13 is what the kiosk form's dropdown is searched for below.
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "4130000000000001"}, {"CNombre", "KIOSCO COMODIN"}, {"CSobreNombre", "COMODIN13"}, {"CCreditoMax", "0"}, {"CCargaMax", "50"}, {"CEstadoOper", "2"}}, "BtnAceptar")
        Const Lista = "/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx"
        ' Alta opens the kiosk list, presses BtnAlta to get an empty form, reads the dropdown
        ' values it needs from that form, and posts the new kiosk. It returns the resulting HTML.
        Dim Alta = Function(Numero As Integer, Descripcion As String, Impresora As String, Identificador As String)
                       n.Abrir(Lista)
                       Dim Forma = n.Enviar(New Dictionary(Of String, String), "BtnAlta")
                       ' Valor returns the numeric value of the option whose label matches the
                       ' Texto pattern, or an empty string if no option matches. Serie & "\s+1"
                       ' matches the series label followed by whitespace and 1.
                       Dim Valor = Function(Texto As String) Text.RegularExpressions.Regex.Match(Forma, "<option value=""(\d+)"">" & Texto & "<").Groups(1).Value
                       Return n.Enviar(New Dictionary(Of String, String) From {{"CNumKioscoSelvoto", Numero.ToString}, {"CDescripcion", Descripcion}, {"CNumImpresora", Impresora},
                                       {"CSerie1", Valor(Serie & "\s+1")}, {"CNumDesp", Valor("COMODIN13")}, {"CIdentificador", Identificador}, {"ChkPermitirTickets", "on"}}, "BtnAceptar")
                   End Function
        Alta(Num, Uno, "2", Iden)
        ' The list shows the printer by name: 1 is IMPRESORA CAJA and 2 is IMPRESORA ISLA, as this
        ' check and the next one confirm.
        Assert.Matches(">" & Dos & "</td><td>IMPRESORA CAJA<", Alta(Num + 1, Dos, "1", ""))
        Assert.Matches(">" & Uno & "</td><td>IMPRESORA ISLA<", n.Html)
        ' Modificar desde la lista: guarda su despachador; otra descripción, otra impresora y la posición 1.
        n.Abrir(Lista)
        ' Takes the first postback link in Uno's row, whatever its control index, as the full
        ' event target.
        Dim Fila = Text.RegularExpressions.Regex.Match(n.Html, Uno & ".*?__doPostBack\(&#39;(DatosKioscosSelvoto\$ctl\d+\$ctl\d+)", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
        ' Following that link opens the kiosk form with the wildcard dispatcher already selected.
        Assert.Matches("<option selected=""selected"" value=""\d+"">COMODIN13<", n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila}}))
        Assert.Contains("kiosco.aspx?NumEs=1&NumKioscoSelvoto=" & Num, n.Url)
        Assert.Matches(">" & Uno & "B</td><td>IMPRESORA CAJA<", n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Uno & "B"}, {"CNumImpresora", "1"}, {"PosicionesAut", "1"}}, "BtnAceptar"))
        ' Un identificador ya asignado a otro kiosco se rechaza.
        Assert.Contains("ya esta Asignado a un Kiosco", Alta(Num + 2, Unico("KIOSCO "), "1", Iden))
        ' Baja de Uno (un kiosco cambiado este mes no muestra la liga Eliminar de su renglón; el botón responde): su
        ' posición 1 queda libre y la alta la ofrece otra vez.
        n.Abrir(Lista)
        ' Rewrites the last index of the captured target to ctl00, so
        ' "DatosKioscosSelvoto$ctl03$ctl01" becomes "DatosKioscosSelvoto$ctl03$ctl00".
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Text.RegularExpressions.Regex.Replace(Fila, "ctl\d+$", "ctl00")}})
        Assert.DoesNotContain(">" & Uno & "B<", n.Html)
        Assert.Contains("<option value=""1"">POSICION 1</option>", n.Enviar(New Dictionary(Of String, String), "BtnAlta"))
    End Sub

    <Fact>
    Public Sub PaginaDelKioscoAbre()
        Dim n = Navegador.Administrador()
        ' The page must contain the kiosk marker "Kiosco=1".
        Assert.Contains("Kiosco=1", n.Abrir("/privivan/kiosco.aspx"))
    End Sub

    <Fact>
    Public Sub ProcesosSeListanYSeEditan()
        Dim n = Navegador.Administrador()
        Dim Texto = Unico("LECTURA ")
        n.Abrir("/privivan/gasolinera/configuracion/procesos/listar_procesos.aspx")
        ' Frequency units are shown as "Hora(s)" and "Dia(s)".
        Assert.Contains("Hora(s)", n.Html)
        Assert.Contains("Dia(s)", n.Html)
        ' The event target names a fixed row, so the test needs the process list to have at least
        ' that many rows.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosProcesos$ctl02$ctl00"}})
        Assert.Contains("proceso.aspx?NumProceso=", n.Url)
        ' Saving takes the browser back to the list, which must show the new description.
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", Texto}}, "BtnAceptar")
        Assert.EndsWith("/listar_procesos.aspx", New Uri(n.Url).AbsolutePath)
        Assert.Contains(Texto, n.Html)
    End Sub

End Class
