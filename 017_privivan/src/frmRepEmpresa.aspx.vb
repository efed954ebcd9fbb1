Imports CrystalDecisions.Shared
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Class reporte_empresa
    Inherits System.Web.UI.Page
    'Declaracion de Parametros

    Public Parametros As New ParameterFields           'Agregar Parámetro al Reporte
    ''' <summary>
    ''' The ParameterField currently being filled. AgregarParametro replaces it for single-valued
    ''' parameters but keeps appending to it when Multiple is True. A caller building a multi-valued
    ''' parameter must therefore create it, fill it, and add it to Parametros itself.
    ''' </summary>
    Public Parametro As New ParameterField             'Declarar Parámetro
    ''' <summary>
    ''' AgregarParametro replaces this with a new instance on every call, so each value attached to
    ''' a field is a separate object. Only the NumEs parameter in Page_Load uses the instance
    ''' created here.
    ''' </summary>
    Public myDiscreteValue As New ParameterDiscreteValue 'Almacena Valores del Parámetro
    ''' <summary>
    ''' Page_Load reads these from the request, and SaldosVentas reads them too, so Page_Load must
    ''' assign them before any SaldosVentas call. They reach SQL as quoted text after Set DateFormat
    ''' dmy, so SQL Server reads them as day-month-year.
    ''' </summary>
    Public FechaInicial, FechaFinal As String
    ''' <summary>
    ''' Shared with SaldosVentas and concatenated into its SQL through ToString. It is assigned from
    ''' the request string by implicit conversion, so a non-numeric value throws.
    ''' </summary>
    Public NumEmpresa As Double

    ''' <summary>
    ''' Runs in the Init stage, before Page_Load, to perform the designer's component setup.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object,
                          ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the request values and picks a report file from TipoReporte and its flags. For the
    ''' statement-style types it first computes balances through SaldosVentas. Except for types 10
    ''' and 13, it then builds the Crystal parameter collection and binds the viewer. Type 10 writes
    ''' a fixed-width text file and sends the browser to download it. Type 13 fills labels and a
    ''' grid on this page instead.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Longitud is only used to carry Detallado into the "Tipo" parameter of report 8.
        Dim TipoReporte, NumEs, NumFormato, TamLetra, LineasPagina, Longitud As Integer
        Dim SaldoInicial, SaldoFinal, Abonos, Cargos As Double
        Dim ArchivoReporte As String = ""
        Dim DeptosAut As String
        Dim TotalAbonos, TotalCargos, Ventas, Saldo, Consumos As Double
        Dim VarI As Integer

        ' Makes the response expire immediately, so the browser does not reuse a cached copy of a
        ' report.
        Response.Expires = 0

        'Numero de Empresa del informe
        FechaInicial = Request("FechaInicial")
        ' Request(name) searches QueryString, Form, Cookies and ServerVariables in turn, and a
        ' missing key yields Nothing.
        FechaFinal = Request("FechaFinal")
        Dim TipoMov As String = Request("TipoMov")
        Dim TipoMovTexto As String = Request("TipoMovTexto")
        ' Converting a missing value (Nothing) to Integer gives 0, so an absent flag behaves like
        ' 0. Non-numeric text throws InvalidCastException.
        Dim Agrupado As Integer = CType(Request("Agrupado"), Integer)
        Dim Detallado As Integer = CType(Request("Detallado"), Integer)
        ' These use implicit late conversion from the request string rather than CType, with the
        ' same result: missing becomes 0 and non-numeric text throws.
        Dim SoloFacturasEmpresas As Integer = Request("SoloFacturasEmpresas")
        Dim enGrafico As Integer = Request("EnGrafico")
        Dim SoloConductores As Integer = CType(Request("SoloConductores"), Integer)
        Dim SoloVehiculos As Integer = CType(Request("SoloVehiculos"), Integer)
        ' Kept as Double and later handed to the Crystal parameters as Double values.
        Dim NumConductor As Double = Request("NumConductor")
        Dim NumVehiculo As Double = Request("NumVehiculo")
        Dim FechaHasta As String = Request("FechaHasta")

        NumEmpresa = Request("NumEmpresa")
        ' TipoReporte drives both Select Case blocks below. A value with no matching case leaves
        ' ArchivoReporte empty, but it still goes through the parameter path unless it is 10 or
        ' 13.
        TipoReporte = Request("TipoReporte")
        NumFormato = Request("NumFormato")
        NumEs = Request("NumEs")
        ' A comma-separated list of department numbers. Case 4 of the parameter block splits it
        ' and converts each element to Integer.
        DeptosAut = Request("DeptosAut")
        Dim Siglas As String = Request("Siglas")
        ' Concatenated as a bare number into the stored procedure call of type 17.
        Dim BitacoraCombinada As Integer = Request("BitacoraCombinada")

        ' Trim(Nothing) returns "", so a missing or blank Letrero both fall back to the default
        ' label.
        Dim Letrero As String = Request("Letrero")
        If Trim(Letrero) = "" Then
            Letrero = "Kilometraje"
        End If


        ' The cases are not in numeric order. Types 11 and 12, and the three statement variants
        ' 14, 15 and 16, share almost identical bodies.
        Select Case TipoReporte

            ' TipoMov must match one of the two strings exactly. Any other list, for example
            ' "0,1,3", matches neither case and leaves ArchivoReporte empty.
            Case 0 'Estado de cuenta.
                Select Case TipoMov
                    Case "0,1,3,7,8,11,12" 'Crédito 
                        'Obtener los Saldos de las Ventas
                        SaldoInicial = SaldosVentas("SaldoI", "")
                        SaldoFinal = SaldosVentas("SaldoF", "")
                        Abonos = SaldosVentas("TAbonos", "")
                        Cargos = SaldosVentas("TCargos", "")
                        Ventas = SaldosVentas("TVentas", "")
                        ' Example: Abonos 500, Cargos 200 and Ventas 100 give Consumos 300 and
                        ' Saldo 500 − 300 = 200.
                        Consumos = Cargos + Ventas
                        Saldo = Abonos - Consumos
                        ArchivoReporte = "reportesempresas/edocuenta.rpt"
                    Case "2" 'Contado
                        ArchivoReporte = "reportesempresas/edocuenta_ctdo.rpt"
                End Select

            ' Computes the same five totals as the credit branch of type 0, but without checking
            ' TipoMov.
            Case 14 ' Estado de Cuenta Flotilla
                'Obtener los Saldos de las Ventas
                SaldoInicial = SaldosVentas("SaldoI", "")
                SaldoFinal = SaldosVentas("SaldoF", "")
                Abonos = SaldosVentas("TAbonos", "")
                Cargos = SaldosVentas("TCargos", "")
                Ventas = SaldosVentas("TVentas", "")
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos
                ArchivoReporte = "reportesempresas/repmov_flotilla.rpt"

            ' Same totals as type 14; only the report file differs.
            Case 16 ' Estado de Cuenta Flotilla Auxiliar
                'Obtener los Saldos de las Ventas
                SaldoInicial = SaldosVentas("SaldoI", "")
                SaldoFinal = SaldosVentas("SaldoF", "")
                Abonos = SaldosVentas("TAbonos", "")
                Cargos = SaldosVentas("TCargos", "")
                Ventas = SaldosVentas("TVentas", "")
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos
                ArchivoReporte = "reportesempresas/repmov_flotilla_aux.rpt"

            ' Same totals again. The parameter block also passes Detallado for this type.
            Case 15 ' Estado de cuenta
                'Obtener los Saldos de las Ventas
                SaldoInicial = SaldosVentas("SaldoI", "")
                SaldoFinal = SaldosVentas("SaldoF", "")
                Abonos = SaldosVentas("TAbonos", "")
                Cargos = SaldosVentas("TCargos", "")
                Ventas = SaldosVentas("TVentas", "")
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos
                ArchivoReporte = "reportesempresas/edocuentaESS.rpt"


            ' This case builds a base path without an extension. The Detallado switch below
            ' appends the extension.
            Case 1 'Movimientos
                'Obtener los Saldos de las Ventas
                Select Case TipoMov

                    Case "0,1,3,7,8,11,12" 'Crédito 
                        'Obtener los Saldos de las Ventas
                        SaldoInicial = SaldosVentas("SaldoI", "")
                        SaldoFinal = SaldosVentas("SaldoF", "")
                        Abonos = SaldosVentas("TAbonos", "")
                        Cargos = SaldosVentas("TCargos", "")
                        Ventas = SaldosVentas("TVentas", "")
                        Consumos = Cargos + Ventas
                        Saldo = Abonos - Consumos
                        ArchivoReporte = "reportesempresas/repmov"
                    Case "2" 'Contado
                        ArchivoReporte = "reportesempresas/repmov_ctdo"
                End Select

                ' Detallado 1 appends ".rpt" and 0 appends "_res.rpt". For example, credit with
                ' Detallado 0 yields "reportesempresas/repmov_res.rpt".
                Select Case Detallado
                    Case 1
                        ArchivoReporte = ArchivoReporte & ".rpt"
                    Case 0
                        ArchivoReporte = ArchivoReporte & "_res.rpt"
                End Select

            ' Detallado chooses between the detailed file and the summary ("_res") file.
            Case 2 'Movimientos Por Consumo
                Select Case Detallado
                    Case 1
                        ArchivoReporte = "reportesempresas/repmov_con.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/repmov_con_res.rpt"
                End Select

            Case 3 'Movimientos Por Vehiculo
                ' enGrafico 1 picks the chart report. Its parameters below omit SoloVehiculos and
                ' Letrero.
                Select Case enGrafico
                    Case 1
                        ArchivoReporte = "reportesempresas/rep_grafico_ventas.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/repmov_veh.rpt"
                End Select

            ' Types 11 and 12 load the same file. Below, type 11 passes NumVehiculo as 0, while
            ' type 12 passes the requested vehicle.
            Case 11 'Rendimiento Por Vehiculo
                ArchivoReporte = "reportesempresas/rendimientovehiculos.rpt"

            Case 4 'Movimientos Por Departamento
                Select Case Detallado
                    Case 1
                        ArchivoReporte = "reportesempresas/repmov_depto.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/repmov_depto_res.rpt"
                End Select

            ' Uses the "Abonos" and "Cargos" codes of SaldosVentas, which each sum a single
            ' movement type. The TAbonos/TCargos codes used elsewhere sum several types. Example:
            ' 300 − 120 gives Saldo 180.
            Case 5 'Cargos
                'Obtener los Saldos de las Ventas
                Abonos = SaldosVentas("Abonos", "")
                Cargos = SaldosVentas("Cargos", "")
                Saldo = Abonos - Cargos
                Select Case Detallado
                    Case 1
                        ArchivoReporte = "reportesempresas/repcargo.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/repcargo_res.rpt"
                End Select

            Case 6 'Ventas Por Consumo
                Select Case Detallado
                    Case 1
                        ArchivoReporte = "reportesempresas/repventas_con.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/repventas_con_res.rpt"
                End Select

            ' Chart or tabular variant, as in type 3.
            Case 7 'Ventas Por Vehiculo
                Select Case enGrafico
                    Case 1
                        ArchivoReporte = "reportesempresas/rep_grafico_ventas_vehiculo.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/repventas_veh.rpt"
                End Select

            Case 12 'Rendimiento Por Vehiculo
                ArchivoReporte = "reportesempresas/rendimientovehiculos.rpt"

            Case 8 'Facturas
                ' Only Agrupado values 1, 2 and 3 choose a file. Any other value leaves
                ' ArchivoReporte empty.
                Select Case Agrupado
                    Case 1
                        ArchivoReporte = "reportesempresas/repventas_fact_cond.rpt"
                    Case 2
                        ArchivoReporte = "reportesempresas/repventas_fact_vehi.rpt"
                    Case 3
                        ArchivoReporte = "reportesempresas/repventas_fact_depto.rpt"
                End Select
                ' Detallado is stored in Longitud and passed to the report as the "Tipo"
                ' parameter.
                Longitud = Detallado

            Case 9 'Analiticos

                ' SaldosVentas is used only to run the stored procedure, and its return value (0)
                ' is discarded. Siglas is passed as the first two arguments and FechaHasta as the
                ' third. TextoSQL doubles any quote in each value so the quoted literals stay
                ' intact.
                SaldosVentas("Procedimiento", "Set DateFormat dmy Exec dbo.ReporteCredito  '" & TextoSQL(Siglas) & "', '" & TextoSQL(Siglas) & "', '" & TextoSQL(FechaHasta) & "'")
                ArchivoReporte = "reportesempresas/analitico.rpt"

            ' Text export. It reads a field-format spec, builds one SELECT that concatenates a
            ' formatted fragment per field into a single column, and writes each row as a line of
            ' a text file. It then sends the browser to fetch that file.
            Case 10

                Dim hEstado As Boolean

                Dim ArchivoTexto As Object
                Dim FSO As Object
                ' A GUID in "N" format is 32 hex digits with no hyphens, giving each request its
                ' own file name under the temporales folder.
                Dim Archivo As String = "/privivan/temporales/MovimientosEmpresa_" & Guid.NewGuid().ToString("N") & ".txt"
                Dim Cadena, Formato As String
                Dim ArrayFormato As Array
                Dim DatosCampos, DescCampo, Datos As Array 'Declacion de Arrays de lectura.

                Dim ConexionEXE As SqlConnection = Nothing 'Conexion con la Base de Datos
                Dim comandoEXE As New SqlCommand  'Defino Comando de la conexion
                Dim ConsultaEXE As String
                Dim DataReaderEXE As SqlDataReader = Nothing
                Dim BD As String = Application.Item("Conexion")

                Dim NumReporte As Integer
                ' On a failed open, Response.Redirect ends the request, so the code after the Try
                ' block does not run without a connection.
                Try
                    ConexionEXE = New SqlConnection(BD)
                    ConexionEXE.Open()
                    comandoEXE.Connection = ConexionEXE
                Catch
                    Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                End Try

                ' NumFormato is an Integer, so only digits are concatenated into this query.
                ConsultaEXE = "Select Formato From TFormatosRepTexto Where NumFormato = " & NumFormato.ToString
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE

                DataReaderEXE = comandoEXE.ExecuteReader
                ' Only the first row is read. Removing every "[" turns a spec such as
                ' "[MOV.Monto,10,2/][TEXTO.ESPACIO,3,0/]" into
                ' "MOV.Monto,10,2/]TEXTO.ESPACIO,3,0/]".
                DataReaderEXE.Read()
                Formato = Replace(DataReaderEXE("Formato"), "[", "")
                DataReaderEXE.Close()


                ConsultaEXE = "Set DateFormat dmy " & "Select "
                ' Splitting on "/]" leaves an empty element after the last terminator, so the loop
                ' stops at UBound − 1. With the two-field example there are three elements, and
                ' indices 0 and 1 are processed.
                ArrayFormato = Split(Formato, "/]")

                For VarI = 0 To UBound(ArrayFormato) - 1
                    ' Each entry reads "TableCode.Field,Largo,Decimales". DescCampo splits the
                    ' table code from the field name. The two numbers are converted to Integer
                    ' when passed to TipoDato.
                    DatosCampos = Split(ArrayFormato(VarI), ",")
                    DescCampo = Split(DatosCampos(0), ".")

                    ' A "+" goes between fragments but not before the first one. The first
                    ' fragment is detected by comparing the query with its initial prefix. SQL "+"
                    ' joins strings here, which is why TipoDato wraps every field in an expression
                    ' that yields text.
                    If ConsultaEXE <> "Set DateFormat dmy " & "Select " Then
                        ConsultaEXE = ConsultaEXE & "+"
                    End If

                    ' TipoDato opens a separate connection for each field to look up its column
                    ' type.
                    ConsultaEXE = ConsultaEXE & TipoDato(DescCampo(0), DescCampo(1), DatosCampos(1), DatosCampos(2))
                Next
                ' The joins in the WHERE clause keep only movements that have a match in all eight
                ' tables. The regex strips everything but digits and commas from TipoMovTexto, so
                ' "0, 1, 3" becomes "0,1,3", and a missing value becomes an empty list.
                ConsultaEXE = ConsultaEXE & "as Cadena From " &
                                            "TMovs, TEmpresas, TConductores, TVehiculos, TDeptos, TProductos, TDespachadores, TEstaciones " &
                                            "Where" & vbTab &
                                            "TMovs.NumEmpresa = TEmpresas.NumEmpresa and " &
                                            "TMovs.NumConductor = TConductores.NumConductor and " &
                                            "TMovs.NumVehiculo = TVehiculos.NumVehiculo and " &
                                            "TMovs.NumDepto = TDeptos.NumDepto and " &
                                            "TMovs.Producto = TProductos.Producto and " &
                                            "TMovs.NumDespachador = TDespachadores.NumDesp and " &
                                            "TMovs.NumEs = TEstaciones.NumEs and " &
                                            "TMovs.Fecha Between '" & TextoSQL(FechaInicial) & "' and '" & TextoSQL(FechaFinal) & "' and " &
                                            "TMovs.TipoMov in (" & System.Text.RegularExpressions.Regex.Replace(If(TipoMovTexto, ""), "[^0-9,]", "") & ") and " &
                                            "TEmpresas.NumEmpresa = " & NumEmpresa


                ' Uses the Scripting FileSystemObject through late-bound COM. Server.MapPath turns
                ' the virtual path into a physical one.
                FSO = CreateObject("Scripting.FileSystemObject") 'Crea Objeto
                ArchivoTexto = FSO.CreateTextFile(Server.MapPath(Archivo))

                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader

                ' Each result row becomes one line. A CAMBIOLINEA fragment inside the format
                ' embeds extra line breaks within a row.
                Do While DataReaderEXE.Read
                    ArchivoTexto.writeLine(DataReaderEXE("Cadena"))
                Loop
                ' The file is closed, which flushes it, before the script below sends the browser
                ' to fetch it.
                ArchivoTexto.close()

                ArchivoTexto = Nothing
                FSO = Nothing
                DataReaderEXE = Nothing

                ConexionEXE.Close()
                ConexionEXE = Nothing

                ' Passes the physical path, with backslashes turned into forward slashes, to the
                ' download handler through a client-side redirect. Type 10 is excluded from the
                ' Crystal binding below.
                Response.Write("<script>location='/privivan/radecexe/wfm.dll/Archivo?archivo=" & Replace(Server.MapPath(Archivo), "\", "/") & "';</script>")

            ' Renders on this page's labels and grid instead of Crystal. It uses the same balance
            ' formulas as the statement types.
            Case 13 'Codigo para El tipo de reporte (Movimientos para Excel)
                'Obtener los Saldos de las Ventas
                SaldoInicial = SaldosVentas("SaldoI", "")
                SaldoFinal = SaldosVentas("SaldoF", "")
                Abonos = SaldosVentas("TAbonos", "")
                Cargos = SaldosVentas("TCargos", "")
                Ventas = SaldosVentas("TVentas", "")
                Consumos = Cargos + Ventas
                Saldo = Abonos - Consumos

                ' FormatCurrency formats with two decimals using the current regional settings.
                ' LTMovimientos shows the same value as Saldo, and LTConsumos and LTConsumosT both
                ' show Consumos.
                LSaldoIni.Text = FormatCurrency(SaldoInicial, 2)
                LSaldoFin.Text = FormatCurrency(SaldoFinal, 2)
                LTAbonos.Text = FormatCurrency(Abonos, 2)
                LTConsumos.Text = FormatCurrency(Consumos, 2)
                LTVentas.Text = FormatCurrency(Ventas, 2)
                LTMovimientos.Text = FormatCurrency(Abonos - Consumos, 2)
                LTConsumosT.Text = FormatCurrency(Consumos, 2)

                Dim ConexionEXE As SqlConnection = Nothing 'Conexion con la Base de Datos
                Dim comandoEXE As New SqlCommand  'Defino Comando de la conexion
                Dim ConsultaEXE As String
                Dim DataReaderEXE As SqlDataReader = Nothing
                Dim BD As String = Application.Item("Conexion")
                Dim RazonSocial, RFC As String
                Dim SinMovimientos As Integer

                Try
                    ConexionEXE = New SqlConnection(BD)
                    ConexionEXE.Open()
                    comandoEXE.Connection = ConexionEXE
                Catch
                    Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                End Try

                'Datos de la Empresa
                ConsultaEXE = "Select Razonsocial , RFC, Siglas From TEmpresas Where NumEmpresa = " & NumEmpresa.ToString
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                ' Reads the first company row. If NumEmpresa has no row, Read returns False and
                ' the field reads that follow throw. Siglas from the request is overwritten here.
                DataReaderEXE = comandoEXE.ExecuteReader
                DataReaderEXE.Read()
                RazonSocial = DataReaderEXE("RazonSocial")
                Siglas = DataReaderEXE("Siglas")
                RFC = DataReaderEXE("RFC")
                LRazonSocial.Text = RazonSocial
                LSiglas.Text = Siglas
                LRFC.Text = RFC
                LFechaEmision.Text = Fechas.FechaHora(CStr(Now))
                ' The period label shows the request dates exactly as received.
                LPeriodo.Text = FechaInicial & " a " & FechaFinal
                DataReaderEXE.Close()

                'Movimientos del periodo
                SinMovimientos = 0
                ' Convert style 21 truncated to 16 characters gives "yyyy-mm-dd hh:mi". Str
                ' right-justifies NumFactura, and the series text is prefixed to it. Only the
                ' credit movement types listed here are shown, oldest first.
                ConsultaEXE = "Set DateFormat dmy " &
                              "Select NumMov, Fecha = Convert(Char(16), Fecha, 21), FechaFact = Convert(Char(16), FechaFact, 21), " &
                              "Descripcion, Volumen, Monto, Saldo, " &
                              "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " &
                              "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " &
                              "TM=(Select Iniciales From TTipoMov Where TipoMov = TMovs.TipoMov), " &
                              "Factura=(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura), " &
                              "Producto=(Select Left(Descripcion,2) From TProductos Where Producto = TMovs.Producto) " &
                              "From TMovs " &
                              "Where TipoMov in (0,1,3,7,8,11,12) and " &
                              "Fecha Between '" & TextoSQL(FechaInicial) & "' and '" & TextoSQL(FechaFinal) & "' and " &
                              "NumEmpresa = " & NumEmpresa.ToString &
                              " Order By Fecha"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader
                ' DataBind reads the open reader forward to the end. The connection must stay open
                ' until binding finishes, which is why it is closed only afterwards.
                DatosMovs.DataSource = DataReaderEXE
                DatosMovs.DataBind()
                If Not DataReaderEXE.Read Then
                    SinMovimientos = 1
                End If

                ' Hides the Crystal viewer, shows the ASPX version, and adds a background
                ' attribute to the body element.
                ReporteCrystal.Visible = False
                ReporteASPX.Visible = True
                bodys.Attributes.Add("background-image", "url(/privivan/design/texture_2009.gif)")

                ConexionEXE.Close()

            Case 17
                ' Dates are quoted and passed through TextoSQL. NumEmpresa and the
                ' BitacoraCombinada flag are concatenated as bare numbers.
                SaldosVentas("Procedimiento", "Set Dateformat dmy Exec dbo.BitacoraCombinada '" & TextoSQL(FechaInicial) & "', '" & TextoSQL(FechaFinal) & "', " & NumEmpresa & ", " & BitacoraCombinada)
                ArchivoReporte = "reportesempresas/bitacora.rpt"

            Case 18
                ' Detallado selects the detailed or summary remote-invoice file. Other values
                ' leave ArchivoReporte empty.
                Select Case Detallado
                    Case 1
                        ArchivoReporte = "reportesempresas/rep_facturas_remoto.rpt"
                    Case 0
                        ArchivoReporte = "reportesempresas/rep_facturas_remoto_res.rpt"
                End Select

        End Select

        'Pasa Parametros
        If TipoReporte <> 13 And TipoReporte <> 10 Then

            ' NumEs is added with the class-level instances directly rather than through
            ' AgregarParametro. Later AgregarParametro calls create new objects, so this first
            ' field stays in the collection unchanged.
            Parametro.ParameterFieldName = "NumEs"
            myDiscreteValue.Value = NumEs
            Parametro.CurrentValues.Add(myDiscreteValue)
            Parametros.Add(Parametro)

            ' NumEmpresa is passed to every Crystal report.
            AgregarParametro(NumEmpresa, "NumEmpresa")

            ' TipoReporte is an Integer but the cases are strings. VB converts them for the
            ' comparison, so "14" matches 14.
            Select Case TipoReporte

                Case "0" 'Reporte Estado de Cuenta
                    Select Case TipoMov
                        Case "0,1,3,7,8,11,12" 'Crédito 
                            ' CType parses the date text with the current culture. An unparsable
                            ' or missing date throws here.
                            AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                            AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                            ' The amounts are passed as formatted currency strings, not as
                            ' numbers.
                            AgregarParametro(FormatCurrency(SaldoInicial), "SaldoInicial")
                            AgregarParametro(FormatCurrency(SaldoFinal), "SaldoFinal")
                            AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                            AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                            AgregarParametro(FormatCurrency(Ventas), "Ventas")
                            AgregarParametro(FormatCurrency(Saldo), "Movimientos")
                            AgregarParametro(FormatCurrency(Consumos), "Consumos")
                        Case "2" 'Contado
                            AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                            AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    End Select

                Case "14"  ' Reporte Estado de Cuenta Flotilla 
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(FormatCurrency(SaldoInicial), "SaldoInicial")
                    AgregarParametro(FormatCurrency(SaldoFinal), "SaldoFinal")
                    AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                    AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                    AgregarParametro(FormatCurrency(Ventas), "Ventas")
                    AgregarParametro(FormatCurrency(Saldo), "Movimientos")
                    AgregarParametro(FormatCurrency(Consumos), "Consumos")

                Case "16"  ' Reporte Estado de Cuenta Flotilla Auxiliar
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(FormatCurrency(SaldoInicial), "SaldoInicial")
                    AgregarParametro(FormatCurrency(SaldoFinal), "SaldoFinal")
                    AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                    AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                    AgregarParametro(FormatCurrency(Ventas), "Ventas")
                    AgregarParametro(FormatCurrency(Saldo), "Movimientos")
                    AgregarParametro(FormatCurrency(Consumos), "Consumos")


                Case "15" 'Reporte Estado de Cuenta
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(FormatCurrency(SaldoInicial), "SaldoInicial")
                    AgregarParametro(FormatCurrency(SaldoFinal), "SaldoFinal")
                    AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                    AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                    AgregarParametro(FormatCurrency(Ventas), "Ventas")
                    AgregarParametro(FormatCurrency(Saldo), "Movimientos")
                    AgregarParametro(FormatCurrency(Consumos), "Consumos")
                    ' Only type 15 among the statement variants also receives Detallado.
                    AgregarParametro(Detallado, "Detallado")


                Case "1" 'Reporte De Movimientos Por Empresa
                    Select Case TipoMov
                        Case "0,1,3,7,8,11,12" 'Crédito 
                            AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros

                            AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                            AgregarParametro(FormatCurrency(SaldoInicial), "SaldoInicial")
                            AgregarParametro(FormatCurrency(SaldoFinal), "SaldoFinal")
                            AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                            AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                            AgregarParametro(FormatCurrency(Ventas), "Ventas")
                            AgregarParametro(FormatCurrency(Saldo), "Movimientos")
                            AgregarParametro(FormatCurrency(Consumos), "Consumos")
                        Case "2" 'Contado
                            AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                            AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    End Select

                Case "2" 'Reporte De Movimientos Por Consumo
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    ' The consumption report also receives the SoloConductores flag.
                    AgregarParametro(SoloConductores, "SoloConductores")

                Case "3" 'Reporte De Movimientos Por Vehiculo
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(Detallado, "Detallado")
                    ' The chart variant chosen above gets only dates and Detallado.
                    If enGrafico <> 1 Then
                        AgregarParametro(SoloVehiculos, "SoloVehiculos")
                        AgregarParametro(Letrero, "Letrero")
                    End If

                Case "11" 'Reporte De Rendimiento Por Vehiculo
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(Letrero, "Letrero")
                    ' A fixed 0 is sent for NumVehiculo here, while type 12 sends the requested
                    ' vehicle to the same file.
                    AgregarParametro(0, "NumVehiculo")
                Case "4" 'Reporte De Movimientos Por Departamento
                    ' Builds one multi-valued field. It is created once, each department is
                    ' appended with Multiple True, and the field is added to Parametros once after
                    ' the loop. Example: DeptosAut "3,5" gives values 3 and 5. An empty list
                    ' splits into one empty element, whose conversion throws.
                    Parametro = New ParameterField
                    Parametro.ParameterFieldName = "Deptos"
                    Dim Datos As Array = Split(DeptosAut, ",")

                    For VarI = 0 To UBound(Datos)
                        AgregarParametro(CType(Datos(VarI), Integer), "Deptos", True)
                    Next

                    ' This must come after the loop. AgregarParametro with Multiple True only
                    ' appends values and never adds the field to Parametros.
                    Parametros.Add(Parametro) 'Alimentar Parámetro

                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial")
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")

                Case "5" 'Reporte De Cargos
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(FormatCurrency(Abonos), "TotalAbonos")
                    AgregarParametro(FormatCurrency(Cargos), "TotalCargos")
                    AgregarParametro(FormatCurrency(Saldo), "Movimientos")

                Case "6" 'Reporte De Ventas Por Consumo
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(NumConductor, "NumConductor")

                Case "7" 'Reporte De Ventas Por Vehiculo
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(NumVehiculo, "NumVehiculo")
                    AgregarParametro(Detallado, "Detallado")
                    If enGrafico <> 1 Then
                        AgregarParametro(Letrero, "Letrero")
                    End If

                Case "12" 'Reporte De Rendimiento Por Vehiculo
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(NumVehiculo, "NumVehiculo")
                    AgregarParametro(Letrero, "Letrero")

                Case "8" 'Reporte De Facturas
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    ' Longitud holds the Detallado value copied in the first Select.
                    AgregarParametro(Longitud, "Tipo")

                Case "9" 'Analiticos
                    ' The analytic report receives FechaHasta under the name FechaFinal and no
                    ' FechaInicial.
                    AgregarParametro(CType(FechaHasta, DateTime), "FechaFinal") 'Pasar las Fechas de Reporte como parametros

                Case "17" 'Bitacora
                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")
                    AgregarParametro(NumConductor, "NumConductor")
                    AgregarParametro(NumVehiculo, "NumVehiculo")

                Case "18"
                    ' Another multi-valued field. SoloFacturasEmpresas 1 restricts it to the six
                    ' listed invoice types. Otherwise every value from 0 to 99 (100 values) is
                    ' added.
                    Parametro = New ParameterField
                    Parametro.ParameterFieldName = "TipoFactura"
                    If SoloFacturasEmpresas = 1 Then
                        AgregarParametro(1, "TipoFactura", True)
                        AgregarParametro(2, "TipoFactura", True)
                        AgregarParametro(4, "TipoFactura", True)
                        AgregarParametro(6, "TipoFactura", True)
                        AgregarParametro(8, "TipoFactura", True)
                        AgregarParametro(9, "TipoFactura", True)
                        Parametros.Add(Parametro)
                    Else
                        For VarI = 0 To 99
                            AgregarParametro(VarI, "TipoFactura", True)
                        Next
                        Parametros.Add(Parametro)
                    End If

                    AgregarParametro(CType(FechaInicial, DateTime), "FechaInicial") 'Pasar las Fechas de Reporte como parametros
                    AgregarParametro(CType(FechaFinal, DateTime), "FechaFinal")

            End Select

            ' The report file is set first, then the viewer is bound, and then the whole parameter
            ' collection is assigned to it.
            CrystalReportSource1.Report.FileName = ArchivoReporte
            CrystalReportViewer1.DataBind()
            CrystalReportViewer1.ParameterFieldInfo = Parametros

        End If


    End Sub

    ''' <summary>
    ''' Turns one format-spec field into a SQL text expression. It maps the table code to a table
    ''' name, reads the column's SQL type from the system catalogs, and classifies it as Numero,
    ''' Cadena or Fecha. Consulta then builds the expression. TEXTO entries instead yield a quoted
    ''' literal without a type lookup.
    ''' </summary>
    Function TipoDato(Tabla As String, Campo As String, Largo As Integer, Decimales As Integer) As String
        Dim ConexionEXE As SqlConnection = Nothing 'Conexion con la Base de Datos
        Dim comandoEXE As New SqlCommand  'Defino Comando de la conexion
        Dim ConsultaEXE As String
        Dim DataReaderEXE As SqlDataReader = Nothing
        Dim Consult As String = ""
        Dim TipoCampo As String = ""
        Dim BD As String = Application.Item("Conexion")

        Try
            ConexionEXE = New SqlConnection(BD)
            ConexionEXE.Open()
            comandoEXE.Connection = ConexionEXE
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' An unrecognised code leaves Tabla as given and uses it directly as the table name in the
        ' catalog query.
        Select Case Tabla
            Case "MOV"
                Tabla = "TMovs"
            Case "EMPRESA"
                Tabla = "TEmpresas"
            Case "CONDUCTOR"
                Tabla = "TConductores"
            Case "VEHICULO"
                Tabla = "TVehiculos"
            Case "DEPTO"
                Tabla = "TDeptos"
            Case "PROD"
                Tabla = "TProductos"
            Case "DESPACHADOR"
                Tabla = "TDespachadores"
            Case "ES"
                Tabla = "TEstaciones"
            ' TEXTO closes the connection at once and needs no lookup. ESPACIO gives Largo spaces,
            ' COMAS gives Largo commas (Largo 3 gives "',,,'"), and CAMBIOLINEA gives a quoted
            ' CRLF. Any other Campo returns "".
            Case "TEXTO"
                ConexionEXE.Close()
                Select Case Campo
                    Case "ESPACIO"
                        Consult = "'" & Space(Largo) & "'"
                    Case "COMAS"
                        Consult = "'" & Replace(Space(Largo), " ", ",") & "'"
                    Case "CAMBIOLINEA"
                        Consult = "'" & vbCrLf & "'"
                End Select

        End Select

        ' Tabla is not renamed in the TEXTO case, so this test skips the catalog lookup for it.
        If Tabla <> "TEXTO" Then
            ' Finds the column by name in the user table (sysobjects xtype 'U') and joins
            ' syscolumns to systypes on xtype to get the type name. Top 1 picks a single table
            ' when several share the name.
            ConsultaEXE = "SELECT systypes.Name FROM syscolumns, systypes WHERE " &
                                  vbTab & " syscolumns.xtype = systypes.xtype and " &
                                   "syscolumns.name = '" & Campo & "' and " &
                                   "id = (Select Top 1 ID from sysobjects where name = '" & Tabla & "' and xtype = 'U')"
            comandoEXE.CommandTimeout = Variables.TimeOutCommand
            comandoEXE.CommandText = ConsultaEXE
            DataReaderEXE = comandoEXE.ExecuteReader
            ' If the column does not exist, Read returns False and reading Name throws. A type
            ' outside the three lists leaves TipoCampo empty, and Consulta then returns "".
            DataReaderEXE.Read()
            Select Case DataReaderEXE("Name").ToString
                Case "bigint", "decimal", "float", "int", "money", "numeric", "real", "smallint", "smallmoney", "tinyint"
                    TipoCampo = "Numero"
                Case "char", "nchar", "ntext", "nvarchar", "text", "varchar"
                    TipoCampo = "Cadena"
                Case "datetime", "smalldatetime"
                    TipoCampo = "Fecha"
            End Select

            ' The connection is closed before calling Consulta, which only builds a string.
            ConexionEXE.Close()
            ConexionEXE = Nothing

            Consult = Consulta(TipoCampo, Tabla, Campo, Largo, Decimales)
        End If
        Return Consult
    End Function

    ''' <summary>
    ''' Builds the fragment from the type class. Numbers go through dbo.MenosSignificativo with
    ''' Largo and Decimales. Strings are cut by SubString, with Decimales as the 1-based start and
    ''' Largo as the length. Dates are first converted with style 20 ("yyyy-mm-dd hh:mi:ss", 19
    ''' characters). Example: a date with Largo 10 and Decimales 1 gives "yyyy-mm-dd". An unknown
    ''' Tipo returns "".
    ''' </summary>
    Function Consulta(Tipo As String, Tabla As String, Campo As String, Largo As Integer, Decimales As Integer) As String
        Dim ConsultaStr As String = ""
        Select Case Tipo
            Case "Numero"
                ConsultaStr = "dbo.MenosSignificativo(" & Tabla & "." & Campo & "," & Largo.ToString & "," & Decimales.ToString & ")"
            Case "Cadena"
                ConsultaStr = "SubString(" & Tabla & "." & Campo & "," & Decimales.ToString & "," & Largo.ToString & ")"
            Case "Fecha"
                ConsultaStr = "SubString(Convert(Char(19)," & Tabla & "." & Campo & ",20)," & Decimales.ToString & "," & Largo.ToString & ")"
        End Select
        Return ConsultaStr
    End Function

    ''' <summary>
    ''' Opens its own connection and runs one query chosen by Codigo against TMovs for NumEmpresa
    ''' between FechaInicial and FechaFinal, returning one Double. Because it reads those class
    ''' fields, Page_Load must set them first. "Procedimiento" runs the EXE text and returns 0, and
    ''' an unknown Codigo also returns 0.
    ''' </summary>
    Function SaldosVentas(Codigo As String, EXE As String) As Double

        Dim Abonos, Cargos, Consumos, SaldoInicial, SaldoFinal, Ventas As Double
        Dim SaldosV As Double = 0
        Dim ConexionEXE As SqlConnection = Nothing 'Conexion con la Base de Datos
        Dim comandoEXE As New SqlCommand  'Defino Comando de la conexion
        Dim ConsultaEXE As String
        Dim DataReaderEXE As SqlDataReader = Nothing
        Dim Mensaje As String = ""
        Dim BD As String = Application.Item("Conexion")

        Try
            ConexionEXE = New SqlConnection(BD)
            ConexionEXE.Open()
            comandoEXE.Connection = ConexionEXE
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Select Case Codigo
            ' Opening balance is SaldoAnt of the earliest movement in the range. Movements sharing
            ' that earliest Fecha have no further ordering. isnull covers a NULL column, and the
            ' Else branch gives 0 when no movement exists.
            Case "SaldoI" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select Top 1 isnull(SaldoAnt,0) as SaldoAnt " &
                              "From TMovs " &
                              "Where TipoMov in (0,1,3,7,8,11,12,15,16) and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "' " &
                              "Order By Fecha"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader

                If DataReaderEXE.Read Then
                    SaldoInicial = CType(DataReaderEXE("SaldoAnt"), Double)
                Else
                    SaldoInicial = 0.0
                End If
                SaldosV = SaldoInicial
            ' Closing balance is Saldo of the latest movement, with ties on Fecha broken by the
            ' highest NumMov.
            Case "SaldoF" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select Top 1 isnull(Saldo,0) as Saldo " &
                              "From TMovs " &
                              "Where TipoMov in (0,1,3,7,8,11,12,15,16) and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "' " &
                              "Order By Fecha Desc, NumMov Desc"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader

                If DataReaderEXE.Read Then
                    SaldoFinal = CType(DataReaderEXE("Saldo"), Double)
                Else
                    SaldoFinal = 0.0
                End If
                SaldosV = SaldoFinal

            ' Sums movement types 0, 7, 11 and 15. The join keeps only types present in TTipoMov.
            ' An aggregate always returns one row, so isnull makes an empty range yield 0.
            Case "TAbonos" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select isnull(Sum(Monto),0) as Abonos " &
                              "From TMovs, TTipoMov " &
                              "Where TMovs.Tipomov = TTipoMov.TipoMov and " &
                              "TMovs.TipoMov in (0,7,11,15) and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "'"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader

                If DataReaderEXE.Read Then
                    Abonos = CType(DataReaderEXE("Abonos"), Double)
                Else
                    Abonos = 0.0
                End If
                SaldosV = Abonos
            ' Same pattern for types 1, 8, 12 and 16.
            Case "TCargos" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select isnull(Sum(Monto),0) as Cargos " &
                              "From TMovs, TTipoMov " &
                              "Where TMovs.TipoMov = TTipoMov.TipoMov and " &
                              "TMovs.TipoMov in (1,8,12,16) and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "'"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader

                If DataReaderEXE.Read Then
                    Cargos = CType(DataReaderEXE("Cargos"), Double)
                Else
                    Cargos = 0.0
                End If
                SaldosV = Cargos

            ' Same pattern for type 3 alone.
            Case "TVentas" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select isnull(Sum(Monto),0) as Ventas " &
                              "From TMovs,TTipoMov " &
                              "Where TMovs.Tipomov = TTipoMov.TipoMov and " &
                              "TMovs.TipoMov in (3) and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "'"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader

                If DataReaderEXE.Read Then
                    Ventas = CType(DataReaderEXE("Ventas"), Double)
                Else
                    Ventas = 0.0
                End If
                SaldosV = Ventas

            ' Narrow totals used only by report 5: type 0 here and type 1 in the next case.
            Case "Abonos" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select isnull(Sum(Monto),0) as Abonos " &
                              "From TMovs,TTipoMov " &
                              "Where TMovs.TipoMov = TTipoMov.TipoMov and " &
                              "TMovs.TipoMov = 0 and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "'"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader
                If DataReaderEXE.Read Then
                    SaldosV = CType(DataReaderEXE("Abonos"), Double)
                Else
                    SaldosV = 0.0
                End If

            Case "Cargos" 'Saldos para Todos los Movimientos

                ConsultaEXE = "Set DateFormat dmy " &
                              "Select isnull(Sum(Monto),0) as Cargos " &
                              "From TMovs,TTipoMov " &
                              "Where TMovs.TipoMov = TTipoMov.TipoMov and " &
                              "TMovs.TipoMov = 1 and " &
                              "NumEmpresa=" & NumEmpresa.ToString & " and " &
                              "Fecha >= '" & TextoSQL(FechaInicial) & "' and " &
                              "Fecha <='" & TextoSQL(FechaFinal) & "'"
                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = ConsultaEXE
                DataReaderEXE = comandoEXE.ExecuteReader
                If DataReaderEXE.Read Then
                    SaldosV = CType(DataReaderEXE("Cargos"), Double)
                Else
                    SaldosV = 0.0
                End If

            ' Runs the caller's full SQL text as a non-query. SaldosV stays 0, so callers use this
            ' only for its side effects.
            Case "Procedimiento"

                comandoEXE.CommandTimeout = Variables.TimeOutCommand
                comandoEXE.CommandText = EXE
                comandoEXE.ExecuteNonQuery()

        End Select

        ' Reached for every Codigo. Closing the connection also ends any reader still open on it.
        ConexionEXE.Close()
        ConexionEXE = Nothing
        Return SaldosV
    End Function

    'Funcion que Agrega Parámetros a los Reportes de Crystal.
    Sub AgregarParametro(Valor As Object, NombreParametro As String, Optional Multiple As Boolean = False) 'Recibe el Valor y El Nombre del Parametro que se le esta Designando

        ' With Multiple False, a new field named NombreParametro is created, given this one value
        ' and added to Parametros. With Multiple True, the value is appended to the current
        ' Parametro, NombreParametro is ignored, and the caller adds the field.
        If Multiple = False Then
            Parametro = New ParameterField
            Parametro.ParameterFieldName = NombreParametro 'Nombre de Parámetro
        End If
        ' A fresh discrete value each call keeps values appended to the same field as separate
        ' objects.
        myDiscreteValue = New ParameterDiscreteValue
        myDiscreteValue.Value = Valor

        Parametro.CurrentValues.Add(myDiscreteValue) 'Agregar Valores a los Parámetros
        If Multiple = False Then
            Parametros.Add(Parametro) 'Alimentar Parámetro
        End If

    End Sub

    'Duplica las comillas simples de un valor que va entre comillas en una consulta.
    Private Function TextoSQL(Valor As String) As String
        ' Doubles each single quote, so d'a becomes d''a and stays inside its quoted SQL literal.
        Return Replace(Valor, "'", "''")
    End Function

End Class
