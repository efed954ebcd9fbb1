Imports msgBox.Alert
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic

Partial Class reporte_gasolinera
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Holds every Crystal parameter built during the load. Page_Load gives the whole collection to
    ''' the viewer at the end, and AgregarParametro adds finished single-value fields to it.
    ''' </summary>
    Public Parametros As New CrystalDecisions.Shared.ParameterFields
    ''' <summary>
    ''' The field currently being filled. Page_Load first uses this instance for NumEs. For each
    ''' multi-value list, the caller creates a new field and names it, AgregarParametro appends
    ''' values with Multiple = True, and then the caller adds the field to Parametros itself.
    ''' </summary>
    Public Parametro As New CrystalDecisions.Shared.ParameterField
    ''' <summary>
    ''' Holds the most recent discrete value. AgregarParametro replaces it with a new instance on
    ''' every call, so each entry placed in CurrentValues is a separate object.
    ''' </summary>
    Public myDiscreteValue As New CrystalDecisions.Shared.ParameterDiscreteValue
    ''' <summary>
    ''' Kept at class level so Resumen can put the dates into its queries. Page_Load has already
    ''' doubled any single quotes in them.
    ''' </summary>
    Public FechaInicial, FechaFinal As String
    ''' <summary>
    ''' Read by the TAbonosUsua and TCargosUsua totals in Resumen as well as by report 3's
    ''' parameters.
    ''' </summary>
    Public NumUsuario As Int32
    ''' <summary>
    ''' A comma-separated list of whole numbers. It is spliced into the "in (...)" filters of the
    ''' text export and of the TAbonos/TCargos totals, and it is split into multi-value TipoEmpresa
    ''' parameters.
    ''' </summary>
    Public TipoEmpresa As String

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs the designer's InitializeComponent before Load. Its body here is empty.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        ' CODEGEN: El Diseñador de Web Forms requiere esta llamada.
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the request, chooses a .rpt file by TipoReporte, and runs any SQL that report relies
    ''' on (totals through Resumen, rebuilding work tables, exports). It then builds the parameter
    ''' collection in a second Select Case on the same TipoReporte and binds the file and parameters
    ''' to the viewer. The two Select Case blocks must stay in step: a report added to the first
    ''' needs its parameters in the second.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Expires = 0 marks the response as already expired, so the browser asks for the report
        ' again instead of showing a cached copy.
        Response.Expires = 0
        Dim TipoReporte As Integer
        Dim Agrupado, Archivo, AnoFE, MesFE, Detallado, CortesPC As Integer
        Dim Reporte As String = ""
        Dim Exhibidores As Array
        Dim ExhibidoresTodos As String
        Dim Siglas As String
        Dim SiglasInicial As String
        Dim SiglasFinal As String
        'ReporteAdicionales y nuevos
        Dim TipoCargoAbono As Integer
        Dim Ventas As Integer
        Dim FechaHasta, EmpresaInicial, EmpresaFinal As String
        Dim NumEs As Integer
        Dim Opcion3 As Integer
        Dim CargosYAbonos As String
        Dim NumImpresiones As Integer
        'Reporte de Ventas a Empresas Desglosado
        Dim VentasEmpresas, VentasContado As Double
        Dim Abonos, Cargos, Cortes, TotalVentas, Movimientos As Double
        Dim TipoReporteMensual, Simplificado As Integer
        Dim NumConductor1, NumConductor2, NumVehiculo1, NumVehiculo2, NumEmpresa1, NumEmpresa2 As String
        Dim NumDespachador As Integer
        Dim PosiCarga As Integer
        Dim PosCargaAutorizar As String
        Dim ResumenOpcion As Integer
        Dim NumFormato As Integer
        Dim OrdenCartera As Integer
        Dim Personalizar As Integer
        Dim SQL As String = ""
        Dim DESCBitacora As String
        'Variables para exportar archivo
        Dim sPath As String
        ' Late-bound objects for the COM Scripting.FileSystemObject used by the text export. Calls
        ' on them such as CreateTextFile and writeLine are resolved at run time.
        Dim fs
        Dim ArchivoTexto

        'Captura de variables
        FechaInicial = Replace(Request("FechaInicial"), "'", "''")
        ' Single quotes are doubled so that each date stays one literal inside the quoted SQL
        ' strings built below. The same is done for FechaHasta and the company bounds.
        FechaFinal = Replace(Request("FechaFinal"), "'", "''")
        TipoEmpresa = Trim(Request("TipoEmpresa"))
        If TipoEmpresa = "" Then
            TipoEmpresa = "1,2"
        End If
        ' A blank or malformed TipoEmpresa falls back to "1,2". The pattern accepts runs of digits
        ' separated by commas, with optional spaces. For example, "1, 3" passes, while "1;3" or
        ' "1,a" is replaced. This keeps the value usable inside SQL "in (...)" and in the later
        ' Split plus CInt.
        If Not Regex.IsMatch(TipoEmpresa, "^\s*\d+(\s*,\s*\d+)*\s*$") Then
            TipoEmpresa = "1,2"
        End If
        ' CInt of an absent request key (Nothing) gives 0, so any option left out of the query
        ' string behaves as 0. A key that is present but not numeric makes CInt throw.
        TipoCargoAbono = CInt(Request("TipoCargoAbono"))
        Agrupado = CInt(Request("Agrupado"))
        Archivo = CInt(Request("Archivo"))
        Detallado = CInt(Request("Detallado"))
        Ventas = CInt(Request("Ventas"))
        Personalizar = CInt(Request("SoloVentas"))

        'Varianles para los Graficos
        Dim Temp1 As Array
        Dim i As Integer
        Dim Intervalos As Integer
        Dim AgrupadoGraficos As Integer
        Dim GraficaGraficos As Integer

        ' Chart options for report 16. Intervalos chooses the shift chart when 0, GraficaGraficos
        ' chooses bars or lines, and AgrupadoGraficos chooses the sales or product variant.
        Intervalos = CInt(Request("IntervalosGraficos"))
        AgrupadoGraficos = CInt(Request("AgrupadoGraficos"))
        GraficaGraficos = CInt(Request("GraficaGraficos"))
        ' Used by Resumen's per-user totals and passed to report 3.
        NumUsuario = CInt(Request("NumUsuario"))
        NumDespachador = CInt(Request("NumDespachador"))
        PosiCarga = CInt(Request("PosCarga"))
        PosCargaAutorizar = Request("PosCargaAut")
        ' PosCargaAut may be blank. A non-blank value that is not a comma list of integers is
        ' blanked. Reports 10, 11 and 17 later split it and convert each piece with CInt.
        If PosCargaAutorizar <> "" AndAlso Not Regex.IsMatch(PosCargaAutorizar, "^\s*\d+(\s*,\s*\d+)*\s*$") Then
            PosCargaAutorizar = ""
        End If
        ' ExhibidoresAut gets no format check here. Report 28 splits it on commas and converts
        ' each piece with CInt.
        ExhibidoresTodos = Request("ExhibidoresAut")
        ResumenOpcion = CInt(Request("Resumen"))
        FechaHasta = Replace(Request("FechaHasta"), "'", "''")
        EmpresaInicial = Replace(Request("EmpresaInicial"), "'", "''")
        EmpresaFinal = Replace(Request("EmpresaFinal"), "'", "''")
        Simplificado = CInt(Request("Simplificado"))
        'Obtener el numero de corte de pc defalut de la sesion
        Try
            ' The session value decides which shift-cut layout report 20 uses. A missing session
            ' value converts to 0, and an unconvertible one is swallowed by the empty Catch, which
            ' also leaves CortesPC at 0.
            CortesPC = CInt(Session("cortesPC"))
        Catch ex As Exception
        End Try

        NumFormato = CInt(Request("NumFormato"))

        NumEs = CInt(Request("NumEs"))

        Opcion3 = CInt(Request("Opcion3"))

        TipoReporteMensual = CInt(Request("TipoReporteMensual"))

        OrdenCartera = CInt(Request("OrdenCartera"))

        ' CargosYAbonos is kept as text and split into integers only when report 13 builds its
        ' parameters.
        CargosYAbonos = Request("CargosYAbonos")
        NumImpresiones = CInt(Request("NumImpresiones"))
        AnoFE = CInt(Request("AnoFE"))
        MesFE = CInt(Request("MesFE"))
        Dim SepararCargosdeConsumos As Integer
        SepararCargosdeConsumos = CInt(Request("SepararCargosdeConsumos"))
        Dim Usuarios As String
        Usuarios = Request("Usuarios")
        ' The description is wrapped in asterisks before it goes to report 14 as
        ' DescripcionBitacora. A blank description becomes "**".
        DESCBitacora = "*" + Request("DescripcionBitacora") + "*"
        'Corregir Parametros
        NumEmpresa1 = Request("NumEmpresa")
        NumConductor1 = Request("NumConductor")
        NumVehiculo1 = Request("NumVehiculo")
        ' A blank filter becomes the range 0 to 9999999999 for report 14. A given value becomes
        ' both ends: NumEmpresa "15" yields 15 to 15. The conductor and vehicle filters below
        ' follow the same rule.
        If NumEmpresa1 = "" Then
            NumEmpresa1 = "0"
            NumEmpresa2 = "9999999999"
        Else
            NumEmpresa2 = NumEmpresa1
        End If

        If NumConductor1 = "" Then
            NumConductor1 = "0"
            NumConductor2 = "9999999999"
        Else
            NumConductor2 = NumConductor1
        End If

        If NumVehiculo1 = "" Then
            NumVehiculo1 = "0"
            NumVehiculo2 = "9999999999"
        Else
            NumVehiculo2 = NumVehiculo1
        End If

        ' Blank company bounds become "0" and "zzzzz". These form the Between range on
        ' TEmpresas.Siglas in the text export, and they are the arguments to the credit, debit and
        ' balance procedures and parameters of several reports.
        If EmpresaInicial = "" Then
            EmpresaInicial = "0"
        End If
        If EmpresaFinal = "" Then
            EmpresaFinal = "zzzzz"
        End If

        ' The same widening applies to report 23's initials. A blank value gives "0" to "zzzzz",
        ' and one value gives that value at both ends.
        Siglas = Request("Siglas")
        If Siglas = "" Then
            SiglasInicial = "0"
            SiglasFinal = "zzzzz"
        Else
            SiglasInicial = Siglas
            SiglasFinal = Siglas
        End If
        'Determinar Reporte a Desplegar
        TipoReporte = CInt(Request("TipoReporte"))

        ' First dispatch. It sets Reporte and runs any SQL the chosen report depends on. A
        ' TipoReporte not listed leaves Reporte as an empty string.
        Select Case TipoReporte
            Case 0 'Ventas por Empresas
                ' With Archivo = 1, the sales-by-company data is also exported to a text file.
                ' Execution then still goes on to choose a Crystal layout below.
                If Archivo = 1 Then

                    ''GENERAR TXT *****************************************************************
                    'crear objetos
                    Dim mycon1 As SqlConnection = Nothing
                    Dim myCmd1 As SqlCommand = New SqlCommand
                    Dim cursor1 As SqlDataReader = Nothing
                    'leer la conexión 
                    Dim CON As String = Application("Conexion")
                    'levantar la conexion
                    Try
                        ' If the connection fails to open, the browser is redirected to the
                        ' configured error page. The query string carries the database, the server
                        ' and the error text, with line breaks removed by
                        ' Codificar.QuitarCambioDeLinea. Response.Redirect ends the response, so
                        ' the export does not continue.
                        mycon1 = New SqlConnection(CON)
                        mycon1.Open()
                        myCmd1.Connection = mycon1 'indicar al command que la usará
                    Catch
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    End Try

                    ' The "N" GUID format gives 32 hex digits without hyphens, so each export
                    ' writes its own file under /privivan/temporales.
                    sPath = "/privivan/temporales/MovimientosGasolinera_" & Guid.NewGuid().ToString("N") & ".txt"

                    fs = CreateObject("Scripting.FileSystemObject")

                    ' MapPath turns the virtual path into the physical path that the file system
                    ' object needs.
                    ArchivoTexto = fs.CreateTextFile(Server.MapPath(sPath))

                    ' Builds a header line with the station number, initials and name. The first
                    ' row is read without checking Read's result, so a NumEs with no TEstaciones
                    ' row makes the field access throw.
                    SQL = "Select NumEs, Siglas, RazonSocial From TEstaciones Where NumEs = " & NumEs
                    myCmd1.CommandTimeout = Variables.TimeOutCommand
                    myCmd1.CommandText = SQL
                    cursor1 = myCmd1.ExecuteReader
                    cursor1.Read()
                    ArchivoTexto.writeLine(cursor1("NumEs").ToString() & " ," & cursor1("Siglas") & "  ," & cursor1("RazonSocial"))
                    cursor1.Close()
                    ArchivoTexto.writeLine("-------------------------------------------------------------------------------------------------------------------------")
                    ArchivoTexto.writeLine()
                    ' Column titles that line up with the fixed-width, comma-joined rows produced
                    ' by the next query.
                    ArchivoTexto.writeLine("Fecha              ,Folio  ,Vehiculo  ,Conductor      ,Descripcion    ,Producto  ,Volumen   ,Monto     ,Kilometraje,Depto         ,NumFactura,RFC Empresa")
                    cursor1.Close()

                    ' Each row is assembled on the server as one string. Style 20 prints the date
                    ' as 19 characters, yyyy-mm-dd hh:mi:ss. STR right-aligns the numbers: the
                    ' movement number in 7 characters, volume and amount in 10 characters with 2
                    ' decimals. SUBSTRING cuts texts to 15, 10 or 18 characters, and a null
                    ' kilometraje prints as 0.
                    SQL = "Set DateFormat dmy Select convert(char(19),fecha,20)+','+str(nummov,7)+','+substring(tvehiculos.placas,1,15) +','+substring(tconductores.sobrenombre,1,15)+','+substring(tmovs.descripcion,1,15)"
                    SQL = SQL & " +','+substring(tproductos.descripcion,1,10)+','+str(volumen,10,2) +','+str(monto,10,2)+','+str(isnull(kilometraje,0),10,0)+','+substring(Tdeptos.descripcion,1,15)"
                    SQL = SQL & " +','+str(TMovs.numfactura,7) +','+substring(TEmpresas.rfc,1,18) as Movim"
                    SQL = SQL & " From TMovs, TConductores, TVehiculos, TProductos, TDeptos, TEmpresas Where TMovs.NumConductor = TConductores.NumConductor and TMovs.NumVehiculo = TVehiculos.NumVehiculo and TMovs.Producto = TProductos.Producto"
                    ' Filters on the company-type list, on a date range inclusive at both ends,
                    ' and on company initials between EmpresaInicial and EmpresaFinal. Set
                    ' DateFormat dmy makes the date literals parse day-first.
                    SQL = SQL & " and TMovs.NumDepto = TDeptos.NumDepto and TMovs.NumEmpresa = TEmpresas.NumEmpresa and TEmpresas.TipoEmpresa in (" & TipoEmpresa & ") and Fecha >='" + FechaInicial + "' and Fecha <='" + FechaFinal + "' and TEmpresas.Siglas Between '" & EmpresaInicial & "' and '" & EmpresaFinal & "'"
                    SQL = SQL & " Order By Fecha"

                    myCmd1.CommandTimeout = Variables.TimeOutCommand
                    myCmd1.CommandText = SQL
                    ' Every row arrives in the single column Movim and is written as one line, in
                    ' date order.
                    cursor1 = myCmd1.ExecuteReader
                    'llenar el archivo de texto
                    Do While cursor1.Read()
                        ArchivoTexto.writeLine(cursor1("Movim"))
                    Loop

                    ' Closing the writer flushes the file. After cleanup, a script is written that
                    ' sends the browser to the Archivo handler with the physical path, with
                    ' backslashes changed to forward slashes.
                    ArchivoTexto.close()
                    ArchivoTexto = Nothing
                    fs = Nothing
                    cursor1 = Nothing
                    mycon1.Close()
                    mycon1 = Nothing

                    ''GENERAR TXT *****************************************************************
                    Response.Write("<script>location='/privivan/radecexe/wfm.dll/Archivo?archivo=" + Replace(Server.MapPath(sPath), "\", "/") + "';</script>")
                End If
                ' Detallado = 1 chooses a daily-movement layout, the detail variant when Opcion3 =
                ' 1. Any other value chooses the company summary.
                If Detallado = 1 Then
                    If Opcion3 = 1 Then
                        Reporte = "reportesgasolinera/Reporte_Movimientos_Diario_Detalle.rpt"
                    Else
                        Reporte = "reportesgasolinera/Reporte_Movimientos_Diario.rpt"
                    End If
                Else
                    Reporte = "reportesgasolinera/Resumen_Ventas_Empresas.rpt"
                End If
            Case 33
                Reporte = "reportesgasolinera/Reporte_Movimientos_Diario_IEPS.rpt"
            Case 1 'Resumen por Estacion
                ' ResumenOpcion chooses one of three station summaries. A value outside 1 to 3
                ' leaves Reporte empty.
                Select Case ResumenOpcion
                    Case 1 'Inicial
                        ' Runs ResumenGasolinera for the station and the date range. Because it
                        ' goes through Resumen as "Procedimiento", it runs only on the first load,
                        ' not on viewer postbacks.
                        SQL = "Set DateFormat dmy Exec ResumenGasolinera " & NumEs.ToString() & ", '" & FechaInicial & "','" & FechaFinal & "'"
                        SQL = Resumen("Procedimiento", SQL)
                        Reporte = "reportesgasolinera/res_gas.rpt"
                    Case 2 'Selvoto Contado
                        ' Each total is a separate Resumen query over TMovs. Unlike procedure
                        ' calls, these run again on every load.
                        VentasContado = Resumen("VentasContado", "")
                        VentasEmpresas = Resumen("VentasEmpresas", "")
                        Abonos = Resumen("TAbonos", "")
                        Cargos = Resumen("TCargos", "")
                        Cortes = Resumen("TCortes", "")
                        TotalVentas = Resumen("TVentas", "")
                        ' For this summary, cut totals are added to the net movement. For example,
                        ' abonos 1000, cargos 300 and cortes 50 give 750.
                        Movimientos = Abonos - Cargos + Cortes
                        Reporte = "reportesgasolinera/res_gasPC.rpt"
                    Case 3 'Resumen Operacion
                        ' The operations summary rebuilds its dbo work tables. Each table is
                        ' dropped before its SELECT ... INTO, because SELECT INTO needs a table
                        ' that does not exist yet. ReporteTotalizadoresCoves runs between the two
                        ' rebuilds.
                        Reporte = "reportesgasolinera/Resumen_Operacion.rpt"
                        ''Despacho y vales
                        SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaASP]') and "
                        ' The tables are dropped only if they exist as user tables, so the first
                        ' run on a fresh database does not fail.
                        SQL = SQL + "OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[TPosCargaASP] "
                        SQL = SQL + "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaAux]') "
                        SQL = SQL + "and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[TPosCargaAux]"
                        SQL = Resumen("Procedimiento", SQL)
                        ' Produces one row per loading position (above 0) of station NumEs for
                        ' each product found in any of its three product columns. A position with
                        ' two products yields two rows.
                        SQL = "Select NumEs, NumPosCarga, TProductos.Producto as Producto, TProductos.Descripcion as DescProd " & _
                        " into dbo.TPosCargaASP From TPosCarga, TProductos Where NumPosCarga > 0 and " & _
                        "(Producto1 = TProductos.Producto or Producto2 = TProductos.Producto or " & _
                        "Producto3 = TProductos.Producto) and NumEs = " & NumEs
                        SQL = Resumen("Procedimiento", SQL)
                        SQL = "Set DateFormat dmy Exec ReporteTotalizadoresCoves '" & FechaInicial & "', '" & FechaFinal & "'"
                        SQL = Resumen("Procedimiento", SQL)
                        SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsOperacion]') and "
                        SQL = SQL + "OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[TMovsOperacion]"
                        SQL = Resumen("Procedimiento", SQL)
                        ' For movements whose NumMovFact is above 0, the position and dispatcher
                        ' come from the referenced movement; otherwise from the row itself. Only
                        ' TipoMov 2 and 3 rows with FechaFact in range and NumFactura >= 0 are
                        ' copied, and only if they have a position or a referenced movement.
                        SQL = "Set Dateformat dmy Select Producto, TipoMov, Fecha, FechaFact, Monto, Volumen, " & _
                        " NumPosCarga = Case When NumMovFact > 0 Then (Select NumPosCarga From TMovs as TM Where TM.NumMov = TMovs.NumMovFact) Else NumPosCarga End," & _
                        " NumDespachador = Case When NumMovFact > 0 Then (Select NumDespachador From TMovs as TM Where TM.NumMov = TMovs.NumMovFact) Else NumDespachador End" & _
                        " into dbo.TMovsOperacion From TMovs Where FechaFact Between '" & FechaInicial & "' and '" & FechaFinal & "' and" & _
                        " NumFactura >= 0 and TipoMov in (2, 3) and (NumPosCarga > 0 or NumMovFact > 0) "
                        SQL = Resumen("Procedimiento", SQL)
                End Select
            Case 2 'Movimientos Diarios de Estaciones
                VentasContado = Resumen("VentasContado", "")
                VentasEmpresas = Resumen("VentasEmpresas", "")
                Abonos = Resumen("TAbonos", "")
                Cargos = Resumen("TCargos", "")
                TotalVentas = Resumen("TVentas", "")
                ' Here total sales are subtracted. For example, abonos 1000, cargos 300 and ventas
                ' 500 give 200.
                Movimientos = Abonos - Cargos - TotalVentas
                ' A Detallado other than 0 or 1 leaves Reporte empty. The same holds for reports
                ' 3, 9 and 13.
                Select Case Detallado
                    Case 1
                        Reporte = "reportesgasolinera/repmov_general.rpt"
                    Case 0
                        Reporte = "reportesgasolinera/repmov_general_res.rpt"
                End Select
            Case 3 'Movimientos por Usuario
                ' Per-user totals filter by NumUsuario and by the TipoMov groups (0,7,11) and
                ' (1,8,12) rather than by company type.
                Abonos = Resumen("TAbonosUsua", "")
                Cargos = Resumen("TCargosUsua", "")
                Movimientos = Abonos - Cargos
                Select Case Detallado
                    Case 1
                        Reporte = "reportesgasolinera/usuarios/repmov_usu.rpt"
                    Case 0
                        Reporte = "reportesgasolinera/usuarios/repmov_usu_res.rpt"
                End Select
            Case 24
                Reporte = "reportesgasolinera/despachadores/Reporte_Global_Despachadores.rpt"
            ' The single-dispatcher report. Its parameters add NumDesp and Detallado to the dates.
            Case 4 'Ventas por Despachador
                Reporte = "reportesgasolinera/despachadores/repventas_des.rpt"
            Case 5 'Cartera de Clientes
                Reporte = "reportesgasolinera/Relacion_Creditos.rpt"
                ' Drops the three work tables, if present, before ReporteCredito runs. Both
                ' statements go through Resumen, so on a postback neither runs.
                SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TVirtualCredito]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                      " drop table [dbo].[TVirtualCredito] " & _
                      " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tvc]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                      " drop table [dbo].[tvc] " & _
                      " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TVirtualFacturas]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                      " drop table [dbo].[TVirtualFacturas]  "
                SQL = Resumen("Procedimiento", SQL)

                ' ReporteCredito receives the company bounds and the single cut-off date
                ' FechaHasta.
                SQL = "Set DateFormat dmy Exec ReporteCredito '" & EmpresaInicial & "','" & EmpresaFinal & "','" & FechaHasta & "'"
                SQL = Resumen("Procedimiento", SQL)

            Case 31 'Cartera Clientes al dia Diferencial
                'Nuevo Reporte de Estados de Cuenta
                SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TVirtualCredito]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                     " drop table [dbo].[TVirtualCredito] " & _
                     " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tvc]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                     " drop table [dbo].[tvc] " & _
                     " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TVirtualFacturas]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                     " drop table [dbo].[TVirtualFacturas]  "

                SQL = Resumen("Procedimiento", SQL)

                ' After the same cleanup, the differential variant receives the range FechaInicial
                ' to FechaFinal instead of a single cut-off date.
                SQL = "Set DateFormat dmy Exec ReporteCreditoDiferencial '" & EmpresaInicial & "','" & EmpresaFinal & "','" & FechaInicial & "','" & FechaFinal & "'"
                SQL = Resumen("Procedimiento", SQL)
                Reporte = "reportesgasolinera/Relacion_Creditos_Diferencial.rpt"

            Case 6 'Relacion de Debitos
                ' SepararCargosdeConsumos is passed as the procedure's last argument and also
                ' chooses between the two debit layouts.
                SQL = "Set DateFormat dmy Exec ReporteDebito '" & EmpresaInicial & "','" & EmpresaFinal & "','" & FechaInicial & "','" & FechaFinal & "', " & SepararCargosdeConsumos.ToString()
                SQL = Resumen("Procedimiento", SQL)
                If SepararCargosdeConsumos = 1 Then
                    Reporte = "reportesgasolinera/Relacion_Debitos.rpt"
                Else
                    Reporte = "reportesgasolinera/Relacion_Debitos_JALDALIA.rpt"
                End If

            Case 7 'Pagos de Facturas
                Reporte = "reportesgasolinera/Pagos_Facturas.rpt"
            Case 26
                Reporte = "reportesgasolinera/Pagos_Facturas_IEPS.rpt"

            Case 8 'Ventas por Producto
                Reporte = "reportesgasolinera/repventas_producto.rpt"
            Case 9 'Ventas por Posicion
                ' The file name is built in two steps: Agrupado chooses the base and Detallado the
                ' ending. Agrupado 1 with Detallado 0 gives
                ' "reportesgasolinera/repventas_pos_desp_res.rpt". An Agrupado outside 0 and 1
                ' leaves only the ending.
                Select Case Agrupado
                    Case 1
                        Reporte = "reportesgasolinera/repventas_pos_desp"
                    Case 0
                        Reporte = "reportesgasolinera/repventas_pos"
                End Select
                Select Case Detallado
                    Case 1
                        Reporte = Reporte & ".rpt"
                    Case 0
                        Reporte = Reporte & "_res.rpt"
                End Select
            Case 10 'Reporte General de Ventas
                Reporte = "reportesgasolinera/repgen_pos.rpt"
            Case 25 'Reporte de Ventas por Tipo de Ventas
                Reporte = "reportesgasolinera/repventas_Tipo_Venta.rpt"
            Case 11 'Ventas por Despachador y Posicion
                Reporte = "reportesgasolinera/pos_desp.rpt"
            Case 12 'Saldos
                ' ReporteSaldos takes one company type, so a list or a non-number is replaced by
                ' "3". With the default "1,2", the procedure receives 3.
                If IsNumeric(TipoEmpresa) = False Or InStr(TipoEmpresa, ",") > 0 Then
                    TipoEmpresa = "3"
                End If

                SQL = "Set DateFormat dmy Exec ReporteSaldos '" & EmpresaInicial & "','" & EmpresaFinal & "','" & FechaHasta & "'," & TipoEmpresa
                SQL = Resumen("Procedimiento", SQL)
                Reporte = "reportesgasolinera/rep_saldos.rpt"
            Case 13 'Cargos Vs Abonos
                Abonos = Resumen("TAbonos", "")
                Cargos = Resumen("TCargos", "")
                Cortes = Resumen("TCortes", "")
                Movimientos = Abonos - Cargos

                ' TipoCargoAbono 1 chooses the detail base only when both Opcion3 and Detallado
                ' are 1. The ending follows the same rule as report 9: TipoCargoAbono 2 with
                ' Detallado 0 gives "repcar_cor_abo_desp_res.rpt".
                Select Case TipoCargoAbono
                    Case 1 'Desplegados
                        If Opcion3 = 1 And Detallado = 1 Then
                            Reporte = "reportesgasolinera/repcar_cor_abo_detalle"
                        Else
                            Reporte = "reportesgasolinera/repcar_cor_abo"
                        End If
                    Case 2 'Despachador
                        Reporte = "reportesgasolinera/repcar_cor_abo_desp"
                End Select
                Select Case Detallado
                    Case 1
                        Reporte = Reporte & ".rpt"
                    Case 0
                        Reporte = Reporte & "_res.rpt"
                End Select
            Case 14
                Reporte = "reportesgasolinera/bitacora.rpt"

                'GRAFICOS
            Case 16 'Grafico no. 3 grafico de lineas
                '-----Inicia IF
                'entra si el reporte es de tipo
                If Intervalos = "0" Then
                    ' Intervalos 0 chooses the shift chart and is changed to 1 before being passed
                    ' as the Intervalos parameter. Otherwise the name is built from the chart type
                    ' and the grouping: GraficaGraficos 2 with AgrupadoGraficos 1 gives
                    ' "graficos_lineas_ventas.rpt".
                    Reporte = "reportesgasolinera/graficos/graficos_barras_prod_turno.rpt"
                    Intervalos = "1"
                Else
                    'si es grafico 1 ó 2
                    Select Case GraficaGraficos
                        Case 1 'grafico de barras
                            Reporte = "reportesgasolinera/graficos/graficos_barras"
                        Case 2 'grafico de lineas
                            Reporte = "reportesgasolinera/graficos/graficos_lineas"
                    End Select
                    'si es ventas
                    Select Case AgrupadoGraficos
                        Case 1
                            Reporte = Reporte + "_ventas.rpt"
                        Case 2
                            Reporte = Reporte + "_prod.rpt"
                    End Select
                End If
                '-----Termina IF
            Case 17 'Totalizador Automatico
                ' Rebuilds TPosCargaASP limited to the positions in PosCargaAutorizar, drops
                ' TPosCargaAux, and then runs ReporteTotalizadoresCoves. These steps run in that
                ' order, and only on the first load.
                Reporte = "reportesgasolinera/rep_totalizador.rpt"

                ''Despacho y vales
                SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaASP]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[TPosCargaASP]"
                SQL = Resumen("Procedimiento", SQL)
                ' PosCargaAutorizar is spliced into "in (...)". A blank list produces "in ()",
                ' which SQL Server rejects.
                SQL = "Select NumEs, NumPosCarga, TProductos.Producto as Producto, TProductos.Descripcion as DescProd " & _
                " into dbo.TPosCargaASP From TPosCarga, TProductos Where NumPosCarga in (" + PosCargaAutorizar + ") and " & _
                "(Producto1 = TProductos.Producto or Producto2 = TProductos.Producto or " & _
                "Producto3 = TProductos.Producto) and NumEs = " & NumEs
                SQL = Resumen("Procedimiento", SQL)
                SQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaAux]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[TPosCargaAux]"
                SQL = Resumen("Procedimiento", SQL)
                SQL = "Set DateFormat dmy Exec ReporteTotalizadoresCoves '" & FechaInicial & "', '" & FechaFinal & "'"
                SQL = Resumen("Procedimiento", SQL)
            Case 18 'Totalizador Vales
                Reporte = "reportesgasolinera/rep_vales.rpt"
            Case 20

                ' CortesPC comes from the session. The value 1 chooses the PC cut layouts, and any
                ' other value, including the default 0, chooses the plain cut report.
                Select Case CortesPC
                    Case 1
                        ' The simplified layout first reconciles the cut details, using its own
                        ' connection that is separate from the ones Resumen opens.
                        If Simplificado = 1 Then
                            Dim mycon2 As SqlConnection = Nothing
                            Dim myCmd2 As SqlCommand = New SqlCommand
                            Dim cursor2 As SqlDataReader = Nothing
                            'leer la conexión 
                            Dim CON1 As String = Application("Conexion")
                            'levantar la conexion
                            Try
                                mycon2 = New SqlConnection(CON1)
                                mycon2.Open()
                                myCmd2.Connection = mycon2 'indicar al command que la usará
                            Catch
                                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                            End Try
                            ' isnull turns "no cut in the range" into a fixed date, which the next
                            ' test compares against.
                            SQL = "Set DateFormat dmy Select isnull(Max(Fecha), '28-01-1979') as Fecha From TCortesTurnoPC Where Fecha Between '" & FechaInicial & "' and '" & FechaFinal & "'"
                            myCmd2.CommandTimeout = Variables.TimeOutCommand
                            myCmd2.CommandText = SQL
                            cursor2 = myCmd2.ExecuteReader
                            cursor2.Read()
                            ' If no cut falls in the range, the page writes a script that closes
                            ' the window, and Reporte stays empty.
                            If CDate(cursor2("Fecha")) <> CDate("28-01-1979") Then
                                ' DateDiff "h" counts the hour boundaries between the newest cut
                                ' and now. Reconciliation runs only when that count exceeds 4;
                                ' otherwise the window is closed.
                                If DateDiff("h", CDate(cursor2("Fecha")), Now()) > 4 Then
                                    cursor2.Close()
                                    ' Counts the dispatcher detail rows, in the range's cuts, that
                                    ' are still marked R = 0.
                                    SQL = "Select Cuantos = Count(*) From TCortesTurnoDetallesDesp Where 	NumCorteTurno in (Select NumCorteTurno From TCortesTurnoPC Where Fecha Between '" & FechaInicial & "' and '" & FechaFinal & "') and R = 0"
                                    myCmd2.CommandTimeout = Variables.TimeOutCommand
                                    myCmd2.CommandText = SQL
                                    cursor2 = myCmd2.ExecuteReader
                                    cursor2.Read()
                                    If cursor2("Cuantos") > 0 Then
                                        cursor2.Close()
                                        ' For each unmarked dispatcher detail, VolumenR and MontoR
                                        ' become the sums of the matching TMovs rows: same cut,
                                        ' product and dispatcher, Cancelado <= 1, and with a
                                        ' position or Producto above 3. They become 0 when nothing
                                        ' matches. Setting R = 1 keeps later loads from processing
                                        ' these rows again.
                                        SQL = "Update TCortesTurnoDetallesDesp Set R = 1, VolumenR = Isnull((Select Sum(Volumen) From TMovs Where NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0), MontoR = 	Isnull((Select Sum(Monto) From TMovs Where NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0) Where 	NumCorteTurno in (Select NumCorteTurno From TCortesTurnoPC Where Fecha Between '" & FechaInicial & "' and '" & FechaFinal & "') and R = 0 "
                                        myCmd2.CommandTimeout = Variables.TimeOutCommand
                                        myCmd2.CommandText = SQL
                                        myCmd2.ExecuteNonQuery()
                                        ' Must run after the previous update, because it reads the
                                        ' MontoR values set there. For detail number 1: MontoR =
                                        ' Monto − (ΣVentaTotal − ΣMontoR) for that cut and
                                        ' dispatcher. For example, Monto 5000, VentaTotal 4000 and
                                        ' MontoR 3800 give 4800.
                                        SQL = "Update TCortesTurnoDetalles Set 	R = 1, MontoR = Monto - isnull((Select Sum(VentaTotal) - Sum(MontoR) From TCortesTurnoDetallesDesp Where NumCorteTurno = TCortesTurnoDetalles.NumCorteTurno and NumDespachador = TCortesTurnoDetalles.NumDespachador), 0) Where 	NumCorteTurno in (Select NumCorteTurno From TCortesTurnoPC Where Fecha Between '" & FechaInicial & "' and '" & FechaFinal & "') and R = 0 and NumDetalleCorteTurno = 1 "
                                        myCmd2.CommandTimeout = Variables.TimeOutCommand
                                        myCmd2.CommandText = SQL
                                        myCmd2.ExecuteNonQuery()
                                        ' The remaining unmarked details, those with a detail
                                        ' number other than 1, copy Monto into MontoR unchanged
                                        ' and are marked R = 1.
                                        SQL = "Update TCortesTurnoDetalles Set 	R = 1, MontoR = Monto  Where 	NumCorteTurno in (Select NumCorteTurno From TCortesTurnoPC Where Fecha Between '" & FechaInicial & "' and '" & FechaFinal & "') and R = 0 and NumDetalleCorteTurno <> 1 "
                                        myCmd2.CommandTimeout = Variables.TimeOutCommand
                                        myCmd2.CommandText = SQL
                                        myCmd2.ExecuteNonQuery()

                                    End If
                                    ' The reconciled layout is chosen whether or not any rows
                                    ' needed updating.
                                    Reporte = "reportesgasolinera/rep_cortes_turno_PC_ras.rpt"
                                Else
                                    Response.Write("<script>window.close();</script>")
                                End If
                            Else
                                Response.Write("<script>window.close();</script>")
                            End If
                            mycon2.Close()
                            mycon2 = Nothing
                        Else
                            ' Without Simplificado, no reconciliation runs and the standard PC cut
                            ' layout is used.
                            Reporte = "reportesgasolinera/rep_cortes_turno_PC.rpt"
                        End If
                    Case Else
                        Reporte = "reportesgasolinera/rep_cortes_turno.rpt"
                End Select

            Case 21 'Sabanas
                ' A TipoReporteMensual outside 1 and 2 leaves Reporte empty.
                Select Case TipoReporteMensual
                    Case 1
                        Reporte = "reportesgasolinera/Sabana_Empresas.rpt"
                    Case 2
                        Reporte = "reportesgasolinera/Sabana_Cortes.rpt"
                End Select

            Case 22 'Exportar formato de factura especifico
                ' Goes to the export page with the dates and the format number. Redirect ends the
                ' response, so nothing after this line runs for report 22.
                Response.Redirect("/privivan/exportar/exporta.aspx?FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&NumFormato=" & NumFormato.ToString)

            Case 23 'Estados de Cuenta
                Reporte = "reportesgasolinera/EstadosdeCuenta.rpt"

            Case 27
                Reporte = "reportesgasolinera/rep_tickets_reimpresos.rpt"
            Case 28
                Reporte = "reportesgasolinera/rep_venta_exhibidores.rpt"
            Case 29
                Reporte = "reportesgasolinera/rep_exhibidores_productos2.rpt"
            Case 30 'Reporte de Mermas
                Reporte = "reportesgasolinera/Reporte_Mermas.rpt"
        End Select
        'CREAR PARAMETROS
        'NumEs         NumEs 
        Parametro.ParameterFieldName = "NumEs"
        ' Every report receives NumEs, stored in the field instance created with the page. The
        ' remaining parameters are added below per TipoReporte. After the file name is assigned
        ' and DataBind runs, the whole collection is handed to the viewer, on postbacks too.
        myDiscreteValue.Value = NumEs
        Parametro.CurrentValues.Add(myDiscreteValue)
        Parametros.Add(Parametro)
        ' Second dispatch. The names used here must match the parameter names defined in each .rpt
        ' file.
        Select Case TipoReporte
            Case 0 ' VEntas por Empresa
                'TipoEmpresa   TipoEmpresa 
                Parametro = New CrystalDecisions.Shared.ParameterField
                ' The multi-value pattern: create and name the field, append each list item with
                ' Multiple = True, then add the field once. For example, "1,2" gives one
                ' TipoEmpresa field holding 1 and 2.
                Parametro.ParameterFieldName = "TipoEmpresa"
                Temp1 = Split(TipoEmpresa, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "TipoEmpresa", True)
                Next
                Parametros.Add(Parametro)
                'FechaInicial FechaI 
                AgregarParametro(CDate(FechaInicial), "FechaI", False)
                'FechaFinal   FechaF 
                AgregarParametro(CDate(FechaFinal), "FechaF", False)
                'EmpresaInicial   EmpresaInicial 
                AgregarParametro(EmpresaInicial, "EmpresaInicial", False)
                'EmpresaFinal   EmpresaFinal 
                AgregarParametro(EmpresaFinal, "EmpresaFinal", False)
                'SoloVentas   SoloVentas
                If Detallado = 1 Then
                    ' SoloVentas is sent only with the detailed layouts.
                    AgregarParametro(Personalizar, "SoloVentas", False)
                End If

            Case 33
                'FechaInicial   FechaI 
                AgregarParametro(CDate(FechaInicial), "FechaI", False)

                'FechaFinal   FechaF 
                AgregarParametro(CDate(FechaFinal), "FechaF", False)

                'EmpresaInicial   EmpresaInicial 
                AgregarParametro(EmpresaInicial, "EmpresaInicial", False)

                'EmpresaFinal   EmpresaFinal 
                AgregarParametro(EmpresaFinal, "EmpresaFinal", False)
            Case 1 ' Resumen por Estacion 'Inicial
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                ' Option 3 skips the money totals. FormatCurrency turns each total into text in
                ' the server's culture before it reaches the report.
                If ResumenOpcion <> 3 Then
                    AgregarParametro(FormatCurrency(VentasEmpresas), "VentasEmpresas", False)
                    AgregarParametro(FormatCurrency(VentasContado), "VentasContado", False)
                    AgregarParametro(FormatCurrency(Abonos), "TotalAbonos", False)
                    AgregarParametro(FormatCurrency(Cargos), "TotalCargos", False)
                    AgregarParametro(FormatCurrency(Cortes), "TotalCorte", False)
                    AgregarParametro(FormatCurrency(TotalVentas), "Ventas", False)
                    AgregarParametro(FormatCurrency(Movimientos), "Movimientos", False)
                End If
            ' Sends the five totals computed in the first dispatch. Movimientos is not among them
            ' for this report.
            Case 2 ' Movimientos Diarios de Estaciones
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                AgregarParametro(FormatCurrency(Abonos), "TotalAbonos", False)
                AgregarParametro(FormatCurrency(Cargos), "TotalCargos", False)
                AgregarParametro(FormatCurrency(TotalVentas), "Ventas", False)
                AgregarParametro(FormatCurrency(VentasEmpresas), "VentasEmpresas", False)
                AgregarParametro(FormatCurrency(VentasContado), "VentasContado", False)
            Case 3 ' Movimientos por Usuario
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)

                'NumUsuario   NumUsuario
                AgregarParametro(NumUsuario, "NumUsuario", False)

                AgregarParametro(FormatCurrency(Abonos), "TotalAbonos", False)
                AgregarParametro(FormatCurrency(Cargos), "TotalCargos", False)
                AgregarParametro(FormatCurrency(Movimientos), "Movimientos", False)

            Case 24 ' Ventas por Despachador Global
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 4 ' Ventas por Despachador
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'NumDespachador   NumDesp 
                AgregarParametro(NumDespachador, "NumDesp", False)
                'Detallado   Detallado 
                AgregarParametro(Detallado, "Detallado", False)
            ' The credit report receives FechaHasta under the name FechaFinal.
            Case 5 ' Cartera de Clientes
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaHasta), "FechaFinal", False)
                'OrdenCartera   OrdenCartera 
                AgregarParametro(OrdenCartera, "OrdenCartera", False)
            Case 31 ' Cartera de Clientes al día diferencial
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'OrdenCartera   OrdenCartera 
                AgregarParametro(OrdenCartera, "OrdenCartera", False)
            Case 6
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 7 '      Pagos de Facturas   Pagos_Facturas.rpt
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "TipoEmpresa"
                Temp1 = Split(TipoEmpresa, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "TipoEmpresa", True)
                Next
                Parametros.Add(Parametro)
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'EmpresaInicial   EmpresaInicial 
                AgregarParametro(EmpresaInicial, "EmpresaInicial", False)
                'EmpresaFinal   EmpresaFinal 
                AgregarParametro(EmpresaFinal, "EmpresaFinal", False)
            Case 26 '      Pagos de Facturas   Pagos_Facturas_IEPS.rpt
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "TipoEmpresa"
                Temp1 = Split(TipoEmpresa, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "TipoEmpresa", True)
                Next
                Parametros.Add(Parametro)
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'EmpresaInicial   EmpresaInicial 
                AgregarParametro(EmpresaInicial, "EmpresaInicial", False)
                'EmpresaFinal   EmpresaFinal 
                AgregarParametro(EmpresaFinal, "EmpresaFinal", False)
            Case 8 '      Ventas por Producto   repventas_producto.rpt
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                ''NumEs         NumEs 
                AgregarParametro(NumEs, "NumEs", False)
            Case 9 '      Ventas por Posicion repventas_pos.rpt
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'PosiCarga PC
                AgregarParametro(PosiCarga, "Posicion", False)
            ' Each piece of PosCargaAutorizar becomes one Pos_Carga value. A blank list splits
            ' into one empty piece, which CInt cannot convert.
            Case 10 'Reporte de Ventas General   repgen_pos.rpt
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "Pos_Carga"
                Temp1 = Split(PosCargaAutorizar, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "Pos_Carga", True)
                Next
                Parametros.Add(Parametro)

                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 25 ' Reporte de Ventas por tipo de Ventas
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 11 'Ventas por Despachador y Posicion
                ''MUCHOS DE POSICION
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "Pos_Carga"
                Temp1 = Split(PosCargaAutorizar, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "Pos_Carga", True)
                Next
                Parametros.Add(Parametro)

                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'NumDespachador   NumDesp 
                AgregarParametro(NumDespachador, "NumDesp", False)
            Case 12 'Saldos  rep_saldos.rpt
                'FechaHasta   Fecha 
                AgregarParametro(CDate(FechaHasta), "Fecha", False)

            ' The CargosYAbonos list, which gets no format check above, uses the same multi-value
            ' pattern.
            Case 13 'Cargos Vs Abonos   
                'Se suprime el parametro de TipoEmpresa, cargos vs abonos solo debe de imprimir empresas
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                AgregarParametro(FormatCurrency(Abonos), "TotalAbonos", False)
                AgregarParametro(FormatCurrency(Cargos), "TotalCargos", False)
                AgregarParametro(FormatCurrency(Cortes), "TotalCorte", False)
                AgregarParametro(FormatCurrency(Movimientos), "Movimientos", False)
                'CargosYAbonos   CargosYAbonos
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "CargosYAbonos"
                Temp1 = Split(CargosYAbonos, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "CargosYAbonos", True)
                Next
                Parametros.Add(Parametro)
            Case 14 'Bitacora bitacora.rpt
                'FechaInicial   FechaI 
                AgregarParametro(CDate(FechaInicial), "FechaI", False)
                'FechaFinal   FechaF 
                AgregarParametro(CDate(FechaFinal), "FechaF", False)
                'NumEmpresa1   NumEmpresa1 
                AgregarParametro(NumEmpresa1, "NumEmpresa1", False)
                'NumEmpresa2   NumEmpresa2 
                AgregarParametro(NumEmpresa2, "NumEmpresa2", False)
                'DescripcionBitacora   DescripcionBitacora 
                AgregarParametro(DESCBitacora, "DescripcionBitacora", False)
                'NumConductor1   NumConductor1 
                AgregarParametro(NumConductor1, "NumConductor1", False)
                'NumConductor2   NumConductor2 
                AgregarParametro(NumConductor2, "NumConductor2", False)
                'NumVehiculo1   NumVehiculo1 
                AgregarParametro(NumVehiculo1, "NumVehiculo1", False)
                'NumVehiculo2   NumVehiculo2 
                AgregarParametro(NumVehiculo2, "NumVehiculo2", False)
                'Usuarios   Usuarios
                If Usuarios = "" Then
                    ' With no user list, the Usuarios field receives the 201 values 0 through 200.
                    Parametro = New CrystalDecisions.Shared.ParameterField
                    Parametro.ParameterFieldName = "Usuarios"
                    For i = 0 To 200
                        AgregarParametro(i, "Usuarios", True)
                    Next
                    Parametros.Add(Parametro)
                Else
                    Parametro = New CrystalDecisions.Shared.ParameterField
                    Parametro.ParameterFieldName = "Usuarios"
                    Temp1 = Split(Usuarios, ",")
                    For i = 0 To UBound(Temp1)
                        AgregarParametro(CInt(Temp1(i)), "Usuarios", True)

                    Next
                    Parametros.Add(Parametro)
                End If

            ' Intervalos may already have been changed from 0 to 1 by the first dispatch.
            Case 16 'Grafico no. 3 grafico de lineas
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'Intervalos   Intervalos
                AgregarParametro(Intervalos, "Intervalos", False)
                'Ventas   Ventas 
                AgregarParametro(Ventas, "Ventas", False)
            Case 17 'Totalizador Automatico rep_totalizador.rpt
                'PosCargaAuto Pos_Carga
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "Pos_Carga"
                Temp1 = Split(PosCargaAutorizar, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "Pos_Carga", True)
                Next
                Parametros.Add(Parametro)
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 18 'Totalizador Vales rep_vales.rpt
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'Detallado   Detallado
                AgregarParametro(Detallado, "Detallado", False)
                'reportesgasolinera/rep_cortes_turno.rpt
            Case 20
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 21 'Sabanas
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            Case 23
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'EmpresaInicial   EmpresaInicial 
                AgregarParametro(SiglasInicial, "SiglasEmpInicial", False)
                'EmpresaFinal   EmpresaFinal 
                AgregarParametro(SiglasFinal, "SiglasEmpFinal", False)
                'TipoEmpresa   TipoEmpresa 
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "TipoEmpresa"
                Temp1 = Split(TipoEmpresa, ",")
                For i = 0 To UBound(Temp1)
                    AgregarParametro(CInt(Temp1(i)), "TipoEmpresa", True)
                Next
                Parametros.Add(Parametro)
            Case 27
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
                'Detallado   Detallado 
                AgregarParametro(Detallado, "Detallado", False)
                'NumImpresiones   NumImpresiones 
                AgregarParametro(NumImpresiones, "NumImpresiones", False)
            Case 28
                'Exhibidores   Exhibidores 
                Parametro = New CrystalDecisions.Shared.ParameterField
                ' Exhibidores uses the same list pattern, fed from ExhibidoresTodos.
                Parametro.ParameterFieldName = "Exhibidores"
                Exhibidores = Split(ExhibidoresTodos, ",")
                For i = 0 To UBound(Exhibidores)
                    AgregarParametro(CInt(Exhibidores(i)), "Exhibidores", True)
                Next
                Parametros.Add(Parametro)
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
            ' This report's parameter name starts with "@".
            Case 29
                'FechaHasta   @Fecha 
                AgregarParametro(CDate(FechaHasta), "@Fecha", False)
            Case 30
                'FechaInicial   FechaInicial 
                AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
                'FechaFinal   FechaFinal 
                AgregarParametro(CDate(FechaFinal), "FechaFinal", False)
        End Select
        'PARAMETROS
        'Asignar Reporte
        CrystalReportSource1.Report.FileName = Reporte
        'Desplegar reporte
        CrystalReportViewer1.DataBind()
        'Asignar Parametros
        CrystalReportViewer1.ParameterFieldInfo = Parametros
    End Sub

    ''' <summary>
    ''' Runs one summary query or one given statement on its own connection and returns the result
    ''' as a Double. Each named code sums TMovs.Monto over the page's date range, some also by
    ''' company type or by user. "Procedimiento" runs EXE with ExecuteNonQuery and returns 0. Totals
    ''' run on every load, but "Procedimiento" is skipped on postbacks, so the tables prepared on
    ''' the first load are reused. Unknown codes open and close a connection and return 0.
    ''' </summary>
    Function Resumen(ByVal Codigo As String, ByVal EXE As String) As Double
        Dim Valor As Double = 0
        Dim myCon As SqlConnection
        Dim myCmd As SqlCommand
        Dim cursor As SqlDataReader
        Dim MySQL As String = ""

        'Los totales se calculan en cada carga, pues cada vuelta del visor pasa de nuevo los parametros al reporte; los procedimientos preparan sus tablas solo en la primera
        If Not Page.IsPostBack OrElse Codigo <> "Procedimiento" Then
            '1. abrir conexion
            'crear objetos
            myCmd = New SqlCommand
            cursor = Nothing
            'leer la conexión 
            Dim CON As String = Application("Conexion")
            'levantar la conexion
            Try
                myCon = New SqlConnection(CON)
                myCon.Open()
                myCmd.Connection = myCon 'indicar al command que la usará
            Catch
                ' If the connection fails to open, the browser goes to the error page, just as in
                ' Page_Load.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Valor = 0
            Select Case Codigo
                Case "VentasContado"
                    ' Every total uses isnull(Sum(...), 0), so an empty range reads as 0 rather
                    ' than DBNull. Valor also stays 0 if Read returns False.
                    MySQL = "Set DateFormat dmy Select isnull(Sum(Monto), 0) as Ventas From TMovs Where NumEs > 0 " & _
                        " and TipoMov = 2 " & _
                        " and Fecha >= '" & FechaInicial & "' " & _
                        " and Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Ventas")
                    End If
                Case "VentasEmpresas"
                    MySQL = "Set DateFormat dmy Select isnull(Sum(Monto), 0) as Ventas From TMovs Where NumEs > 0 " & _
                        " and TipoMov = 3 " & _
                        " and Fecha >= '" & FechaInicial & "' " & _
                        " and Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Ventas")
                    End If
                Case "TAbonos"
                    ' Only the abono and cargo totals join TEmpresas to filter by TipoEmpresa. The
                    ' sales and cut totals count every movement with NumEs above 0.
                    MySQL = "Set DateFormat dmy Select isnull(Sum(TMovs.Monto), 0) as Abonos From TMovs, TEmpresas Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TEmpresas.TipoEmpresa in (" & TipoEmpresa & ") and TMovs.NumEs > 0 " & _
                    " and TMovs.TipoMov = 0 " & _
                    " and TMovs.Fecha >= '" & FechaInicial & "' " & _
                    " and TMovs.Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Abonos")
                    End If
                Case "TCargos"
                    MySQL = "Set DateFormat dmy Select isnull(Sum(TMovs.Monto), 0) as Cargos From TMovs, TEmpresas Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TEmpresas.TipoEmpresa in (" & TipoEmpresa & ") and TMovs.NumEs > 0 " & _
                    " and TMovs.TipoMov = 1 " & _
                    " and TMovs.Fecha >= '" & FechaInicial & "' " & _
                    " and TMovs.Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Cargos")
                    End If
                Case "TCortes"
                    MySQL = "Set DateFormat dmy Select isnull(Sum(Monto), 0) as Corte From TMovs Where NumEs > 0 " & _
                    " and TMovs.TipoMov = 5 " & _
                    " and Fecha >= '" & FechaInicial & "' " & _
                    " and Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Corte")
                    End If
                Case "TVentas"
                    ' Total sales combine TipoMov 2, 3 and 4, so they include both cash (2) and
                    ' company (3) sales counted separately above.
                    MySQL = "Set DateFormat dmy Select isnull(Sum(Monto), 0) as Ventas From TMovs Where NumEs > 0 " & _
                        " and TipoMov in (2,3,4) " & _
                       " and Fecha >= '" & FechaInicial & "' " & _
                       " and Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Ventas")
                    End If
                Case "TAbonosUsua"
                    MySQL = "Set DateFormat dmy Select isnull(Sum(Monto), 0) as Abonos From TMovs Where TipoMov in (0,7,11) " & _
                        " and NumUsuario = " & NumUsuario.ToString & " and Fecha >= '" & FechaInicial & "' " & _
                        " and Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Abonos")
                    End If

                Case "TCargosUsua"
                    MySQL = "Set DateFormat dmy Select isnull(Sum(Monto), 0) as Cargos From TMovs Where TipoMov in (1,8,12) " & _
                        " and NumUsuario = " & NumUsuario & " and Fecha >= '" & FechaInicial & "' " & _
                        " and Fecha <='" & FechaFinal & "'"
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = MySQL
                    cursor = myCmd.ExecuteReader
                    If cursor.Read() Then
                        Valor = cursor("Cargos")
                    End If

                ' EXE runs as given. On a postback this branch is not reached.
                Case "Procedimiento"
                    'Ejecutar Proc de almacenado'
                    myCmd.CommandTimeout = Variables.TimeOutCommand
                    myCmd.CommandText = EXE
                    myCmd.ExecuteNonQuery()

            End Select
            ' Each call opens and closes its own connection. Successive calls share nothing except
            ' the database objects they create or read.
            myCon.Close()
            myCon = Nothing
            If Not IsNumeric(Valor) Then
                Valor = 0
            End If
        End If
        Return Valor
    End Function

    ''' <summary>
    ''' Adds one value to the report parameters. With Multiple False, it creates a field named
    ''' NombreParametro holding only Valor and adds that field to Parametros. With Multiple True, it
    ''' appends Valor to the current Parametro, which the caller has already created and named and
    ''' will add itself; NombreParametro is then not used.
    ''' </summary>
    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Not Multiple Then
            Parametro = New CrystalDecisions.Shared.ParameterField
            Parametro.ParameterFieldName = NombreParametro
        End If
        ' A new discrete value is created on every call, so each entry in CurrentValues is its own
        ' object.
        myDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        myDiscreteValue.Value = Valor

        Parametro.CurrentValues.Add(myDiscreteValue)
        If Not Multiple Then
            Parametros.Add(Parametro)
        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Unload

    End Sub
End Class
