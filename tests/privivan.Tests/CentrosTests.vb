Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Centros Selvoto (TCentrosSelvoto) y las ventas cargadas a ellos, por HTTP contra el programa en marcha.
' Cada prueba da de alta sus empresas y centros; la que necesita un centro en línea arranca el centro de
' stubs/centro en 127.0.0.1:8735 (al que apunta el IPClientes del centro) y lo detiene al terminar.
Public Class CentrosTests

    Private Const Centros As String = "/privivan/gasolinera/administracion/centrosradec/"
    Friend Const PuertoCentro As String = "8735"
    Private Shared ReadOnly Azar As New Random
    ' Los números de centro ya dados en esta corrida: dos centros con el mismo número se confunden en las páginas.
    Private Shared ReadOnly Usados As New HashSet(Of String)

    Friend Shared Function NumeroDeCentro(Optional ByVal Maximo As Integer = 30000) As String
        Do : NumeroDeCentro = Azar.Next(100, Maximo).ToString : Loop Until Usados.Add(NumeroDeCentro)
    End Function

    Friend Shared Function Siglas() As String
        Return "C" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ' Una empresa de crédito por alta_empresa.aspx y un centro suyo por alta_centro.aspx; devuelve el número.
    Friend Shared Function AltaCentro(ByVal n As Navegador, ByVal Sig As String, ByVal IPClientes As String, Optional ByVal Maximo As Integer = 30000) As String
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig},
                 {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
        n.Abrir(Centros & "alta_centro.aspx")
        Dim Empresa = Regex.Match(n.Html, "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
        Dim Numero = NumeroDeCentro(Maximo)
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "CENTRO " & Sig}, {"CNumCentro", Numero}, {"CIP", "127.0.0.1"},
                 {"CPuerto", PuertoCentro}, {"CIpClientes", IPClientes}, {"CNumEmpresa", Empresa}, {"CIPPrincipal", "127.0.0.1"}, {"CPrioridad", "1"}}, "BtnAceptar")
        Return Numero
    End Function

    ' Busca el centro en la lista de la opción dada y lo elige.
    Private Shared Sub Elegir(ByVal n As Navegador, ByVal Opcion As Integer, ByVal Sig As String)
        n.Abrir(Centros & "listar_centros.aspx?opcion=" & Opcion)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Regex.Match(n.Html, "(DatosCentro\$ctl\d+\$ctl\d+)").Value}})
    End Sub

    ' Un ticket de contado de $85.00 por ventas_manuales_contado.aspx; devuelve su folio (el más nuevo en cancelar_notas).
    Friend Shared Function Ticket(ByVal n As Navegador) As String
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "10#0"}, {"CVolumen", "1"}}, "BtnAceptar")
        n.Abrir("/privivan/gasolinera/operacion/cancelarnotas/cancelar_notas.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnTodas")
        Dim Tickets = Regex.Matches(n.Html, "<td>1</td><td>(\d+)</td><td>[^<]*</td><td>\$85\.00</td><td>[^<]*</td><td>DESP1</td><td>&nbsp;</td>")
        Return Tickets.Cast(Of Match).Max(Function(m) CInt(m.Groups(1).Value)).ToString
    End Function

    ' Arranca stubs/centro en el puerto y espera a que escuche; si el centro que la prueba anterior acaba de detener
    ' aún tiene el puerto, el nuevo sale sin escuchar y se vuelve a arrancar.
    Friend Shared Function IniciarCentro(Optional ByVal Puerto As String = PuertoCentro) As Process
        Dim Raiz = AppContext.BaseDirectory
        Do Until File.Exists(Path.Combine(Raiz, "privivan.sln")) : Raiz = Path.GetDirectoryName(Raiz.TrimEnd("/"c)) : Loop
        Dim Carpeta = Path.Combine(Path.GetTempPath(), "centro-" & Guid.NewGuid.ToString("N"))
        For Intento = 1 To 20
            Dim p = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(Raiz, "stubs/centro/bin/Debug/net10.0/centro.dll") & """ " & Puerto & " """ & Carpeta & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            If p.StandardOutput.ReadLine() IsNot Nothing Then Return p
            Threading.Thread.Sleep(250)
        Next
        Throw New InvalidOperationException("stubs/centro no escucha en " & Puerto)
    End Function

    ' Cancelar de la alta de centro regresa a la configuración sin dar de alta.
    <Fact>
    Public Sub AltaDeCentroSeCancela()
        Dim n = Navegador.Administrador()
        n.Abrir(Centros & "alta_centro.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "CENTRO CANCELADO"}}, "BtnCancelar")
        Assert.EndsWith("/privivan/selvoto_configuracion.aspx", n.Url)
    End Sub

    <Fact>
    Public Sub AltaDeCentroLoListaYLoConsulta()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
        Assert.Contains("selvoto_configuracion.aspx", n.Url)
        Elegir(n, 114, Sig)
        Assert.Contains("consulta_centro.aspx?NumCentro=" & Numero, n.Url)
        Assert.Contains("Empresa " & Sig, n.Html)
    End Sub

    <Fact>
    Public Sub ModificarCentroYNoCambiarLaEmpresaConActividad()
        Dim n = Navegador.Administrador(), Sig = Siglas(), Otra = Siglas()
        AltaCentro(n, Otra, "127.0.0.1:" & PuertoCentro)
        Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
        Elegir(n, 113, Sig)
        n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "CENTRO " & Sig & " ""B"""}}, "BtnAceptar")
        Assert.Contains("listar_centros.aspx?opcion=113", n.Url)
        Assert.Contains("CENTRO " & Sig & " ""B""", n.Html)
        ' Los menús llevan la descripción como texto de su guion.
        Assert.Contains("aI(""text=CENTRO " & Sig & " \""B\"";", n.Abrir("/privivan/comunes/menu_arriba_operacion.aspx"))
        ' Con saldo distinto de cero (cargo en la empresa) no se cambia la empresa del centro.
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", "50"}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        n.Abrir(Centros & "modifica_centro.aspx?NumCentro=" & Numero)
        Dim Empresa = Regex.Match(n.Html, "<option value=""(\d+)"">Empresa " & Otra & "<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CNumEmpresa", Empresa}}, "BtnAceptar")
        Assert.Contains("No se puede Modificar el campo Empresa", n.Html)
    End Sub

    <Fact>
    Public Sub EstadoDeCentrosYBajaDeCentro()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas(), Fuera = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            ' El centro fuera de línea sale en rojo, o en amarillo si su número lleva "404" (la página lo busca en el error,
            ' que trae la dirección).
            Dim NumFuera = AltaCentro(n, Fuera, "127.0.0.1:1")
            n.Abrir(Centros & "estado_de_centrosradec.aspx")
            Assert.Matches("<td>" & Numero & "</td><td>CENTRO " & Sig & "</td><td>[^<]*</td><td[^>]*>D</td><td>[^<]*</td><td style=""color:Green;"">Ok</td>", n.Html)
            Assert.Matches("<td>" & NumFuera & "</td><td>CENTRO " & Fuera & "</td><td>[^<]*</td><td[^>]*>D</td><td>[^<]*</td><td style=""color:(Red|Yellow);"">X</td>", n.Html)
            Elegir(n, 111, Fuera)
            Assert.DoesNotContain("CENTRO " & Fuera, n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ElegirCentroYEntrarAlCentroRemoto()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1")
        Dim Centro = IniciarCentro()
        Try
            n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Regex.Match(n.Html, Numero & "</td>.*?(DatosEmpresa\$ctl\d+\$ctl\d+)", RegexOptions.Singleline).Groups(1).Value}})
        Finally
            Centro.Kill()
        End Try
        Assert.Contains("ventas_combustibles_centro_WS.aspx?NumCentro=" & Numero, n.Url)
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Numero)
        Assert.Contains("action=""http://127.0.0.1:" & PuertoCentro & "/centro/remotogas/movil_remotogas.aspx""", n.Html)
        Assert.Contains("value=""1000000000000001"" name=""ad""", n.Html)
        ' Un centro que no existe lleva a la página de error, no al centro anterior.
        n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=99999")
        Assert.Contains("err=-1", n.Url)
        Assert.DoesNotContain("movil_remotogas.aspx", n.Html)
    End Sub

    <Fact>
    Public Sub VentaDeTicketCargadaAUnCentro()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            Dim Folio = Ticket(n)
            Const Venta As String = "/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx?NumCentro="
            n.Abrir(Venta & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Folio}}, "BtnBuscarFolio")
            Assert.Contains("value=""85.00""", n.Html)
            n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "Venta Ticket"}}, "BtnAceptar")
            Assert.Contains("Venta Manual: CENTRO " & Sig & ", Monto:85.00", n.Html)
            ' El ticket ya cargado no se vuelve a encontrar.
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Folio}}, "BtnBuscarFolio")
            Assert.DoesNotContain("value=""85.00""", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub VentaDeTicketPorServiciosDelCentro()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            Dim Folio = Ticket(n)
            n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro_WS.aspx?NumCentro=" & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "CLIENTE A"}}, "BtnBuscar")
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Folio}}, "BtnBuscarFolio")
            n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "Venta Ticket"}}, "BtnAceptar")
            Assert.Matches("Venta Manual: CLIENTE A DEL CENTRO, Monto:85.00, Numero de Movimiento:\d+, FolioCF:[1-9]", n.Html)
            ' El ticket ya cargado no se vuelve a vender.
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "CLIENTE A"}}, "BtnBuscar")
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Folio}}, "BtnBuscarFolio")
            Assert.Contains("Movimiento ya han sido Asignados a una Empresa", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub VentaManualPorServiciosDelCentro()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles_centro_WS.aspx?NumCentro=" & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "NO EXISTE"}}, "BtnBuscar")
            Assert.Contains("No se Encontro Ninguna Empresa", n.Html)
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "CLIENTE A"}}, "BtnBuscar")
            n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "1"}, {"__EVENTTARGET", "CProducto"}})
            n.Enviar(New Dictionary(Of String, String) From {{"CMonto", "200"}, {"CDescripcion", "Venta manual"}, {"ChkImprimir", "on"}}, "BtnAceptar")
            Assert.Matches("Venta Manual: CLIENTE A DEL CENTRO, Monto:200, Numero de Movimiento:\d+, FolioCR:[1-9]", n.Html)
            Assert.Contains("$200.00", n.Abrir(Regex.Match(n.Html, "window.open\('(/privivan/comunes/comprobante_cargo_abono\.aspx\?NumMov=\d+)'").Groups(1).Value))
        Finally
            Centro.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub VentaManualDirectaAUnCentro()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            Const Venta As String = "/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles_centro.aspx?NumCentro="
            n.Abrir(Venta & Numero)
            Assert.Contains("El Producto si se Encuentra en el Centro CENTRO " & Sig, n.Html)
            n.Enviar(New Dictionary(Of String, String) From {{"CMonto", "150"}, {"CDescripcion", "Venta directa"}}, "BtnAceptar")
            Assert.Matches("Venta Manual: CENTRO " & Sig & ", Monto:150 Folio:\d+", n.Html)
            ' Un producto que el centro no tiene no se vende.
            n.Abrir(Venta & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CProducto", "10#0#85.00#10"}, {"__EVENTTARGET", "CProducto"}})
            n.Enviar(New Dictionary(Of String, String) From {{"CMonto", "85"}, {"CDescripcion", "Aceite"}}, "BtnAceptar")
            Assert.Contains("Este Producto no esta dado de alta en el Centro Selvoto", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    ' Código de autorización de una venta manual hecha en un centro (ventas_manuales_centro): estación, centro,
    ' clave de consumo, vendedor y bomba por 5, fecha, saldo, litros, pesos, odómetro, folio y la suma de control.
    Private Shared Function CodigoCentro(ByVal NumEs As Integer, ByVal NumCentro As Integer, Optional ByVal Folio As Integer = 777) As String
        Dim Codigo = (CLng(NumEs.ToString("0000") & NumCentro.ToString("000") & "01" & "01" & "2") * 5).ToString &
                     "202601151030" & "00500" & "00000010" & "00000200" & "12345" & Folio.ToString("0000000")
        Dim Suma = 20419
        For Each c In Codigo : Suma += AscW(c) : Next
        Return Codigo & Suma.ToString("00000")
    End Function

    <Fact>
    Public Sub FinalizarVentaManualDeCentroRevisaElCodigo()
        Dim n = Navegador.Administrador()
        Const Pagina As String = "/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_centro.aspx"
        n.Abrir(Pagina)
        Dim Codigo = CodigoCentro(1234, 501)
        n.Enviar(New Dictionary(Of String, String) From {{"CCodAut2", Codigo.Substring(0, Codigo.Length - 1) & "0"}}, "BtnFinalizarVenta")
        Assert.Contains("err=1301", n.Url)
        ' Con la suma bien, el código es de otra estación (la 1234; la de la base es la 1).
        n.Abrir(Pagina)
        n.Enviar(New Dictionary(Of String, String) From {{"CCodAut2", Codigo}}, "BtnFinalizarVenta")
        Assert.Contains("err=1302", n.Url)
        ' La estación de la base (0001: sus ceros no se pierden) y un centro suyo: la venta se registra con su folio.
        Dim Numero = AltaCentro(n, Siglas(), "127.0.0.1:" & PuertoCentro, 1000), Folio = Azar.Next(1000000, 9999999)
        n.Abrir(Pagina)
        Assert.Contains("Venta Registrada Satisfactoriamente", n.Enviar(New Dictionary(Of String, String) From {{"CCodAut2", CodigoCentro(1, CInt(Numero), Folio)}}, "BtnFinalizarVenta"))
        Assert.Matches("^\d+$", n.Abrir("/privivan/gasolinera/operacion/ventascombustibles/consultar_mov.aspx?NumCentro=" & Numero & "&FolioCR=" & Folio))
        ' El mismo folio otra vez: la página de error 1306.
        n.Abrir(Pagina)
        n.Enviar(New Dictionary(Of String, String) From {{"CCodAut2", CodigoCentro(1, CInt(Numero), Folio)}}, "BtnFinalizarVenta")
        Assert.Contains("err=1306", n.Url)
    End Sub

    <Fact>
    Public Sub TransferirEmpresaAUnCentroEscribeSuArchivo()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
        n.Abrir(Centros & "selvoto_transferir_depto_a_centro2.aspx")
        Dim Empresa = Regex.Match(n.Html, "<option value=""(\d+)"">Empresa " & Sig & "<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"EmpresaOrigen", Empresa}, {"__EVENTTARGET", "EmpresaOrigen"}})
        Assert.Contains("Empresa " & Sig, n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"RadioDestino", "1"}, {"CNumCentro", Numero}, {"ChkConfirmacion", "on"}}, "BtnAceptar")
        n.Abrir(Regex.Match(n.Html, "window.open\('(/privivan/radecexe/wfm\.dll/Archivo\?archivo=[^']+" & Sig & "\.txt)'").Groups(1).Value)
        Assert.Contains("SIGLAS:" & Sig, n.Html)
        Assert.Contains("Vehiculos", n.Html)
    End Sub

    ' El departamento Foraneo de FLOTRA (db/15_centros.sql: un conductor y dos vehículos con chip) sale en un
    ' archivo para un centro; la estación libera sus chips (liberar_chipst) y el archivo se importa en la empresa
    ' que ya existe: los vehículos vuelven con su descripción, placas y chip.
    <Fact>
    Public Sub TransferirDepartamentoAUnCentroEImportarSuArchivo()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
        n.Abrir(Centros & "transferir_a_centro.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"EmpresaOrigen", Regex.Match(n.Html, "<option value=""(\d+)"">FLOTILLA TRANSFERIR PRUEBA<").Groups(1).Value}, {"__EVENTTARGET", "EmpresaOrigen"}})
        n.Enviar(New Dictionary(Of String, String) From {{"DeptoOrigen", Regex.Match(n.Html, "<option value=""(\d+)"">Foraneo<").Groups(1).Value}, {"__EVENTTARGET", "DeptoOrigen"}})
        Assert.Contains("TRA-002", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CNumCentro", Regex.Match(n.Html, "<option value=""(\d+)"">CENTRO " & Sig & "<").Groups(1).Value}, {"ChkSeguirUtilizando", "on"}, {"__EVENTTARGET", "ChkSeguirUtilizando"}})
        n.Enviar(New Dictionary(Of String, String), "BtnAceptar")
        Dim Archivo = n.Enviar(New Dictionary(Of String, String), "btnDescargarArchivo")
        Assert.Contains("SIGLAS:FLOTRA", Archivo)
        n.Abrir("/privivan/gasolinera/configuracion/identificadores/liberar_chipst.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Regex.Match(n.Html, ">FLOTRA<.*?(DatosEmpresa\$ctl\d+\$ctl\d+)", RegexOptions.Singleline).Groups(1).Value}})
        n.Abrir(Centros & "importar_deptos2.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnSiguiente", "depto.txt", Archivo)
        Assert.Contains("Razon Social ya Existe", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"RadioAccionRealizar", "2"}, {"__EVENTTARGET", "RadioAccionRealizar"}})
        n.Enviar(New Dictionary(Of String, String), "BtnFinalizar")
        Assert.Contains("Vehiculos Importados: 2 de 2", n.Html)
        Assert.Contains("Conductores Importados: 1 de 1", n.Html)
        n.Abrir("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaIden", "6300000000000002"}}, "BtnBuscar")
        Assert.Contains("Camion Foraneo Dos", n.Html)
        Assert.Contains("TRA-002", n.Html)
    End Sub

    ' Las páginas de texto que los centros remotos llaman en esta estación: un ticket de contado se consulta, se
    ' carga a la empresa del centro (una segunda vez no), una venta manual del centro se mete y se encuentra por
    ' su folio, el folio de un ticket cargado cambia y un producto se verifica por su código.
    <Fact>
    Public Sub PaginasQueLlamanLosCentrosRemotos()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
        Dim Folio = Ticket(n), FolioCR = Azar.Next(100000, 900000).ToString
        Const Pagina As String = "/privivan/gasolinera/operacion/ventascombustibles/"
        Assert.StartsWith("00 Monto=85.00:::", n.Abrir(Pagina & "consultar_movimiento.aspx?NumEs=1&NumMov=" & Folio))
        Dim Venta = "actualizar_folio_CR2.aspx?NumUsuario=1&Monto=85&Fecha=15/01/2026 10:30&Descripcion=Ticket del centro&NumCentro=" & Numero & "&NumMov=" & Folio & "&FolioCR=" & FolioCR
        Assert.Equal("00 OK", n.Abrir(Pagina & Venta))
        Assert.Equal("05 MOVIMIENTO YA HAN SIDO ASIGNADOS A UNA EMPRESA.", n.Abrir(Pagina & Venta))
        Assert.StartsWith("0", n.Abrir(Pagina & "consultar_movimiento.aspx?NumEs=1&NumMov=" & Folio))
        Assert.DoesNotContain("Monto=", n.Html)
        Dim NumMov = n.Abrir(Pagina & "actualizar_folio_CR3.aspx?NumUsuario=1&Monto=200&Fecha=15/01/2026 11:00&Descripcion=Venta del centro&Producto=1&Tipo=10&NumCentro=" & Numero & "&FolioCR=" & FolioCR)
        Assert.Matches("^00 \d+$", NumMov)
        Assert.Equal(NumMov.Substring(3), n.Abrir(Pagina & "consultar_mov.aspx?NumCentro=" & Numero & "&FolioCR=" & FolioCR))
        Assert.Equal("MOV NO ENCONTRADO", n.Abrir(Pagina & "consultar_mov.aspx?NumCentro=" & Numero & "&FolioCR=1" & FolioCR))
        Assert.Equal("OK", n.Abrir(Pagina & "actualizar_folio_CR.aspx?NumMov=" & Folio & "&FolioCR=2" & FolioCR))
        Assert.Matches("^\d+$", n.Abrir(Pagina & "consultar_mov.aspx?NumCentro=0&FolioCR=2" & FolioCR))
        Assert.StartsWith("00 Producto=1:::Descripcion=MAGNA:::Precio=", n.Abrir(Pagina & "verificar_producto_desde_selvoto.aspx?Codigo=1"))
        Assert.StartsWith("01 ", n.Abrir(Pagina & "verificar_producto_desde_selvoto.aspx?Codigo=NOEXISTE"))
    End Sub

    ' Un usuario nuevo de esta estación se da de alta en un centro remoto, donde el administrador (su tarjeta está
    ' en el almacén del centro) puede dar de alta usuarios; la segunda vez el centro ya lo tiene.
    <Fact>
    Public Sub AltaDeUsuarioEnUnCentroRemoto()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            n.Abrir("/privivan/usuarios/alta_usuario.aspx")
            n.Enviar(New Dictionary(Of String, String) From {{"CIdentificador", "6400000000000001"}, {"CNombre", "USUARIO CENTRO " & Sig}, {"CSobreNombre", Sig},
                     {"CDias", "5"}, {"CHoras", "0130"}, {"CClave", "x"}, {"OpcionesAut", "41"}, {"ProductosAut", "1"}}, "BtnAceptar")
            n.Abrir("/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx")
            Assert.Contains("No se Encontro Ningun Usuario", n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "NO " & Sig}}, "BtnBuscar"))
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
            n.Abrir("/privivan/usuarios/usuarioscentro/" & Regex.Match(n.Html, "href=""(alta_usuario_centro2\.aspx\?NumUsuario=\d+)""").Groups(1).Value)
            Assert.Contains("USUARIO CENTRO " & Sig, n.Html)
            n.Enviar(New Dictionary(Of String, String) From {{"CNumCentro", Numero}, {"__EVENTTARGET", "CNumCentro"}})
            Assert.Contains("Usuario puede dar de Alta a otros Usuarios en este Centro Selvoto", n.Html)
            n.Enviar(New Dictionary(Of String, String), "BtnAsignarlo")
            Assert.Contains("0 USUARIO DADO DE ALTA EN EL CENTRO", n.Html)
            n.Enviar(New Dictionary(Of String, String), "BtnAsignarlo")
            Assert.Contains("1 IDENTIFICADOR YA DADO DE ALTA EN EL CENTRO", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

    ' Dónde está un identificador: en los centros remotos (el conductor JUAN PEREZ del almacén del centro) y con el
    ' proveedor de identificadores (al que web.config llega por el centro de pruebas).
    <Fact>
    Public Sub IdentificadorEnLosCentrosYConElProveedor()
        Dim Centro = IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = Siglas()
            Dim Numero = AltaCentro(n, Sig, "127.0.0.1:" & PuertoCentro)
            n.Abrir("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
            n.Enviar(New Dictionary(Of String, String) From {{"RadioBusqueda", "2"}, {"CBusquedaIden", "C000000000000001"}}, "BtnBuscar")
            Assert.Matches("<td[^>]*>" & Numero & "</td><td[^>]*>CENTRO " & Sig & "</td><td[^>]*>IDENTIFICADOR ASIGNADO A UN CONDUCTOR: JUAN PEREZ</td>", n.Html)
            n.Enviar(New Dictionary(Of String, String) From {{"RadioBusqueda", "3"}, {"CBusquedaIden", "C000000000000001"}}, "BtnBuscar")
            Assert.Contains("IDENTIFICADOR VALIDO, ENTREGADO PARA UN CONDUCTOR", n.Html)
            n.Enviar(New Dictionary(Of String, String) From {{"RadioBusqueda", "3"}, {"CBusquedaIden", "9999999999999999"}}, "BtnBuscar")
            Assert.Contains("IDENTIFICADOR NO REGISTRADO", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub
End Class
