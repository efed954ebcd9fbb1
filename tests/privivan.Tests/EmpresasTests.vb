Imports Xunit

' Empresas de crédito de flotillas: alta, lista (búsqueda, suspender, elegir), modificación y abonos / cargos
' al saldo, por HTTP contra el programa en marcha. Cada prueba da de alta sus propias empresas.
Public Class EmpresasTests

    Private Shared Function Siglas() As String
        Return "E" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ' Alta por alta_empresa.aspx (tipo crédito, un departamento "General" de la página).
    Private Shared Sub Alta(ByVal n As Navegador, ByVal Sig As String, Optional ByVal Tipo As String = "1", Optional ByVal Nombre As String = "Empresa ")
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Nombre & Sig}, {"CSiglas", Sig},
                 {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", Tipo}}, "BtnAceptar")
    End Sub

    ' Abre la lista con la opción dada, busca las siglas y elige el único renglón.
    Private Shared Function Elegir(ByVal n As Navegador, ByVal Opcion As Integer, ByVal Sig As String) As String
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=" & Opcion)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        Assert.Contains("Empresa " & Sig, n.Html)
        Return n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
    End Function

    <Fact>
    Public Sub AltaDeEmpresaApareceEnLaListaYNoRepiteSiglas()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Alta(n, Sig, Nombre:="Hijos & Empresa ")
        Elegir(n, 15, Sig)
        Assert.Contains("consulta_empresa.aspx?NumEmpresa=", n.Url)
        Alta(n, Sig, Nombre:="Hijos & Empresa ")
        Assert.Contains("err=1&", n.Url)
        Assert.Contains("Razón Social: Hijos &amp; Empresa " & Sig, n.Html)
    End Sub

    <Fact>
    Public Sub CargoYAbonoCambianElSaldo()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Alta(n, Sig)
        Elegir(n, 13, Sig)
        Assert.Contains("abono_cargo_empresa.aspx", n.Url)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", "150"}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        Assert.Contains("-$150.00", n.Html)
        ' Un monto fuera del rango de REMonto no se aplica aunque la forma llegue sin la validación del navegador.
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", "-150"}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        Assert.Contains("-$150.00", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "0"}, {"CMonto", "100"}, {"CDescripcion", "Abono"}, {"ChkImprimir", "on"}}, "BtnAceptar")
        Assert.Contains("-$50.00", n.Html)
        Dim Comprobante = Text.RegularExpressions.Regex.Match(n.Html, "comprobante_cargo_abono_ticket\.aspx\?NumMov=\d+").Value
        Assert.Contains(">Abono<", n.Abrir("/privivan/comunes/" & Comprobante))
    End Sub

    <Fact>
    Public Sub ModificarEmpresaCambiaDatosYDepartamentos()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Alta(n, Sig)
        Elegir(n, 12, Sig)
        Assert.Contains("modifica_empresa.aspx", n.Url)
        Dim Depto = Text.RegularExpressions.Regex.Match(n.Html, "value=""(\d+)#General#").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CDireccion", "Calle Nueva 12"}, {"CRFC2", "AB1"},
                 {"Deptos", Depto & "#General#0#0#,-1#Taller#0#0#"}}, "BtnAceptar")
        Assert.Contains("listar_empresas.aspx?opcion=12", n.Url)
        Elegir(n, 12, Sig)
        Assert.Contains("Calle Nueva 12", n.Html)
        Assert.Contains(">Taller<", n.Html)
    End Sub

    ' Departamentos y bandas enviados con los números de otra empresa no cambian los de esa empresa, ni en la
    ' modificación de empresas ni en la de facturación.
    <Fact>
    Public Sub ModificarNoCambiaDepartamentosNiBandasDeOtraEmpresa()
        Dim n = Navegador.Administrador(), Sig = Siglas(), Otra = Siglas()
        Alta(n, Sig) : Alta(n, Otra)
        Elegir(n, 12, Otra)
        Dim DeptoOtra = Text.RegularExpressions.Regex.Match(n.Html, "value=""(\d+)#General#").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CRFC2", "AB1"}, {"Deptos", DeptoOtra & "#General#0#0#"}, {"IDBandasMagneticas", "-1#B" & Otra & "#0#0#0"}}, "BtnAceptar")
        Dim BandaOtra = Text.RegularExpressions.Regex.Match(Elegir(n, 12, Otra), "value=""(\d+)#B" & Otra & "#").Groups(1).Value
        Elegir(n, 12, Sig)
        Dim NumEmpresa = Text.RegularExpressions.Regex.Match(n.Url, "NumEmpresa=(\d+)").Groups(1).Value
        Dim Depto = Text.RegularExpressions.Regex.Match(n.Html, "value=""(\d+)#General#").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CRFC2", "AB1"}, {"Deptos", Depto & "#General#0#0#," & DeptoOtra & "#Ajeno#0#0#"},
                 {"IDBandasMagneticas", BandaOtra & "#Ajena#0#0#0"}}, "BtnAceptar")
        n.Abrir("/privivan/facturacion/ed_empresa_facturacion.aspx?opcion=4&NumEmpresa=" & NumEmpresa)
        n.Enviar(New Dictionary(Of String, String) From {{"IDBandasMagneticas", BandaOtra & "#Ajena#0#0#0"}}, "BtnAceptar")
        Elegir(n, 12, Otra)
        Assert.Contains(">General<", n.Html)
        Assert.Contains(">B" & Otra & "<", n.Html)
        Assert.DoesNotContain(">Ajen", n.Html)
    End Sub

    ' Un RFC de 13 caracteres (CRFC de 9 más CRFC2, unidos por un espacio; la columna es char(18) y la modificación
    ' lo parte en sus primeros 13 y últimos 5): guardar la empresa lo deja igual y con él y su código entra al portal,
    ' cuyos reportes abren (la empresa nueva tiene fecha de último corte).
    <Fact>
    Public Sub RfcSeConservaAlModificarYLaEmpresaEntraAlPortal()
        Dim n = Navegador.Administrador(), Sig = Siglas(), Rfc = "X" & Sig
        Dim Codigo = Text.RegularExpressions.Regex.Match(n.Abrir("/privivan/empresas/alta_empresa.aspx"), "value=""(\d+)""[^>]*name=""CCodAccesoRem""").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig},
                 {"CRFC", Rfc}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
        Elegir(n, 12, Sig)
        Dim Depto = Text.RegularExpressions.Regex.Match(n.Html, "value=""(\d+)#General#").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"Deptos", Depto & "#General#0#0#"}}, "BtnAceptar")
        Assert.Contains("listar_empresas.aspx?opcion=12", n.Url)
        Dim Portal As New Navegador
        Portal.Abrir("/privivan/remoto/selvoto_remoto.aspx?nada=0&Bandera=1")
        Assert.Contains(">Empresa " & Sig & "<", Portal.Enviar(New Dictionary(Of String, String) From {{"CRFC", Rfc & " AB1"}, {"CCodAccesoRem", Codigo}}))
        Assert.Contains(">Empresa " & Sig & "<", Portal.Abrir("/privivan/remoto/reportesremoto/reportes_remoto.aspx?nada=0"))
        Assert.DoesNotContain("err=160", Portal.Url)
    End Sub

    <Fact>
    Public Sub SuspenderYActivarEmpresa()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Alta(n, Sig)
        Elegir(n, 14, Sig)
        Assert.Contains("Operacion Completada con Exito", n.Html)
        Assert.Matches("<td>\d+</td><td>0</td><td>" & Sig, n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        Assert.Matches("<td>\d+</td><td>1</td><td>" & Sig, n.Html)
        ' Una empresa suspendida por cargo (estado 2) se activa.
        UsuariosTests.Consola(n)
        n.Enviar(New Dictionary(Of String, String) From {{"CSQL", "Update TEmpresas Set EstadoOper = 2 Where Siglas = '" & Sig & "'"}, {"BtnPlay.x", "1"}, {"BtnPlay.y", "1"}})
        Elegir(n, 14, Sig)
        Assert.Matches("<td>\d+</td><td>1</td><td>" & Sig, n.Html)
    End Sub

    ' Corte de saldo a un saldo deseado mayor que el de la empresa: lo por facturar hasta la fecha queda en cero y el
    ' saldo nuevo (un minuto después) queda como cargo.
    <Fact>
    Public Sub CorteDeSaldoDejaLoPorFacturarEnElSaldoDeseado()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Alta(n, Sig, "2")
        Elegir(n, 13, Sig)
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", "300"}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        n.Abrir("/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl00"}})
        n.Enviar(New Dictionary(Of String, String) From {{"CHoraHasta", "2359"}}, "BtnActualizar")
        Assert.Contains("<span id=""lblSaldoPorFacturar"">300.00<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"txtSaldoDeseado", "500"}}, "btnAjustarSaldoPorFacturar")
        Assert.Contains("<span id=""lblSaldoPorFacturar"">0.00<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CFechaHasta", Now.AddDays(2).ToString("dd/MM/yyyy")}, {"CHoraHasta", "2359"}}, "BtnActualizar")
        Assert.Contains("<span id=""lblSaldoPorFacturar"">500.00<", n.Html)
    End Sub

    ' Importar empresas: unas siglas de 10 letras que ya existen se cambian por otras que caben en 10.
    <Fact>
    Public Sub ImportarEmpresaConSiglasQueYaExisten()
        Dim n = Navegador.Administrador(), Sig = Siglas() & "XY"
        Alta(n, Sig)
        n.Abrir("/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnSiguiente", "empresas.txt", """IMPORTADA " & Sig & """,""" & Sig & """,""Calle 1"",""Centro"",""Merida"",""1"",""97000"",""9991"",""0"",""RI" & Sig & """,""2""")
        Assert.Contains("Se Importaron 1 de 1 empresas", n.Enviar(New Dictionary(Of String, String), "BtnFinalizar"))
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=15")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig.Substring(0, 9) & "1"}}, "BtnBuscar")
        Assert.Contains("IMPORTADA " & Sig, n.Html)
    End Sub

    ' Consulta (opción 15): los datos de cada empresa elegida; una empresa que no existe va a la página de error.
    <Fact>
    Public Sub ConsultaDeEmpresas()
        Dim n = Navegador.Administrador(), A = Siglas(), B = Siglas()
        Alta(n, A)
        Alta(n, B)
        Elegir(n, 15, A)
        Assert.Contains(">Empresa " & A & "<", n.Html)
        Assert.Contains(">General<", n.Html)
        Elegir(n, 15, B)
        Assert.Contains(">R" & B & "01 AB1<", n.Html)
        n.Abrir("/privivan/empresas/consulta_empresa.aspx?NumEmpresa=999999")
        Assert.Contains("err=160", n.Url)
    End Sub

    ' Alta de una empresa esporádica desde la selección de empresas para facturar; unas siglas repetidas no.
    <Fact>
    Public Sub AltaDeEmpresaEsporadica()
        Dim n = Navegador.Administrador(), A = Siglas(), B = Siglas()
        Dim Esporadica = Function(Razon As String, Sig As String)
                             n.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=4")
                             n.Enviar(New Dictionary(Of String, String), "BtnAlta")
                             Return n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", Razon}, {"CSiglas", Sig}, {"CRFC", "R" & Razon.Substring(11)}, {"CEstado", "14"}}, "BtnAceptar")
                         End Function
        Esporadica("Esporadica " & A, A)
        Esporadica("Esporadica " & B, B)
        Esporadica("Esporadica X" & B, A)
        Assert.Contains("SIGLAS YA EXISTE", n.Html)
        For Each Sig In {A, B}
            n.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=4")
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}, {"Esporadicos", "on"}}, "BtnBuscar")
            Assert.Contains(">Esporadica " & Sig & "<", n.Html)
        Next
    End Sub

    ' Factura Débito PrePagada (opción 7) de una empresa de débito: la factura de depósito de la empresa (que pasa por
    ' la selección de serie de la estación y vuelve a sí misma).
    <Fact>
    Public Sub FacturaDebitoPrePagadaAbreLaFacturaDeDeposito()
        Dim n = Navegador.Administrador(), Sig = Siglas(), Serie = FacturasTests.AltaSerie(n, FacturasTests.Unica(), 1)
        Dim Caja = FacturasTests.EstacionConSeries(n, Serie, Serie)
        Alta(n, Sig, "1")
        Caja.Abrir("/privivan/facturacion/listar_empresas_factura.aspx?opcion=7")
        Caja.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        Dim Fila = Text.RegularExpressions.Regex.Match(Caja.Html, "__doPostBack\(&#39;(DatosEmpresa\$ctl\d+\$ctl01)")
        Caja.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Fila.Groups(1).Value}})
        Assert.Contains("/facturacion/factura_deposito/factura_deposito.aspx?opcion=", Caja.Url)
        Assert.Contains("Empresa " & Sig, Caja.Html)
    End Sub

End Class
