Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Vehículos, conductores, identificadores y departamentos de las empresas de crédito, por HTTP contra el
' programa en marcha. Las empresas FLOVEH y FLODES, con sus vehículos y conductores, vienen de
' db/04_empresas.sql (no hay página de alta de vehículos ni de conductores).
Public Class VehiculosTests

    ' El destino del postback (p. ej. DatosVehiculo$ctl03$ctl00) del botón del renglón de la tabla que lleva el texto.
    Private Shared Function Renglon(ByVal Html As String, ByVal Tabla As String, ByVal Texto As String, Optional ByVal Boton As Integer = 0) As String
        ' Rows are matched lazily with Singleline, so a row spread over several lines still counts
        ' as one match, and the first row that contains Texto wins.
        For Each m As Match In Regex.Matches(Html, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline)
            If m.Groups(1).Value.Contains(Texto) Then
                ' Inside that row, takes the control path numbered Boton among the postback
                ' targets of the given grid. If the row has fewer buttons, indexing throws.
                Return Regex.Matches(m.Groups(1).Value, Regex.Escape(Tabla) & "\$ctl\d+\$ctl\d+")(Boton).Value
            End If
        Next
        ' Fails the test with the text it looked for, instead of posting an empty target.
        Throw New Exception("No hay renglón con " & Texto)
    End Function

    ' Del menú Vehículos: elige la empresa en el selector y abre la lista de sus vehículos.
    Private Shared Sub VehiculosDe(ByVal n As Navegador, ByVal Opcion As Integer, ByVal Siglas As String)
        n.Abrir("/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=" & Opcion)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Siglas}}, "BtnBuscar")
        ' Posting __EVENTTARGET with the row's control path acts like clicking that row's link.
        ' Siglas is wrapped in > and < so only a whole cell matches.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">" & Siglas & "<")}})
    End Sub

    ' Alta de un vehículo desde el botón Alta de la lista de vehículos de la empresa (opción 32).
    Private Shared Function Alta(ByVal n As Navegador, ByVal Siglas As String, ByVal Ident As String, ByVal Descripcion As String) As String
        VehiculosDe(n, 32, Siglas)
        n.Enviar(New Dictionary(Of String, String), "BtnAlta")
        ' Plates are the identifier from position 12 on. A 16-character identifier such as
        ' "6A00000000000003" gives "0003".
        Return n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Ident}, {"CDescripcion", Descripcion}, {"CPlacas", Ident.Substring(12)}, {"CCreditoMax", "300"}}, "BtnAceptar")
    End Function

    ' Baja (opción 31) del vehículo de la empresa: su identificador vuelve a quedar libre.
    Private Shared Sub Baja(ByVal n As Navegador, ByVal Siglas As String, ByVal Descripcion As String)
        VehiculosDe(n, 31, Siglas)
        ' Clicking the vehicle's row in the option 31 list removes it. The assertion checks that
        ' the row is gone from the returned page.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">" & Descripcion & "<")}})
        Assert.DoesNotContain(">" & Descripcion & "<", n.Html)
    End Sub

    Private Shared Function Unico() As String
        ' "V" followed by six uppercase hexadecimal characters. It holds only letters and digits,
        ' so tests can put it inside a regex as it is.
        Return "V" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    <Fact>
    Public Sub AltaDeVehiculosEligiendoSuEmpresa()
        Dim n = Navegador.Administrador(), D = Unico()
        ' The top menu must point to the list used to add a vehicle by first choosing its company.
        Assert.Contains("url=/privivan/vehiculos/listar_alta_vehiculo.aspx", n.Abrir("/privivan/comunes/menu_arriba.aspx"))
        ' The third pass repeats the first identifier, which is already assigned by then. That
        ' pass must fail with the message checked after the loop.
        For Each Ident In {"6A00000000000001", "6A00000000000002", "6A00000000000001"}
            n.Abrir("/privivan/vehiculos/listar_alta_vehiculo.aspx")
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "FLODES"}}, "BtnBuscar")
            n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">FLODES<")}})
            Assert.Contains("alta_vehiculo.aspx?NumEmpresa=", n.Url)
            ' Descriptions end in the identifier's last character, giving D & "1", D & "2", and D
            ' & "1" again on the failed pass.
            n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", Ident}, {"CDescripcion", D & Ident.Substring(15)}, {"CCreditoMax", "250"}}, "BtnAceptar")
        Next
        Assert.Contains("No Existe el Identificador o Esta Asignado", n.Html)
        VehiculosDe(n, 34, "FLODES")
        ' The vehicle's row shows the credit of 250 formatted as currency and the General
        ' department.
        Assert.Contains("<td>" & D & "1</td><td>$250.00</td><td>General</td>", n.Html)
        Assert.Contains(">6A00000000000002<", n.Html)
        Baja(n, "FLODES", D & "1")
        Baja(n, "FLODES", D & "2")
    End Sub

    <Fact>
    Public Sub ModificacionYConsultaDeUnVehiculo()
        Dim n = Navegador.Administrador(), D = Unico()
        Alta(n, "FLODES", "6A00000000000003", D)
        n.Abrir("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaIden", "6A00000000000003"}}, "BtnBuscar")
        ' The modify link is read from the identifier search result. HtmlDecode turns &amp; in the
        ' href back into & before the link is opened.
        n.Abrir(WebUtility.HtmlDecode(Regex.Match(n.Html, "href='(/privivan/vehiculos/modifica_vehiculo.aspx\?tipo=3[^']*)'").Groups(1).Value))
        ' This identifier belongs to a seeded vehicle (see the lookup test below), so assigning it
        ' must be refused.
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "6000000000000001"}}, "BtnAceptar")
        Assert.Contains("No Existe el Identificador o Esta Asignado", n.Html)
        VehiculosDe(n, 32, "FLODES")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">" & D & "<")}})
        ' The vehicle gets a new identifier and description, a load limit of 80 and the
        ' ProductosAut$2 box. The consultation checked after this shows those values, with the
        ' product as DIESEL.
        n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "6A00000000000004"}, {"CDescripcion", D & "M"}, {"CCargaMax", "80"}, {"ProductosAut$2", "on"}}, "BtnAceptar")
        Assert.Contains("listar_vehiculos.aspx?opcion=32", n.Url)
        VehiculosDe(n, 34, "FLODES")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">" & D & "M<")}})
        Assert.Contains(">6A00000000000004</span>", n.Html)
        Assert.Contains(">80.00</span>", n.Html)
        Assert.Contains(">DIESEL</span>", n.Html)
        Baja(n, "FLODES", D & "M")
        ' Identifier ...03 was replaced by ...04 in the modification, so a new vehicle can take it
        ' again. The returned page must contain the add text.
        Assert.Contains("Alta de Vehiculo", Alta(n, "FLODES", "6A00000000000003", D))
        ' Removes the second vehicle, which uses description D again.
        Baja(n, "FLODES", D)
    End Sub

    <Fact>
    Public Sub PresupuestoDeUnVehiculoConSuComprobante()
        Dim n = Navegador.Administrador(), D = Unico()
        Alta(n, "FLODES", "6A00000000000005", D)
        VehiculosDe(n, 93, "FLODES")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">" & D & "<")}})
        Assert.Contains("presupuesto_vehiculo.aspx?tipo=1", n.Url)
        ' A manual budget of 1234.5 with printing on goes to the receipt, which must show the
        ' credit of 300 set by Alta and the budget as $1,234.50.
        n.Enviar(New Dictionary(Of String, String) From {{"CPresupuestoManual", "1234.5"}, {"ChkImprimir", "on"}}, "BtnAceptar")
        Assert.Contains("comprobante_presupuesto.aspx?Tipo=2", n.Url)
        Assert.Contains("$300.00", n.Html)
        Assert.Contains("$1,234.50", n.Html)
        VehiculosDe(n, 34, "FLODES")
        ' The list then shows the new budget next to the description.
        Assert.Contains("<td>" & D & "</td><td>$1,234.50</td>", n.Html)
        Baja(n, "FLODES", D)
    End Sub

    <Fact>
    Public Sub ModificacionMasivaDeVehiculosDeUnaEmpresa()
        Dim n = Navegador.Administrador(), D = Unico()
        Alta(n, "FLODES", "6A00000000000006", D & "1")
        Alta(n, "FLODES", "6A00000000000007", D & "2")
        n.Abrir("/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "FLODES"}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">FLODES<")}})
        Assert.Contains("modifica_vehiculos.aspx?opcion=32", n.Url)
        ' A first submit with no vehicle marked must ask for vehicles to be marked.
        n.Enviar(New Dictionary(Of String, String) From {{"CCreditoMax", "777"}}, "BtnAceptar")
        Assert.Contains("Marque los Vehiculos", n.Html)
        Dim Marcas As New Dictionary(Of String, String) From {{"CCreditoMax", "777"}}
        For Each V In {D & "1", D & "2"}
            ' Each checkbox name is taken from the row whose fourth cell is the description. The
            ' new credit goes in the same dictionary that is sent next.
            Marcas(Regex.Match(n.Html, "name=""([^""]+ChkVehiculo)""[^<]*</td><td>\d+</td><td>[^<]*</td><td>" & V & "<").Groups(1).Value) = "on"
        Next
        n.Enviar(Marcas, "BtnAceptar")
        Assert.Contains("Operacion Completada con Exito", n.Html)
        ' Both marked vehicles must now show the new credit of 777.00 in their row.
        Assert.Matches(D & "1</td><td>General</td><td>1</td><td>0.00</td><td>0.00</td><td>777.00</td>", n.Html)
        Assert.Matches(D & "2</td><td>General</td><td>1</td><td>0.00</td><td>0.00</td><td>777.00</td>", n.Html)
        Baja(n, "FLODES", D & "1")
        Baja(n, "FLODES", D & "2")
    End Sub

    <Fact>
    Public Sub SuspenderYActivarVehiculoDeUnaEmpresa()
        Dim n = Navegador.Administrador()
        VehiculosDe(n, 33, "FLOVEH")
        Assert.Contains("listar_vehiculos.aspx?opcion=33", n.Url)
        ' With option 33, clicking the row switches the vehicle between suspended and active. The
        ' second column shows 0 after the first click and 1 after the second, so the vehicle ends
        ' as it started.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">VEH-001<")}})
        Assert.Contains("Operacion Completada con Exito", n.Html)
        Assert.Matches("<td>\d+</td><td>0</td><td>VEH-001</td>", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">VEH-001<")}})
        Assert.Matches("<td>\d+</td><td>1</td><td>VEH-001</td>", n.Html)
    End Sub

    <Fact>
    Public Sub BajaDeVehiculoBuscadoPorPlacas()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31")
        ' Plate search with a value that matches no vehicle must give the not-found message.
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda2", "NO-EXISTE"}}, "BtnBuscarVehiculo")
        Assert.Contains("No se Encontro Ningun Vehiculo", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda2", "VEH-002"}}, "BtnBuscarVehiculo")
        ' A plate that matches goes to a vehicle-only list for the same option. Clicking the row
        ' there removes the vehicle without an error page.
        Assert.Contains("listar_solo_vehiculos.aspx?opcion=31", n.Url)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosVehiculo", ">VEH-002<")}})
        Assert.DoesNotContain(">VEH-002<", n.Html)
        Assert.DoesNotContain("Error", n.Url)
    End Sub

    <Fact>
    Public Sub LocalizarIdentificadorDeUnVehiculo()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaIden", "9999999999999999"}}, "BtnBuscar")
        Assert.Contains("Identificador no Encontrado", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaIden", "6000000000000001"}}, "BtnBuscar")
        Assert.Contains("FLOTILLA VEHICULOS PRUEBA", n.Html)
        Assert.Contains("Camioneta Suspender", n.Html)
    End Sub

    <Fact>
    Public Sub CambioDePresupuestoRemotoImprimeSuComprobante()
        Dim a = Navegador.Administrador()
        VehiculosDe(a, 34, "FLOVEH")
        ' The vehicle number comes from the row whose status cell is a single digit and whose
        ' description is VEH-001.
        Dim Pagina = "/privivan/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx?NumVehiculo=" & Regex.Match(a.Html, "<td>(\d+)</td><td>\d</td><td>VEH-001</td>").Groups(1).Value
        ' A new browser with no admin session, used for the remote access path.
        Dim n As New Navegador
        ' Bandera=1 checks the company's RFC and remote access code. After that, the department
        ' page can be opened.
        n.Abrir(Pagina & "&Bandera=1&CRFC=FVP010101AA1&CCodAccesoRem=123456")
        ' The value of the General department is read from the CDepto selector.
        Dim Depto = Opcion(n.Abrir("/privivan/remoto/movil_depto.aspx"), "CDepto", "General")
        ' Bandera=2 sends the chosen department and its access code, and leads to the budget form.
        n.Abrir(Pagina & "&Bandera=2&CDepto=" & Depto & "&CCodAccesoRemDepto=11")
        n.Enviar(New Dictionary(Of String, String) From {{"CPresupuestoManual", "750"}, {"CUnidadDeSaldo", "0"}, {"ChkImprimir", "on"}}, "BtnAceptar")
        Assert.Contains("comprobante_presupuesto.aspx?Tipo=2", n.Url)
        Assert.Contains("Camioneta Suspender", n.Html)
        Assert.Contains("$750.00", n.Html)
    End Sub

    <Fact>
    Public Sub ImportarEmpresasDeUnArchivo()
        Dim n = Navegador.Administrador(), S = Guid.NewGuid.ToString("N").Substring(0, 5).ToUpper
        n.Abrir("/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnSiguiente")
        ' Continuing without a file must report 0 companies to import.
        Assert.Contains("0 Empresas para Importar", n.Html)
        n.Abrir("/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx")
        ' Enviar is given a file name and its content as two CSV lines with quoted fields. S in
        ' the names and codes makes them differ between runs.
        n.Enviar(New Dictionary(Of String, String), "BtnSiguiente", "empresas.txt", """IMPORTADA UNO " & S & """,""I1" & S & """,""Calle 1"",""Centro"",""Merida"",""1"",""97000"",""9991"",""0"",""IU" & S & "01"",""2""" & vbCrLf &
                 """IMPORTADA DOS " & S & """,""I2" & S & """,""Calle 2"",""Centro"",""Merida"",""1"",""97000"",""9992"",""0"",""ID" & S & "01"",""1""" & vbCrLf)
        Assert.Contains("2 Empresas para Importar", n.Html)
        n.Enviar(New Dictionary(Of String, String), "BtnFinalizar")
        ' Both lines are imported, and the company search by S then finds the second one.
        Assert.Contains("Se Importaron 2 de 2 empresas", n.Html)
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=15")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", S}}, "BtnBuscar")
        Assert.Contains("IMPORTADA DOS " & S, n.Html)
    End Sub

    ' El valor de la opción de la lista que tiene el texto.
    Private Shared Function Opcion(ByVal Html As String, ByVal Lista As String, ByVal Texto As String) As String
        ' Isolates the select with that name, lazily up to its first </select>, so options of
        ' other lists are not taken.
        Dim Select1 = Regex.Match(Html, "<select name=""" & Lista & """.*?</select>", RegexOptions.Singleline).Value
        ' Texto goes into the regex as it is. It must be followed directly by "<", so only the
        ' exact option text matches, and an empty string is returned if none does.
        Return Regex.Match(Select1, "<option[^>]*value=""([^""]*)"">" & Texto & "<").Groups(1).Value
    End Function

    <Fact>
    Public Sub TransferirDepartamentoConSusVehiculosAOtraEmpresa()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx")
        ' Naming the list in __EVENTTARGET acts as its change postback. This loads the origin
        ' company's departments, and the next line loads the department's vehicles in the same
        ' way.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "EmpresaOrigen"}, {"EmpresaOrigen", Opcion(n.Html, "EmpresaOrigen", "FLOTILLA VEHICULOS PRUEBA")}})
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DeptoOrigen"}, {"DeptoOrigen", Opcion(n.Html, "DeptoOrigen", "Reparto")}})
        Assert.Contains(">VEH-003<", n.Html)
        ' Only the destination company is chosen before accepting. The origin company and
        ' department are kept from the earlier postbacks.
        n.Enviar(New Dictionary(Of String, String) From {{"EmpresaDestino", Opcion(n.Html, "EmpresaDestino", "FLOTILLA DESTINO PRUEBA")}}, "BtnAceptar")
        Assert.Contains("Departamento Transferido", n.Html)
        VehiculosDe(n, 34, "FLODES")
        ' The vehicle of the moved department now appears under the destination company.
        Assert.Contains(">VEH-003<", n.Html)
    End Sub

    <Fact>
    Public Sub SelectorDeEmpresaDeConductoresLlevaASusConductores()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/conductores/listar_empresas_conductor.aspx?opcion=34")
        ' Searching for a driver by a text that matches no one must give the not-found message.
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda2", "NADIE-ASI"}}, "BtnBuscarConductor")
        Assert.Contains("No se Encontro Ningun Conductor", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "FLOVEH"}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">FLOVEH<")}})
        ' Choosing the company's row leads to the list of that company's drivers.
        Assert.Contains("/privivan/conductores/listar_conductores.aspx?opcion=34&NumEmpresa=", n.Url)
        n.Abrir("/privivan/conductores/listar_empresas_conductor.aspx?opcion=34")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda2", "CGENERAL"}}, "BtnBuscarConductor")
        ' A driver search that finds a match goes straight to a list of just those drivers.
        Assert.Contains("/privivan/conductores/listar_conductores.aspx?Solo=1&opcion=34", n.Url)
    End Sub

End Class
