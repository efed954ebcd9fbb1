Imports System.Text.RegularExpressions
Imports Xunit

' Movimientos de las empresas de crédito: liberar chips sin consumo, marcar movimientos facturados, cancelar o
' reasignar un movimiento y traspasar ventas de chip entre empresas, por HTTP contra el programa en marcha.
Public Class MovimientosEmpresaTests

    Private Shared Function Siglas() As String
        Return "M" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ' El destino del postback del botón del renglón de la tabla que lleva el texto.
    Private Shared Function Renglon(ByVal Html As String, ByVal Tabla As String, ByVal Texto As String) As String
        For Each m As Match In Regex.Matches(Html, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline)
            If m.Groups(1).Value.Contains(Texto) Then Return Regex.Match(m.Groups(1).Value, Regex.Escape(Tabla) & "\$ctl\d+\$ctl\d+").Value
        Next
        Throw New Exception("No hay renglón con " & Texto)
    End Function

    ' Alta de una empresa de crédito por alta_empresa.aspx y un cargo por abono_cargo_empresa.aspx; devuelve su número.
    Private Shared Function EmpresaConCargo(ByVal n As Navegador, ByVal Sig As String, ByVal Monto As String) As String
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig},
                 {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", Monto}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        Return Regex.Match(n.Url, "NumEmpresa=(\d+)").Groups(1).Value
    End Function

    <Fact>
    Public Sub LiberarChipsDeEmpresaSinConsumo()
        Dim n = Navegador.Administrador()
        Dim Pagina = "/privivan/gasolinera/configuracion/identificadores/liberar_chipst.aspx"
        n.Abrir(Pagina)
        Assert.Contains("1 Vehiculo(s), 2020-01-15", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">FLOCHP<")}})
        Assert.Contains("PROCESO REALIZADO CORRECTAMENTE", n.Html)
        Assert.DoesNotContain(">FLOCHP<", n.Abrir(Pagina))
    End Sub

    ' Una empresa importada de un archivo de departamento (importar_deptos2) con un vehículo de chip que nunca vendió:
    ' su chip se libera.
    <Fact>
    Public Sub LiberarChipQueNuncaVendio()
        Dim n = Navegador.Administrador(), Sig = Siglas(), Chip = "65" & New Random().Next(10000000, 99999999).ToString & "000001"
        n.Abrir("/privivan/gasolinera/administracion/centrosradec/importar_deptos2.aspx")
        n.Enviar(New Dictionary(Of String, String), "BtnSiguiente", "depto.txt", "RAZONSOCIAL:Empresa " & Sig & vbCrLf & "SIGLAS:" & Sig & vbCrLf & "RFC:R" & Sig & vbCrLf &
                 "CODIGOPOSTAL:0" & vbCrLf & "CREDITOMAXIMO:0" & vbCrLf & "DIASCREDITOFACT:0" & vbCrLf & "NUMFACTVENCIDAS:0" & vbCrLf & "Conductores" & vbCrLf & "Vehiculos" & vbCrLf &
                 Chip & ",0,General,Camion " & Sig & ",P" & Sig & ",100,1000,1,0,0,0,31/12/2030,0,0,1111111111111111111111111111111,1111111,111111111111111111111111,1" & vbCrLf)
        Assert.Contains("Vehiculos Importados: 1 de 1", n.Enviar(New Dictionary(Of String, String), "BtnFinalizar"))
        Dim Pagina = "/privivan/gasolinera/configuracion/identificadores/liberar_chipst.aspx"
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Abrir(Pagina), "DatosEmpresa", ">" & Sig & "<")}})
        Assert.Contains("PROCESO REALIZADO CORRECTAMENTE", n.Html)
        Assert.DoesNotContain(">" & Sig & "<", n.Abrir(Pagina))
    End Sub

    <Fact>
    Public Sub MarcarYDesmarcarMovimientoFacturado()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        EmpresaConCargo(n, Sig, "150")
        n.Abrir("/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl00"}})
        Assert.Contains("marcar_desmarcar.aspx?NumEmpresa=", n.Url)
        n.Enviar(New Dictionary(Of String, String) From {{"CHoraInicial", "0000"}, {"CHoraFinal", "2359"}}, "BtnAceptar")
        Assert.Contains("$150.00", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"Movs$ctl01$chk", "on"}}, "BtnMarcar")
        Assert.Matches("name=""Movs\$ctl01\$chk"" checked", n.Html)
        n.Html = n.Html.Replace("checked=""checked""", "")
        n.Enviar(New Dictionary(Of String, String), "BtnMarcar")
        Assert.DoesNotMatch("name=""Movs\$ctl01\$chk"" checked", n.Html)
    End Sub

    ' Marcar por fechas: todo lo no facturado anterior a la fecha final queda marcado.
    <Fact>
    Public Sub MarcarPorFechaMarcaLoAnterior()
        Dim n = Navegador.Administrador(), Sig = Siglas()
        Dim NumEmpresa = EmpresaConCargo(n, Sig, "80")
        n.Abrir("/privivan/facturacion/marcar_desmarcar/marcar_desmarcar.aspx?NumEmpresa=" & NumEmpresa)
        n.Enviar(New Dictionary(Of String, String) From {{"CHoraInicial", "0000"}, {"CHoraFinal", "2359"}, {"RadioFecha", "2"}}, "BtnMarcarPorFechas")
        Assert.Matches("name=""Movs\$ctl01\$chk"" checked", n.Html)
    End Sub

    Private Const Cancelar As String = "/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos.aspx"
    Private Const Masivo As String = "/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos_masivo.aspx"

    ' cancelar_movimientos por empresa: elige la empresa y busca sus movimientos del 1 de junio de 2025 (los sembrados).
    Private Shared Function MovimientosDe(ByVal n As Navegador, ByVal Sig As String) As String
        n.Abrir(Cancelar)
        n.Enviar(New Dictionary(Of String, String) From {{"RadioTipoBusqueda", "2"}, {"__EVENTTARGET", "RadioTipoBusqueda"}})
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">" & Sig & "<")}})
        Return n.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", "01/06/2025"}, {"CHoraInicial", "0000"},
                        {"CFechaFinal", "01/06/2025"}, {"CHoraFinal", "2359"}}, "BtnTodas")
    End Function

    Private Shared Function Folio(ByVal Html As String, ByVal Monto As String) As String
        Return Regex.Match(Html, "<td>1</td><td>(\d+)</td><td>[\d.]+</td><td>" & Regex.Escape(Monto) & "</td>").Groups(1).Value
    End Function

    ' Una venta a crédito con chip sólo se cancela reasignándola a otra empresa: la otra empresa la paga y a la
    ' primera se le abona; el folio original ya no puede cancelarse.
    <Fact>
    Public Sub ReasignarVentaConChipAOtraEmpresa()
        Dim n = Navegador.Administrador()
        Dim Original = Folio(MovimientosDe(n, "FLOORI"), "$111.00")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosTickets", "$111.00")}})
        Assert.Contains("SOLO puede ser cancelado si es Reasignado", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "FLODST"}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">FLODST<")}})
        Assert.Contains("FLOTILLA DESTINO CHIP", n.Html)
        n.Enviar(New Dictionary(Of String, String), "BtnCancelarNota")
        Assert.NotEqual("", Folio(MovimientosDe(n, "FLODST"), "$111.00"))
        n.Abrir(Cancelar)
        n.Enviar(New Dictionary(Of String, String) From {{"CFolios", Original}}, "BtnFolios")
        Assert.Contains("Este Movimiento ya fue cancelado anteriormente", n.Html)
    End Sub

    ' Traspaso de ventas con chip: la empresa destino debe tener departamento; las ventas pasan a la destino.
    <Fact>
    Public Sub TraspasoMasivoDeVentasConChip()
        Dim n = Navegador.Administrador()
        Dim Lista = MovimientosDe(n, "FLOORI")
        Dim Folios = {Folio(Lista, "$222.00"), Folio(Lista, "$333.00")}
        n.Abrir(Masivo)
        For Each Sig In {"FLOORI", "FLOSIN"}
            n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "btnBuscarEmpresa")
            n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">" & Sig & "<")}})
        Next
        Assert.Contains("Empresa Destino NO tiene departamentos", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "FLODST"}}, "btnBuscarEmpresa")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", Renglon(n.Html, "DatosEmpresa", ">FLODST<")}})
        For Each f In Folios
            n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", f}}, "BtnBuscar")
        Next
        n.Enviar(New Dictionary(Of String, String), "BtnTransferir")
        Dim Destino = MovimientosDe(n, "FLODST")
        Assert.NotEqual("", Folio(Destino, "$222.00"))
        Assert.NotEqual("", Folio(Destino, "$333.00"))
    End Sub

    ' Cambiar de tipo a una empresa con saldo (SaldoCero): paga sus facturas abiertas, deja su saldo en cero y la
    ' guarda con el nuevo tipo. FLOFAC debe $500.00 de una factura y $200.00 por facturar.
    <Fact>
    Public Sub CambioDeTipoConFacturaAbiertaDejaSaldoEnCero()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=12")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", "FLOFAC"}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        Dim NumEmpresa = Regex.Match(n.Url, "NumEmpresa=(\d+)").Groups(1).Value
        Dim Depto = Regex.Match(n.Html, "value=""(\d+#General#[^""]*)""").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CTipoEmpresa", "1"}, {"CRFC2", "AB1"}, {"Deptos", Depto}}, "BtnAceptar")
        Assert.Contains("listar_empresas.aspx?opcion=12", n.Url)
        Assert.Matches("id=""CSaldo""[^>]*>\$0\.00<", n.Abrir("/privivan/empresas/abono_cargo_empresa.aspx?NumEmpresa=" & NumEmpresa))
        Assert.Contains("<option selected=""selected"" value=""1"">DEBITO</option>", n.Abrir("/privivan/empresas/modifica_empresa.aspx?NumEmpresa=" & NumEmpresa))
    End Sub

    ' Una venta de ticket (un ticket de contado cargado a la empresa de un centro, VentaManualTicket en la bomba 0)
    ' se cancela por su folio (el centro la cancela, aún sin folio del centro): el ticket se vuelve a cargar.
    <Fact>
    Public Sub CancelarVentaDeTicket()
        Dim Centro = CentrosTests.IniciarCentro()
        Try
            Dim n = Navegador.Administrador(), Sig = CentrosTests.Siglas()
            Dim Numero = CentrosTests.AltaCentro(n, Sig, "127.0.0.1:" & CentrosTests.PuertoCentro)
            Dim Ticket = CentrosTests.Ticket(n)
            Const Venta As String = "/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx?NumCentro="
            n.Abrir(Venta & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Ticket}}, "BtnBuscarFolio")
            n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "Venta Ticket"}}, "BtnAceptar")
            Dim Folio = Regex.Match(n.Html, "Monto:85.00, Folio:(\d+)").Groups(1).Value
            n.Abrir(Cancelar)
            n.Enviar(New Dictionary(Of String, String) From {{"CFolios", Folio}}, "BtnFolios")
            Assert.Contains("Venta de Ticket a Centro Selvoto", n.Html)
            n.Enviar(New Dictionary(Of String, String), "BtnCancelarNota")
            n.Enviar(New Dictionary(Of String, String) From {{"CFolios", Folio}}, "BtnFolios")
            Assert.Contains("Este Movimiento ya fue cancelado anteriormente", n.Html)
            n.Abrir(Venta & Numero)
            n.Enviar(New Dictionary(Of String, String) From {{"CFolio", Ticket}}, "BtnBuscarFolio")
            n.Enviar(New Dictionary(Of String, String) From {{"CDescripcion", "Venta Ticket"}}, "BtnAceptar")
            Assert.Matches("Monto:85.00, Folio:(?!" & Folio & "\b)\d+", n.Html)
        Finally
            Centro.Kill()
        End Try
    End Sub

End Class
