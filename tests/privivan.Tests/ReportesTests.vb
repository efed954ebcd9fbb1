Imports System.Text.RegularExpressions
Imports Xunit

' Reportes: los de Crystal (el sustituto muestra el nombre del reporte, sus parámetros y sus datos) y los
' personalizados (paso 2 del asistente, selección con condiciones y el reporte), por HTTP contra el programa.
Public Class ReportesTests

    Private Const Personalizados As String = "/privivan/reportes/reportespersonalizados/"

    ' Una empresa de crédito nueva con un cargo del monto dado (alta_empresa y abono_cargo_empresa).
    Private Shared Function EmpresaConCargo(ByVal n As Navegador, ByVal Monto As String) As String
        Dim Sig = "R" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
        n.Abrir("/privivan/empresas/alta_empresa.aspx")
        n.Enviar(New Dictionary(Of String, String) From {{"CRazonSocial", "Empresa " & Sig}, {"CSiglas", Sig},
                 {"CRFC", "R" & Sig & "01"}, {"CRFC2", "AB1"}, {"CEstado", "1"}, {"CTipoEmpresa", "2"}}, "BtnAceptar")
        n.Abrir("/privivan/empresas/listar_empresas.aspx?opcion=13")
        n.Enviar(New Dictionary(Of String, String) From {{"CBusqueda", Sig}}, "BtnBuscar")
        n.Enviar(New Dictionary(Of String, String) From {{"__EVENTTARGET", "DatosEmpresa$ctl02$ctl01"}})
        n.Enviar(New Dictionary(Of String, String) From {{"TipoMovimiento", "1"}, {"CMonto", Monto}, {"CDescripcion", "Cargo"}}, "BtnAceptar")
        Return Sig
    End Function

    <Fact>
    Public Sub ReportePersonalizadoDelAsistenteCorreConSusCondiciones()
        Dim n = Navegador.Administrador()
        Dim Sig1 = EmpresaConCargo(n, "150"), Sig2 = EmpresaConCargo(n, "70")
        Dim Proc = "RPCargos" & DateTime.Now.Ticks.ToString
        Dim Texto = "CREATE PROCEDURE dbo." & Proc & " (@FechaInicial datetime, @FechaFinal datetime)AS" & vbCrLf &
            "Select TEmpresas.Siglas, Sum(TMovs.Monto) as Cargos Into dbo.TMovsReportes From TMovs, TEmpresas" &
            " Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TMovs.TipoMov = 1 and TMovs.Fecha Between @FechaInicial and @FechaFinal Group by TEmpresas.Siglas" & vbCrLf &
            "Select Sum(Cargos) as Total Into dbo.TMovsReportesSuma From dbo.TMovsReportes"
        ' Paso 2: un texto que no es el del procedimiento del formato se rechaza; el correcto se crea.
        n.Abrir(Personalizados & "nuevo_reporte_SQL.aspx?NumFormatoReporte=1")
        n.Enviar(New Dictionary(Of String, String) From {{"CProcedimiento", Proc}, {"CProcedimientoDetalle", "CREATE PROCEDURE dbo.Otro AS Select 1"}}, "BtnAceptar")
        Assert.Contains("no es el mismo", n.Html)
        n.Enviar(New Dictionary(Of String, String) From {{"CProcedimiento", Proc}, {"CProcedimientoDetalle", Texto}}, "BtnAceptar")
        Assert.Contains("listar_formatos_reportes.aspx", n.Url)
        Assert.Contains("Cargos por Empresa", n.Html)
        ' Selección: las condiciones salen de los parámetros del procedimiento; Aceptar abre el reporte.
        n.Abrir(Personalizados & "reportes_personalizados.aspx")
        Dim Hoy = Date.Today.ToString("dd/MM/yyyy")
        n.Enviar(New Dictionary(Of String, String) From {{"Condicion_reporte1$CFecha", Hoy}, {"Condicion_reporte1$CHora", "0000"},
                 {"Condicion_reporte2$CFecha", Hoy}, {"Condicion_reporte2$CHora", "2359"}}, "BtnAceptar")
        Dim Ventana = Regex.Match(n.Html, "window\.open\('([^']+)'").Groups(1).Value
        Assert.Contains("FECHAINICIAL=" & Hoy, Ventana)
        n.Abrir(Regex.Unescape(Ventana).Replace(" ", "%20"))
        Assert.Matches(Sig1 & "</td><td>150", n.Html)
        Assert.Matches(Sig2 & "</td><td>70", n.Html)
    End Sub
End Class
