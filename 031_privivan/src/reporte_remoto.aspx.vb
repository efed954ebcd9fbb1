Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class reporte_remoto
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The viewer is bound at the end of Page_Load, after CrystalReportSource1 has been given the
    ''' report file chosen there; the parameter collection is assigned only after DataBind.
    ''' </summary>
    Protected WithEvents CrystalReportViewer1 As Global.CrystalDecisions.Web.CrystalReportViewer
    Protected WithEvents CrystalReportSource1 As Global.CrystalDecisions.Web.CrystalReportSource

    'Declaracion de Parametros
    Public Parametros As New ParameterFields           'Agregar Parámetro al Reporte
    ''' <summary>
    ''' Holds the field currently being filled. AgregarParametro replaces it for single values but
    ''' reuses it when Multiple is True, so for multi-value fields the caller must create it and add
    ''' it to Parametros itself, as TipoReporte 8 does.
    ''' </summary>
    Public Parametro As New ParameterField             'Declarar Parámetro
    ''' <summary>
    ''' Replaced on every AgregarParametro call, so each value added to a field is a separate
    ''' object.
    ''' </summary>
    Public myDiscreteValue As New ParameterDiscreteValue 'Almacena Valores del Parámetro
    ''' <summary>
    ''' Both dates come raw from the request and are used in two ways: quoted into SQL text by
    ''' SaldosVentas, and converted with CType to DateTime for the report parameters.
    ''' </summary>
    Public FechaInicial, FechaFinal As String
    ''' <summary>
    ''' Set from the request in Page_Load before any SaldosVentas call, because the WHERE condition
    ''' built there concatenates it.
    ''' </summary>
    Public NumEmpresa As Double

    ''' <summary>
    ''' Reads the request, then uses one Select on TipoReporte to pick the .rpt file and fetch any
    ''' totals. A second Select on the same value adds that report's parameters, and then the viewer
    ''' is bound.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim TipoReporte, NumEs, VarI As Integer
        Dim SaldoInicial, SaldoFinal, Abonos, Cargos, Saldo, Consumos, Ventas As Double
        Dim ArchivoReporte As String = ""

        ' An expiry of zero tells the browser the response is already stale, so the report is
        ' requested again instead of shown from cache.
        Response.Expires = 0

        'Los datos que manda reportes_remoto.aspx
        FechaInicial = Request("FechaInicial")
        FechaFinal = Request("FechaFinal")
        ' An absent request value converts to 0, which selects the non-grouped, summary or
        ' non-graph branch below.
        Dim Agrupado As Integer = CType(Request("Agrupado"), Integer)
        Dim Detallado As Integer = CType(Request("Detallado"), Integer)
        Dim SoloFacturasEmpresas As Integer = CType(Request("SoloFacturasEmpresas"), Integer)
        Dim enGrafico As Integer = CType(Request("EnGrafico"), Integer)
        Dim SoloConductores As Integer = CType(Request("SoloConductores"), Integer)
        Dim SoloVehiculos As Integer = CType(Request("SoloVehiculos"), Integer)
        Dim NumConductor As Double = CType(Request("NumConductor"), Double)
        Dim NumVehiculo As Double = CType(Request("NumVehiculo"), Double)
        Dim FechaHasta As String = Request("FechaHasta")
        Dim Siglas As String = Request("Siglas")
        Dim BitacoraCombinada As Integer = CType(Request("BitacoraCombinada"), Integer)
        Dim Letrero As String = "Kilometraje"

        ' Both lines rely on implicit conversion from the request string; a non-numeric value
        ' raises an InvalidCastException here.
        NumEmpresa = Request("NumEmpresa")
        TipoReporte = Request("TipoReporte")
        NumEs = CType(Request("NumEs"), Integer)

        ' A TipoReporte not listed here, such as 11 or 12, leaves ArchivoReporte as an empty
        ' string.
        Select Case TipoReporte
            Case 0 'Estado de cuenta
                ' Each SaldosVentas call opens and closes its own connection, so this case makes
                ' five separate queries.
                SaldoInicial = SaldosVentas("SaldoI")
                SaldoFinal = SaldosVentas("SaldoF")
                Abonos = SaldosVentas("TAbonos")
                Cargos = SaldosVentas("TCargos")
                Ventas = SaldosVentas("TVentas")
                ' Example: Abonos 1000, Cargos 200, Ventas 300 give Consumos 500 and Saldo 500.
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos
                ArchivoReporte = "reportesempresas/edocuenta.rpt"
            Case 1 'Movimientos Por Consumo
                If Detallado = 1 Then ArchivoReporte = "reportesempresas/repmov_con.rpt" Else ArchivoReporte = "reportesempresas/repmov_con_res.rpt"
            Case 2 'Movimientos Por Vehiculo
                If enGrafico = 1 Then ArchivoReporte = "reportesempresas/rep_grafico_ventas.rpt" Else ArchivoReporte = "reportesempresas/repmov_veh.rpt"
            Case 3 'Movimientos
                SaldoInicial = SaldosVentas("SaldoI")
                SaldoFinal = SaldosVentas("SaldoF")
                Abonos = SaldosVentas("TAbonos")
                Cargos = SaldosVentas("TCargos")
                Ventas = SaldosVentas("TVentas")
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos
                If Detallado = 1 Then ArchivoReporte = "reportesempresas/repmov.rpt" Else ArchivoReporte = "reportesempresas/repmov_res.rpt"
            Case 4 'Cargos
                ' Uses the narrower codes "Abonos" and "Cargos", which sum only TipoMov 0 and 1,
                ' instead of the TAbonos and TCargos groups. Example: 800 minus 300 gives Saldo
                ' 500.
                Abonos = SaldosVentas("Abonos")
                Cargos = SaldosVentas("Cargos")
                Saldo = Abonos - Cargos
                If Detallado = 1 Then ArchivoReporte = "reportesempresas/repcargo.rpt" Else ArchivoReporte = "reportesempresas/repcargo_res.rpt"
            Case 5 'Ventas Por Conductor
                If Detallado = 1 Then ArchivoReporte = "reportesempresas/repventas_con.rpt" Else ArchivoReporte = "reportesempresas/repventas_con_res.rpt"
            Case 6 'Ventas Por Vehiculo
                ArchivoReporte = "reportesempresas/repventas_veh.rpt"
            ' Types 9 and 10 share one report file and the same parameters below.
            Case 9, 10 'Rendimiento Por Vehiculo
                ArchivoReporte = "reportesempresas/rendimientovehiculos.rpt"
            Case 7 'Facturas
                ' An Agrupado value other than 1, 2 or 3 leaves ArchivoReporte empty.
                Select Case Agrupado
                    Case 1
                        ArchivoReporte = "reportesempresas/repventas_fact_cond.rpt"
                    Case 2
                        ArchivoReporte = "reportesempresas/repventas_fact_vehi.rpt"
                    Case 3
                        ArchivoReporte = "reportesempresas/repventas_fact_depto.rpt"
                End Select
            Case 8 'Facturas de la empresa
                If Detallado = 1 Then ArchivoReporte = "reportesempresas/rep_facturas_remoto.rpt" Else ArchivoReporte = "reportesempresas/rep_facturas_remoto_res.rpt"
            Case 13 'Estado de Cuenta Flotilla
                SaldoInicial = SaldosVentas("SaldoI")
                SaldoFinal = SaldosVentas("SaldoF")
                Abonos = SaldosVentas("TAbonos")
                Cargos = SaldosVentas("TCargos")
                Ventas = SaldosVentas("TVentas")
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos
                ArchivoReporte = "reportesempresas/repmov_flotilla.rpt"
            Case 14 'Bitacora
                ' Runs the procedure through the "Procedimiento" code and discards the returned 0.
                ' "Set Dateformat dmy" makes SQL Server read the quoted date strings as
                ' day-month-year, and TextoSQL doubles any quotes in them.
                SaldosVentas("Procedimiento", "Set Dateformat dmy Exec dbo.BitacoraCombinada '" & TextoSQL(FechaInicial) & "', '" & TextoSQL(FechaFinal) & "', " & NumEmpresa & ", " & BitacoraCombinada)
                ArchivoReporte = "reportesempresas/bitacora.rpt"
            Case 15 'Analiticos
                ' Siglas fills both of the first two procedure arguments, and FechaHasta, not the
                ' FechaInicial–FechaFinal range, is the date sent.
                SaldosVentas("Procedimiento", "Set DateFormat dmy Exec dbo.ReporteCredito  '" & TextoSQL(Siglas) & "', '" & TextoSQL(Siglas) & "', '" & TextoSQL(FechaHasta) & "'")
                ArchivoReporte = "reportesempresas/analitico.rpt"
        End Select

        'Pasa Parametros
        AgregarParametro(NumEs, "NumEs")
        AgregarParametro(NumEmpresa, "NumEmpresa")
        ' Each name passed to AgregarParametro must match a parameter defined in the chosen .rpt
        ' file.
        Select Case TipoReporte
            Case 0, 3, 13
                ' CType parses the string with the thread's culture, independently of the dmy
                ' setting used in the SQL text.
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                ' FormatCurrency turns each amount into a culture-formatted string, so these
                ' totals reach the report as text rather than numbers.
                AgregarParametro(FormatCurrency(SaldoInicial), "SaldoInicial")
                AgregarParametro(FormatCurrency(SaldoFinal), "SaldoFinal")
                AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                AgregarParametro(FormatCurrency(Ventas), "Ventas")
                AgregarParametro(FormatCurrency(Saldo), "Movimientos")
                AgregarParametro(FormatCurrency(Consumos), "Consumos")
            Case 1
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(SoloConductores, "SoloConductores")
            Case 2
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(Detallado, "Detallado")
                ' The graph report receives no SoloVehiculos or Letrero parameters.
                If enGrafico <> 1 Then
                    AgregarParametro(SoloVehiculos, "SoloVehiculos")
                    AgregarParametro(Letrero, "Letrero")
                End If
            Case 4
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                AgregarParametro(FormatCurrency(Saldo), "Movimientos")
            Case 5
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(NumConductor, "NumConductor")
            Case 6
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(NumVehiculo, "NumVehiculo")
                AgregarParametro(Detallado, "Detallado")
                AgregarParametro(Letrero, "Letrero")
            Case 9, 10
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(Letrero, "Letrero")
                AgregarParametro(NumVehiculo, "NumVehiculo")
            Case 7
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                ' Detallado is passed under the parameter name "Tipo".
                AgregarParametro(Detallado, "Tipo")
            Case 8
                ' Builds one multi-value field. It is created here, AgregarParametro with Multiple
                ' True appends values without adding the field again, and the field is added to
                ' Parametros afterwards. Example: SoloFacturasEmpresas = 1 gives the six values 1,
                ' 2, 4, 6, 8 and 9; otherwise the field gets the 100 values 0 to 99.
                Parametro = New ParameterField
                Parametro.ParameterFieldName = "TipoFactura"
                If SoloFacturasEmpresas = 1 Then
                    For Each VarI In New Integer() {1, 2, 4, 6, 8, 9}
                        AgregarParametro(VarI, "TipoFactura", True)
                    Next
                Else
                    For VarI = 0 To 99
                        AgregarParametro(VarI, "TipoFactura", True)
                    Next
                End If
                Parametros.Add(Parametro)
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
            Case 14
                AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                AgregarParametro(NumConductor, "NumConductor")
                AgregarParametro(NumVehiculo, "NumVehiculo")
            Case 15
                ' FechaHasta is sent under the name FechaFinal, and no FechaInicial is added.
                AgregarParametro(CType(FechaHasta, DateTime), "FechaFinal")
        End Select
        ' The file name must be set before DataBind so the viewer binds to the chosen report.
        CrystalReportSource1.Report.FileName = ArchivoReporte
        CrystalReportViewer1.DataBind()
        CrystalReportViewer1.ParameterFieldInfo = Parametros
    End Sub

    ''' <summary>
    ''' Opens a connection, builds one query by Codigo over the company and date range, and returns
    ''' the Valor column of the first row as a Double. "Procedimiento" instead runs EXE as a command
    ''' and returns 0.
    ''' </summary>
    Function SaldosVentas(Codigo As String, Optional EXE As String = "") As Double
        Dim SaldosV As Double = 0
        Dim ConexionEXE As SqlConnection = Nothing
        Dim comandoEXE As New SqlCommand
        Dim DataReaderEXE As SqlDataReader = Nothing
        ' Filters on the company and an inclusive date range, with quotes in the dates doubled by
        ' TextoSQL.
        Dim Condicion As String = "NumEmpresa=" & NumEmpresa.ToString & " and Fecha >= '" & TextoSQL(FechaInicial) & "' and Fecha <='" & TextoSQL(FechaFinal) & "'"

        Try
            ConexionEXE = New SqlConnection(Application.Item("Conexion"))
            ConexionEXE.Open()
            comandoEXE.Connection = ConexionEXE
        Catch
            ' Redirects to the error page from Application state, passing the database name,
            ' server name and the error text without line breaks. Response.Redirect ends the
            ' response, so the code below does not run after a failed open.
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        comandoEXE.CommandTimeout = Variables.TimeOutCommand

        Select Case Codigo
            Case "SaldoI"
                ' SaldoI takes the SaldoAnt of the earliest movement in the range. SaldoF takes
                ' the Saldo of the latest one, with NumMov breaking ties on the same Fecha. With
                ' no rows, Read fails and 0 is returned.
                comandoEXE.CommandText = "Set DateFormat dmy Select Top 1 isnull(SaldoAnt,0) as Valor From TMovs Where TipoMov in (0,1,3,7,8,11,12,15,16) and " & Condicion & " Order By Fecha"
            Case "SaldoF"
                comandoEXE.CommandText = "Set DateFormat dmy Select Top 1 isnull(Saldo,0) as Valor From TMovs Where TipoMov in (0,1,3,7,8,11,12,15,16) and " & Condicion & " Order By Fecha Desc, NumMov Desc"
            Case "TAbonos"
                ' isnull(Sum(Monto),0) always yields one row, so an empty range returns 0.
                comandoEXE.CommandText = "Set DateFormat dmy Select isnull(Sum(Monto),0) as Valor From TMovs Where TipoMov in (0,7,11,15) and " & Condicion
            Case "TCargos"
                comandoEXE.CommandText = "Set DateFormat dmy Select isnull(Sum(Monto),0) as Valor From TMovs Where TipoMov in (1,8,12,16) and " & Condicion
            Case "TVentas"
                comandoEXE.CommandText = "Set DateFormat dmy Select isnull(Sum(Monto),0) as Valor From TMovs Where TipoMov in (3) and " & Condicion
            Case "Abonos"
                comandoEXE.CommandText = "Set DateFormat dmy Select isnull(Sum(Monto),0) as Valor From TMovs Where TipoMov = 0 and " & Condicion
            Case "Cargos"
                comandoEXE.CommandText = "Set DateFormat dmy Select isnull(Sum(Monto),0) as Valor From TMovs Where TipoMov = 1 and " & Condicion
            Case "Procedimiento"
                comandoEXE.CommandText = EXE
                ' Closes the connection and returns before the reader code, since no result is
                ' read.
                comandoEXE.ExecuteNonQuery()
                ConexionEXE.Close()
                Return 0
        End Select
        DataReaderEXE = comandoEXE.ExecuteReader
        ' Only the first row is read, and Valor is converted to Double.
        If DataReaderEXE.Read Then SaldosV = CType(DataReaderEXE("Valor"), Double)
        ConexionEXE.Close()
        Return SaldosV
    End Function

    'Agrega Parámetros a los Reportes de Crystal.
    Sub AgregarParametro(Valor As Object, NombreParametro As String, Optional Multiple As Boolean = False)
        ' For a single value, a new field is created and added to Parametros after its one value.
        ' With Multiple True, the value goes into the current Parametro and the field is not
        ' added.
        If Multiple = False Then
            Parametro = New ParameterField
            Parametro.ParameterFieldName = NombreParametro
        End If
        myDiscreteValue = New ParameterDiscreteValue
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)
        If Multiple = False Then
            Parametros.Add(Parametro)
        End If
    End Sub

    'Duplica las comillas simples de un valor que va entre comillas en una consulta.
    Private Function TextoSQL(Valor As String) As String
        ' Doubling single quotes keeps a quoted SQL literal intact; for example a'b becomes a''b.
        Return Replace(Valor, "'", "''")
    End Function

End Class
