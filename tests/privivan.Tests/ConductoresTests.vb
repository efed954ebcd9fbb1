Imports System.Text.RegularExpressions
Imports Xunit

' Conductores de las empresas de crédito: alta, listas, baja, suspensión, consulta, modificación, presupuesto y
' modificación masiva, por HTTP contra el programa en marcha. Cada prueba da de alta su empresa y sus conductores
' con sus propios identificadores libres (db/20_conductores.sql) y los da de baja al terminar (quedan libres).
Public Class ConductoresTests

    ''' <summary>
    ''' Same eight-character "C"-plus-hex siglas as in CentrosTests, used to find this test's
    ''' empresa and conductores.
    ''' </summary>
    Private Shared Function Siglas() As String
        Return "C" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ' Una empresa de crédito nueva (con su departamento General).
    Private Shared Sub Empresa(ByVal n As Navegador, ByVal Sig As String)
        ' Conductores need an empresa of their own; alta_empresa gives it its General department,
        ' which appears in the list rows.
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig},
                 {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
    End Sub

    ' Conductores / Alta del menú: elige la empresa y da de alta al conductor.
    Private Shared Function Alta(ByVal n As Navegador, ByVal Sig As String, ByVal Iden As String, ByVal Nombre As String) As String
        ' The page only adds a conductor after an empresa is chosen, so the siglas search finds
        ' the alta link that carries NumEmpresa.
        n.Abrir("/privivan/conductores/listar_alta_conductor.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Abrir(Regex.Match(n.Html, "/privivan/conductores/alta_conductor\.aspx\?NumEmpresa=\d+").Value)
        ' The identifier is the 14-digit prefix plus the two-digit Iden, so "01" gives
        ' 6100000000000101; the nickname is the first word of the name. The response HTML is
        ' returned so callers can check for errors.
        Return n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "61000000000001" & Iden}, {"CNombre", Nombre},
                        {"CSobreNombre", Nombre.Split(" "c)(0)}, {"CCreditoMax", "500"}, {"ProductosAut", "3"}}, "BtnAceptar")
    End Function

    ' Del menú Conductores: elige la empresa y abre la lista de sus conductores para la opción.
    Private Shared Sub Lista(ByVal n As Navegador, ByVal Opcion As String, ByVal Sig As String)
        n.Abrir("/privivan/conductores/listar_empresas_conductor.aspx?opcion=" & Opcion)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        ' Selects the first row of the empresa search, which is the single empresa matching the
        ' unique siglas.
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl00"}})
    End Sub

    ' Pulsa Elegir en el renglón del conductor.
    Private Shared Function Elegir(ByVal n As Navegador, ByVal Nombre As String) As String
        ' Singleline lets the lazy match reach the first postback link after the name cell; &#39;
        ' is the HTML-encoded apostrophe of the __doPostBack call.
        Dim Fila = Regex.Match(n.Html, "<td>" & Nombre & "</td>.*?__doPostBack\(&#39;(DatosConductor\$ctl\d+\$ctl00)", RegexOptions.Singleline)
        Assert.True(Fila.Success, Nombre & " no está en la lista")
        Return n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila.Groups(1).Value}})
    End Function

    Private Shared Sub Baja(ByVal n As Navegador, ByVal Sig As String, ByVal ParamArray Nombres() As String)
        ' Opción 31 removes the conductor on selection, so each name in the list is selected in
        ' turn.
        Lista(n, "31", Sig)
        For Each Nombre In Nombres : Elegir(n, Nombre) : Next
        ' Only the first name is checked for removal.
        Assert.DoesNotContain("<td>" & Nombres(0) & "</td>", n.Html)
    End Sub

    <Fact>
    Public Sub AltaDeConductoresNoAceptaIdentificadorOcupado()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        ' The top menu must send the conductores entry to listar_alta_conductor.
        Assert.Contains("url=/privivan/conductores/listar_alta_conductor.aspx", n.Abrir("/privivan/comunes/menu_arriba.aspx"))
        Empresa(n, Sig)
        Assert.Contains("Alta de Conductor", Alta(n, Sig, "01", "ANA " & Sig))
        Alta(n, Sig, "02", "BETO " & Sig)
        ' Iden "01" is already ANA's, so this alta is refused and CARLOS never appears in the
        ' list.
        Assert.Contains("No Existe el Identificador", Alta(n, Sig, "01", "CARLOS " & Sig))
        Lista(n, "34", Sig)
        ' Opción 34 lists each conductor with credit, department and identifier; 500 was the
        ' CreditoMax given at alta.
        Assert.Matches("<td>ANA " & Sig & "</td><td>\$500.00</td><td>General</td>.*<td>6100000000000101</td>", n.Html)
        Assert.Contains("<td>BETO " & Sig & "</td>", n.Html)
        Assert.DoesNotContain("CARLOS", n.Html)
        Baja(n, Sig, "ANA " & Sig, "BETO " & Sig)
    End Sub

    ' Desde la localización de su identificador (identificadores, tipo=3): nombre e identificador nuevos; uno ocupado no.
    <Fact>
    Public Sub ModificarConductorDesdeSuIdentificador()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Empresa(n, Sig)
        Alta(n, Sig, "03", "DORA " & Sig)
        n.Abrir("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
        ' 6100000000000103 is DORA's identifier, built from Iden "03".
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaIden", "6100000000000103"}}, "BtnBuscar")
        Dim Liga = Regex.Match(n.Html, "/privivan/conductores/modifica_conductor\.aspx\?tipo=3[^']*").Value
        n.Abrir(Liga)
        ' An identifier that is already taken is refused with the same message the alta uses; the
        ' link is opened again afterwards to get a fresh form.
        Assert.Contains("No Existe el Identificador", n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "6100000000000001"}}, "BtnAceptar"))
        n.Abrir(Liga)
        ' A successful change returns to identificadores.aspx, and the list then shows the new
        ' name and identifier 6100000000000104.
        n.Enviar(New Dictionary(Of String, String) From {{"CNombre", "DORA MENA " & Sig}, {"CIdentificador", "6100000000000104"}}, "BtnAceptar")
        Assert.Contains("identificadores.aspx", n.Url)
        Lista(n, "32", Sig)
        Assert.Matches("<td>DORA MENA " & Sig & "</td>.*<td>6100000000000104</td>", n.Html)
        Baja(n, Sig, "DORA MENA " & Sig)
    End Sub

    <Fact>
    Public Sub PresupuestoYConsultaDeUnConductor()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Empresa(n, Sig)
        Alta(n, Sig, "05", "ELSA " & Sig)
        ' Opción 93 opens the presupuesto form, whose CreditoMax update shows up in the list as
        ' $800.00.
        Lista(n, "93", Sig)
        Elegir(n, "ELSA " & Sig)
        n.Enviar(New Dictionary(Of String, String) From {{"CCreditoMax", "800"}}, "BtnAceptar")
        Assert.Contains("<td>ELSA " & Sig & "</td><td>$800.00</td>", n.Html)
        Lista(n, "34", Sig)
        ' Opción 34 opens modifica_conductor read-only: the 800 value is disabled and there is no
        ' accept button.
        Elegir(n, "ELSA " & Sig)
        Assert.Contains("modifica_conductor.aspx", n.Url)
        Assert.Matches("value=""800\.0000""[^>]*disabled", n.Html)
        Assert.DoesNotContain("BtnAceptar", n.Html)
        Baja(n, Sig, "ELSA " & Sig)
    End Sub

    ' La búsqueda de conductor del selector abre la lista de todas las empresas (listar_solo_conductores, que pasa
    ' a listar_conductores con Solo=1).
    <Fact>
    Public Sub SuspenderYActivarConductorBuscadoEnTodasLasEmpresas()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Empresa(n, Sig)
        Alta(n, Sig, "06", "FELIX " & Sig)
        n.Abrir("/privivan/conductores/listar_empresas_conductor.aspx?opcion=33")
        ' Searching by conductor name skips choosing an empresa and lands on listar_conductores
        ' with Solo=1.
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda2", "FELIX " & Sig}}, "BtnBuscarConductor")
        Assert.Contains("listar_conductores.aspx?Solo=1&opcion=33", n.Url)
        ' Each selection under opción 33 toggles the status column: the first sets it to 0, the
        ' second back to 1.
        Elegir(n, "FELIX " & Sig)
        Assert.Contains("Operacion Completada con Exito", n.Html)
        Assert.Matches("<td>\d+</td><td>0</td><td>FELIX</td>", n.Html)
        Elegir(n, "FELIX " & Sig)
        Assert.Matches("<td>\d+</td><td>1</td><td>FELIX</td>", n.Html)
        Baja(n, Sig, "FELIX " & Sig)
    End Sub

    <Fact>
    Public Sub ModificacionMasivaDeConductores()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Empresa(n, Sig)
        Alta(n, Sig, "07", "GIL " & Sig)
        Alta(n, Sig, "08", "HUGO " & Sig)
        ' M=1 opens the list in mass-modification mode, with a Sel checkbox on each row.
        n.Abrir("/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl00"}})
        ' Accepting without any Sel value is refused with a request to mark the conductores.
        Assert.Contains("Marque los Conductores", n.Enviar(New Dictionary(Of String, String) From {{"CCreditoMax", "1234"}}, "BtnAceptar"))
        Dim Numeros = Regex.Matches(n.Html, "name=""Sel"" value=""(\d+)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value)
        ' Browsers send every checked Sel box under the same name, and ASP.NET reads them
        ' comma-joined, so joining the values reproduces marking every row.
        n.Enviar(New Dictionary(Of String, String) From {{"CCreditoMax", "1234"}, {"Sel", String.Join(",", Numeros)}}, "BtnAceptar")
        ' Both conductores must now show the General department with $1,234.00.
        Assert.Equal(2, Regex.Matches(n.Html, "</td><td>General</td><td>\$1,234.00</td>").Count)
        Baja(n, Sig, "GIL " & Sig, "HUGO " & Sig)
    End Sub

End Class
