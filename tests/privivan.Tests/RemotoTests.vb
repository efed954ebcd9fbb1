Imports Xunit

' Portal remoto de las empresas (remoto/): la empresa 1600 de db/16_remoto.sql entra con su RFC y su código de
' acceso remoto, ve sus datos, entra a un departamento con el código de éste y cambia el presupuesto de
' un vehículo, por HTTP contra el programa en marcha.
Public Class RemotoTests

    ' Entra como la empresa del portal (lo que hace el guion de la página: la forma a Action con Bandera=1).
    Private Shared Function Entrar(Optional ByVal Codigo As String = "R16CLAVE") As Navegador
        Dim n As New Navegador
        n.Abrir("/privivan/remoto/selvoto_remoto.aspx?nada=0&Bandera=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CRFC", "TRE160101AB1"}, {"CCodAccesoRem", Codigo}})
        Return n
    End Function

    ' Entra al departamento elegido en movil_depto.aspx, que vuelve a la página de Session Action.
    Private Shared Sub Depto(ByVal n As Navegador, ByVal Nombre As String, ByVal Codigo As String)
        n.Abrir("/privivan/remoto/movil_depto.aspx")
        Dim Num = Text.RegularExpressions.Regex.Match(n.Html, "value=""(\d+)"">" & Nombre & "<").Groups(1).Value
        n.Enviar(New Dictionary(Of String, String) From {{"CDepto", Num}, {"CCodAccesoRemDepto", Codigo}, {"BtnAceptar.x", "5"}, {"BtnAceptar.y", "5"}})
    End Sub

    <Fact>
    Public Sub EmpresaEntraConSuCodigoYVeSusDatos()
        ' El subm() de la página lleva document.forma a Action con Bandera=1: la forma lleva su nombre.
        Assert.Contains("<form name=""forma""", New Navegador().Abrir("/privivan/remoto/selvoto_remoto.aspx"))
        Dim n = Entrar("MALA")
        Assert.DoesNotContain("TRANSPORTES REMOTO SA", n.Html)
        Assert.Contains("name=""CCodAccesoRem"" value=""""", n.Html)
        n = Entrar()
        Assert.Contains(">TRANSPORTES REMOTO SA<", n.Html)
        Assert.Contains(">REPARTO<", n.Html)
        Assert.Contains(">TRANSPORTES REMOTO SA<", n.Abrir("/privivan/remoto/empresasremoto/consulta_empresa_remoto.aspx"))
    End Sub

    <Fact>
    Public Sub DepartamentoCambiaElPresupuestoDeSuVehiculo()
        Dim n = Entrar()
        n.Abrir("/privivan/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx?NumVehiculo=1603")
        Depto(n, "OFICINA", "MALO")
        Assert.Contains("movil_depto.aspx", n.Url)
        Depto(n, "OFICINA", "D16OFI")
        Assert.Contains(">R16-003<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CPresupuestoManual", "750.00"}, {"CUnidadDeSaldo", "0"}}, "BtnAceptar")
        Assert.Contains(">750.00 PESOS<", n.Abrir("/privivan/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx?NumVehiculo=1603"))
    End Sub

    <Fact>
    Public Sub CapturaDeKilometrajeDeUnaVenta()
        Dim n = Entrar()
        n.Abrir("/privivan/remoto/kilometrajeremoto/kilometraje_remoto.aspx")
        Assert.Contains(">Captura de Odometro<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", "999999"}}, "BtnBuscar")
        Assert.Contains("No existe el movimiento", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", "1602"}}, "BtnBuscar")
        Assert.Contains(">R16-002<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CKilometraje", "45210"}}, "BtnAceptar")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusquedaMov", "1602"}}, "BtnBuscar")
        Assert.Contains("value=""45210", n.Html)
    End Sub

    ' El estado de cuenta rápido, con la dirección y los datos que arma reportes_remoto.aspx (reporte 12).
    <Fact>
    Public Sub EstadoDeCuentaRapido()
        Dim n = Entrar()
        n.Abrir("/privivan/remoto/reportesremoto/reportesremoto/Reporte_Rapido_Remoto.aspx?FechaInicial=01/01/2024&FechaFinal=31/12/2024&Detallado=0&NumEs=1&NumEmpresa=1600&TipoReporte=12")
        Assert.Contains(">TRANSPORTES REMOTO SA<", n.Html)
        Assert.Contains(">R16-001<", n.Html)
        Assert.Contains(">R16-002<", n.Html)
        ' Un periodo sin ventas (su suma es nula) da el estado en ceros, no la página de error.
        Assert.Contains(">TRANSPORTES REMOTO SA<", n.Abrir("/privivan/remoto/reportesremoto/reportesremoto/Reporte_Rapido_Remoto.aspx?FechaInicial=01/01/2000&FechaFinal=31/12/2000&Detallado=0&NumEs=1&NumEmpresa=1600&TipoReporte=12"))
        n.Abrir("/privivan/remoto/reportesremoto/reportesremoto/Reporte_Rapido_Remoto.aspx?FechaInicial=01/01/2024&FechaFinal=31/12/2024&Detallado=0&NumEs=1&NumEmpresa=99999&TipoReporte=12")
        Assert.Contains("err=160", n.Url)
    End Sub

    ' Reportes del portal: el estado de cuenta y las ventas de un vehículo elegido en la lista, cada uno en el visor
    ' reporte_remoto.aspx que abre la ventana; el reporte por conductor no se da a una empresa sin conductores.
    <Fact>
    Public Sub ReportesDeLaEmpresaEnElVisor()
        Dim n = Entrar()
        n.Abrir("/privivan/remoto/reportesremoto/reportes_remoto.aspx?nada=0")
        Assert.Contains(">TRANSPORTES REMOTO SA<", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "TipoReporte_6"}, {"TipoReporte", "-1"}})
        Assert.Contains("Reporte No Valido porque no tiene Conductores o Vehiculos", n.Html)
        Dim Fechas As New Dictionary(Of String, String) From {{"CFechaInicial", "01/01/2024"}, {"CHoraInicial", "0000"}, {"CFechaFinal", "31/12/2024"}, {"CHoraFinal", "2359"}}
        Dim Abrir = Function() n.Abrir(Text.RegularExpressions.Regex.Match(n.Enviar(Fechas, "BtnAceptar"), "window.open\('([^']+)'").Groups(1).Value.Replace(" ", "%20"))
        Dim Visor = Abrir()
        Assert.Contains("edocuenta.rpt", Visor)
        Assert.Matches("Ventas</th><td>\$350\.00<", Visor)
        n.Abrir("/privivan/remoto/reportesremoto/reportes_remoto.aspx?nada=0")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "TipoReporte_7"}, {"TipoReporte", "6"}})
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosCondVehi$ctl03$ctl00"}})
        Assert.Contains(">CAMION DOS<", n.Html)
        Visor = Abrir()
        Assert.Contains("repventas_veh.rpt", Visor)
        Assert.Matches("NumVehiculo</th><td>1602<", Visor)
    End Sub

    ' La bitácora (reporte 14), combinada y de un vehículo elegido: corre dbo.BitacoraCombinada y abre bitacora.rpt.
    <Fact>
    Public Sub BitacoraDeLaEmpresa()
        Dim n = Entrar()
        n.Abrir("/privivan/remoto/reportesremoto/reportes_remoto.aspx?nada=0")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "TipoReporte_14"}, {"TipoReporte", "14"}})
        Dim Link = Text.RegularExpressions.Regex.Match(n.Enviar(New Dictionary(Of String, String) From {{"CFechaInicial", "01/01/2024"}, {"CHoraInicial", "0000"},
            {"CFechaFinal", "31/12/2099"}, {"CHoraFinal", "2359"}, {"CNumVehiculo", "1601"}, {"ChkBitacoraCombinada", "on"}}, "BtnAceptar"), "window.open\('([^']+)'").Groups(1).Value
        Assert.Contains("BitacoraCombinada=1", Link)
        Dim Visor = n.Abrir(Link.Replace(" ", "%20"))
        Assert.Contains("bitacora.rpt", Visor)
        Assert.Matches("NumVehiculo</th><td>1601<", Visor)
    End Sub

End Class
