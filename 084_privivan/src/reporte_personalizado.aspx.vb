Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports System.Drawing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Page that shows a custom report. It shows header data about a station and, optionally, a
''' company. Below that it shows a grid and totals read from the work tables TMovsReportes and
''' TMovsReportesSuma, which a stored procedure or a remote web service fills first; for some
''' formats a Crystal Reports PDF export replaces the grid. Input comes from query values (NumEs,
''' TipoReporte, NumEmpresa, DirectoPDF and the field names listed in Session("ParametrosSQL")) and
''' from session values for the database and the date period.
''' </summary>
Public Class reporte_personalizado
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Report data kept in view state so that sorting on a postback can re-bind without querying
    ''' again. Both accessors use the key "dtTabla " with its trailing space, so the two strings
    ''' must stay identical or the getter returns Nothing.
    ''' </summary>
    Private Property dtTabla() As DataTable
        Get
            Return ViewState("dtTabla ")
        End Get
        Set(ByVal Value As DataTable)
            ViewState("dtTabla ") = Value
        End Set
    End Property
    ''' <summary>
    ''' Current sort direction, also kept in view state. It starts as Nothing and is not tied to any
    ''' one column.
    ''' </summary>
    Private Property orden() As String
        Get
            Return ViewState("orden")
        End Get
        Set(ByVal Value As String)
            ViewState("orden") = Value
        End Set
    End Property

    ''' <summary>
    ''' Flips the direction and re-sorts the stored table's default view. Because orden starts as
    ''' Nothing, the first call gives "ASC" and the next gives "DESC". The direction is shared, so
    ''' after one column is sorted ascending, a click on another column sorts that one descending.
    ''' Needs dtTabla to have been set by a grid load.
    ''' </summary>
    Private Sub ordena(ByVal campo As String)
        If orden = "ASC" Then orden = "DESC" Else orden = "ASC"
        ' The sort expression is "column direction", e.g. "Fecha DESC". It is applied through the
        ' view, so the table's own rows stay in load order.
        dtTabla.DefaultView.Sort = campo & " " & orden
        Datos.DataSource = dtTabla.DefaultView
        Datos.DataBind()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Disables client caching so that each request shows freshly generated report data.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        ' Equal start and end dates show a single date. A formatting failure is swallowed and
        ' leaves the label as it was.
        If Session("FechaInicial") = Session("FechaFinal") Then
            Try
                Me.LPeriodo.Text = Fechas.FechaHora(Session("FechaInicial"))
            Catch
            End Try
        Else
            ' For a range, if the combined text fails, it falls back to the start date alone and
            ' then to the end date alone. The last attempt is not guarded, so an error there
            ' propagates.
            Try
                Me.LPeriodo.Text = Fechas.FechaHora(Session("FechaInicial")) & " - " & Fechas.FechaHora(Session("FechaFinal"))
            Catch
                Try
                    Me.LPeriodo.Text = Fechas.FechaHora(Session("FechaInicial"))
                Catch
                    Me.LPeriodo.Text = Fechas.FechaHora(Session("FechaFinal"))
                End Try
            End Try

        End If
        ' The report is built only on the first request. Postbacks (sorting, export links) work
        ' from view state instead of running the procedures again.
        If Not Page.IsPostBack Then
            LlenarReporte("Grid")
            ' The company panel is filled only when NumEmpresa is numeric; otherwise PanelEmpresa
            ' keeps the visibility set in its markup.
            If IsNumeric(Request("NumEmpresa")) Then
                LlenarDatosEmpresa(Request("NumEmpresa"))
            End If

        End If
    End Sub
    ''' <summary>
    ''' Fills the company labels from the first TEmpresas row for NumEmpresa. The parameter is an
    ''' Integer, so the value concatenated into the query is always digits.
    ''' </summary>
    Protected Sub LlenarDatosEmpresa(ByVal NumEmpresa As Integer)
        Dim Sql As String = ""
        Dim MyConnection As SqlConnection = Nothing
        Dim MyCommand As New SqlCommand
        Dim MyDataReader As SqlDataReader = Nothing
        ' Uses the application-wide connection string, not the per-session database that
        ' CadenaConexionBD builds.
        Dim Cadena As String = Application("Conexion")
        Try
            MyConnection = New SqlConnection(Cadena)
            ' Response.Redirect(url) ends the request by throwing, so after a failed open the
            ' query block below is never reached.
            MyConnection.Open()
            MyCommand.Connection = MyConnection
        Catch
            'Se imprime mensaje en caso de error
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            'Se obtienen los datos de la empresa para mostrarlo en el grid
            Sql = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = " & NumEmpresa.ToString
            MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
            MyDataReader = MyCommand.ExecuteReader
            ' The result of Read is not checked. When no row matches, reading a column throws, and
            ' the catch redirects to the error page with the query text.
            MyDataReader.Read()
            LRazonSocialEmpresa.Text = MyDataReader("RazonSocial")
            LSiglasEmpresa.Text = MyDataReader("Siglas")
            LRFCEmpresa.Text = MyDataReader("RFC")
            MyDataReader.Close()
            ' The panel is shown only after all three labels have been set.
            PanelEmpresa.Visible = True


        Catch
            'Se imprime mensaje en caso de error
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Finally runs even when the catch redirects, so the connection is closed on both
            ' paths.
            MyConnection.Close()
            MyConnection = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Builds the report in steps: station header, then the format row, then generation, then
    ''' reading TMovsReportes and TMovsReportesSuma. Generation is either dynamic SQL on the session
    ''' database (optionally through the web service or a Crystal PDF) or one of two fixed
    ''' procedures. Target "Grid" binds the work table to the grid; "Texto" writes its Movim column
    ''' to a text file; any other value runs generation but binds only the totals. Each early exit
    ''' that does not redirect jumps to Salir so the current connection is closed.
    ''' </summary>
    Protected Sub LlenarReporte(ByVal Target As String)
        ' Shows the session database name, the same catalog that CadenaConexionBD connects to.
        Me.LBD.Text = Session("BD")
        'Se instancian variables
        Dim Sql As String = ""
        Dim MyConnection As SqlConnection = Nothing
        Dim MyCommand As New SqlCommand
        Dim MyDataReader As SqlDataReader = Nothing
        Dim Cadena As String = Application("Conexion")
        Dim TipoReporte As String = ""
        Dim Procedimiento As String = ""
        Dim RPT As String = ""
        Dim UrlWS As String = ""
        ' DirectoPDF = "0" later forces in-page output even when the format names an RPT file.
        Dim DirectoPDF As String = Request("DirectoPDF")
        Dim ColsReportear As New ArrayList
        Dim FormatosDateTime As New ArrayList

        ' A missing or non-numeric NumEmpresa becomes 0, which means no company parameter is
        ' passed to the SQL or RPT paths.
        Dim NumEmpresa As Integer
        If IsNumeric(Request("NumEmpresa")) Then
            NumEmpresa = Request("NumEmpresa")
        Else
            NumEmpresa = 0
        End If


        ' The emission time is the server's current time.
        LFechaEmision.Text = Fechas.FechaHora(Now())
        Try
            MyConnection = New SqlConnection(Cadena)
            MyConnection.Open()
            MyCommand.Connection = MyConnection
        Catch
            'Se imprime mensaje en caso de error
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))

        End Try

        ' Station header from TEstaciones. Direccion and Ciudad are composed in SQL, with the
        ' state description appended to the city by a subquery.
        Try
            'Se obtienen los datos del Centro, Grupo o Cliente
            Sql = "Select RazonSocial, IVA, Siglas, RFC, ClavePemex, " & _
            "Direccion=LTrim(RTrim(Direccion))+' Col. '+Colonia, " & _
            "Ciudad=Ciudad+(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), " & _
            "Telefono, Fax From TEstaciones Where NumEs = @NumEs"
            MyCommand.Parameters.Clear()
            ' Request("NumEs") must be present; a missing value makes ToString throw, which lands
            ' in the catch and redirects.
            MyCommand.Parameters.AddWithValue("@NumEs", Request("NumEs").ToString)
            MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
            MyDataReader = MyCommand.ExecuteReader
            MyDataReader.Read()
            LRazonSocial.Text = MyDataReader("RazonSocial")
            LSiglas.Text = MyDataReader("Siglas")
            LDireccion.Text = MyDataReader("Direccion")
            LCiudad.Text = MyDataReader("Ciudad")
            LTelefono.Text = MyDataReader("Telefono")
            LFax.Text = MyDataReader("Fax")
            LRFC.Text = MyDataReader("RFC")
            MyDataReader.Close()

        Catch
            'Se imprime mensaje en caso de error
            MyConnection.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-2&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        ' Reads the format definition. UrlWS is built from the centre's IPClientes address when
        ' NumCentroWS > 0 and otherwise taken from the format's own UrlWS column. SQL1 and SQL2
        ' fall back to 0 when null.
        Try
            'Se obtienen datos del reporte de Centro, Grupo o Cliente de la gasolinera
            Sql = "Select TipoReporte, Procedimiento, Descripcion, SQL1 = isnull(SQL1, 0), SQL2 = isnull(SQL2, 0), RPT, " & _
                    "Case When NumCentroWS > 0 Then (Select 'http://'+LTrim(RTrim(IPClientes))+'/centro/WS/WS_ReportesPersonalizados.asmx' " & _
                    "From TCentrosSelvoto Where NumCentro = TFormatosReportes.NumCentroWS) " & _
                    "Else UrlWS End as UrlWS From TFormatosReportes Where NumFormatoReporte = @TipoReporte"
            MyCommand.Parameters.Clear()
            MyCommand.Parameters.AddWithValue("@TipoReporte", Request("TipoReporte").ToString)
            MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
            MyDataReader = MyCommand.ExecuteReader
            MyDataReader.Read()
            Me.LSQL1.Text = Trim(MyDataReader("SQL1"))
            Me.LSQL2.Text = Trim(MyDataReader("SQL2"))
            ' TipoReporte selects the branch below: "SQL", "TMovs" or "TFacturas".
            TipoReporte = Trim(MyDataReader("TipoReporte"))
            Procedimiento = Trim(MyDataReader("Procedimiento"))
            RPT = Trim(MyDataReader("RPT"))
            UrlWS = Trim(MyDataReader("UrlWS"))
            Me.Titulo.Text = Trim(MyDataReader("Descripcion"))
            MyDataReader.Close()

        Catch
            'Se imprime mensaje en caso de error
            MyConnection.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-2&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        'Se evalua si son columnas dinamicas
        If TipoReporte = "SQL" Then
            'Se cierra la conexion
            MyConnection.Close()
            MyConnection = Nothing

            ' SQL-type formats run on the database named in Session("BD"), so the application
            ' connection is closed and replaced. MyCommand stays the same object and only receives
            ' the new connection.
            Cadena = CadenaConexionBD()
            'Se establece la conexion con la base de datos
            Try
                MyConnection = New SqlConnection(Cadena)
                MyConnection.Open()
                MyCommand.Connection = MyConnection
            Catch
                'Se imprime mensaje en caso de error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
        Else
            ' For the fixed procedure types, this collects the reported columns whose date format
            ' is later applied to the grid cells.
            Try
                'Se determinan las columnas a reportear
                Sql = "Select FormatoDateTime, OrdenColumna = OrdenColumna-1 From TFormatosReportesColumnas " & _
                        "Where NumFormatoReporte = @TipoReporte and Reporteada = 1 Order by OrdenColumna"
                MyCommand.Parameters.Clear()
                MyCommand.Parameters.AddWithValue("@TipoReporte", Request("TipoReporte").ToString)
                MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
                MyDataReader = MyCommand.ExecuteReader
                While MyDataReader.Read
                    ' OrdenColumna is 1-based in the table and is made 0-based here to index grid
                    ' cells; e.g. OrdenColumna 3 with format dd/MM/yyyy reformats cell 2 of each
                    ' row. ColsReportear and FormatosDateTime are parallel lists filled in the
                    ' same order.
                    ColsReportear.Add(MyDataReader("OrdenColumna"))
                    FormatosDateTime.Add(Trim(MyDataReader("FormatoDateTime")))
                End While
                MyDataReader.Close()
            Catch
                'Se imprime mensaje en caso de error
                MyConnection.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-2&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

        End If


        If TipoReporte = "SQL" Then

            'Si el reporte es tipo SQL se eliminan las tablas por si ya existen, en caso de existir las tablas y no eliminarse el SQL 
            'marcará un error e impedira su ejecución.
            Try
                ' The procedure, the web service import or the bulk copy creates these tables, and
                ' a CREATE on an existing table fails. So all three are dropped first on the
                ' session database.
                Sql = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportes]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)  Drop Table [dbo].[TMovsReportes] " & _
                        " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesSuma]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)  Drop Table [dbo].[TMovsReportesSuma] " & _
                        "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesWS]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)  Drop Table [dbo].[TMovsReportesWS]"
                MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
                MyCommand.ExecuteNonQuery()
            Catch
                'Se imprime mensaje en caso de error
                MyConnection.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-3&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            ' With a URL set, the web service fills the tables first. Any reply other than "OK" is
            ' shown in red, and the grid and totals are skipped.
            If UrlWS <> "" Then
                Dim result As String = ConsumirWSReportePersonalizado(UrlWS, Procedimiento)
                If result <> "OK" Then
                    lblEjecutar.Text = "RESPUESTA DESDE " & UrlWS.Trim & "<br />FUE: " & result
                    lblEjecutar.ForeColor = Color.Red
                    lblEjecutar.Font.Bold = True
                    GoTo Salir
                End If
            End If

            ' DirectoPDF "0" clears RPT so that the stored procedure path below is used instead of
            ' the PDF export.
            If DirectoPDF = "0" Then RPT = ""
            If RPT = "" Then
                'No tiene definido ningun formato de RPT el sql se ejecutara en el mismo aspx

                Try
                    ' Dateformat dmy makes the procedure read date text day-first. Example:
                    ' NumEmpresa 5 and ParametrosSQL "FechaIni,FechaFin" give "Set Dateformat dmy
                    ' Exec dbo.Proc 5 , @p0 , @p1 ", with @p0 and @p1 bound to Request("FechaIni")
                    ' and Request("FechaFin"). The comma after the company number is added only
                    ' when more parameters follow.
                    Sql = "Set Dateformat dmy Exec dbo." & Procedimiento
                    MyCommand.Parameters.Clear()
                    If NumEmpresa > 0 Then
                        Sql = Sql & " " & NumEmpresa.ToString & " "
                        If Not (Session("ParametrosSQL").ToString.Trim = "") Then
                            Sql = Sql & ","
                        End If
                    End If
                    ' Session("ParametrosSQL") holds a comma-separated list of request field
                    ' names. Each name is looked up in the request; the names themselves are not
                    ' passed as values.
                    If Not (Session("ParametrosSQL").ToString.Trim = "") Then
                        Dim ParametroSQL() As String = Session("ParametrosSQL").ToString.Trim.Split(",")
                        For i As Integer = 0 To UBound(ParametroSQL)
                            Dim NombreParametro As String = "@p" & i.ToString
                            If i = 0 Then
                                Sql = Sql & " " & NombreParametro & " "
                            Else
                                Sql = Sql & ", " & NombreParametro & " "
                            End If
                            ' Convert.ToString turns a missing request field into an empty string
                            ' rather than Nothing.
                            MyCommand.Parameters.AddWithValue(NombreParametro, Convert.ToString(Request(ParametroSQL(i))))
                        Next
                    End If
                    MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
                    ' The procedure runs only to fill the work tables; nothing is read from this
                    ' call.
                    MyCommand.ExecuteNonQuery()
                Catch
                    'Se imprime mensaje en caso de error
                    MyConnection.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-2&err=-3&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                Finally
                    ' MyDataReader still refers to the reader closed after the format query, so
                    ' this second Close has no effect.
                    MyDataReader.Close()
                End Try

            Else
                'El formato tiene asignado un archivo RPT
                Dim crReportDocument As New ReportDocument
                Try
                    ' The RPT file is loaded from the reportespersonalizados folder under the site
                    ' root.
                    crReportDocument.Load(Server.MapPath("/privivan/reportespersonalizados/") & RPT & "")

                    ' The company number goes into the report's NumEmpresa parameter only when it
                    ' is above zero.
                    If NumEmpresa > 0 Then
                        Dim oParameterDiscreteValue As ParameterDiscreteValue
                        Dim oParameterValues As New ParameterValues
                        'Se establece el parámetro @NumEmpresa
                        oParameterDiscreteValue = New ParameterDiscreteValue()
                        oParameterDiscreteValue.Value = NumEmpresa
                        oParameterValues.Add(oParameterDiscreteValue)
                        crReportDocument.ParameterFields("NumEmpresa").CurrentValues = oParameterValues
                    End If

                    If Not (Session("ParametrosSQL").ToString.Trim = "") Then
                        Dim ParametroSQL() As String = Session("ParametrosSQL").ToString.Trim.Split(",")
                        For i As Integer = 0 To UBound(ParametroSQL)
                            Dim oParameterDiscreteValue As ParameterDiscreteValue
                            Dim oParameterValues As New ParameterValues
                            'Se establece el parámetro
                            oParameterDiscreteValue = New ParameterDiscreteValue()
                            oParameterDiscreteValue.Value = Request(ParametroSQL(i))
                            oParameterValues.Add(oParameterDiscreteValue)

                            ' Each listed field name must match a report parameter named with a
                            ' leading "@"; e.g. "FechaIni" sets "@FechaIni". An unknown name stops
                            ' the export, shows a red message and jumps to Salir.
                            If Not crReportDocument.ParameterFields.Find("@" & ParametroSQL(i), "") Is Nothing Then
                                crReportDocument.ParameterFields.Item("@" & ParametroSQL(i)).CurrentValues = oParameterValues
                            Else
                                lblEjecutar.Text = "Parametro Invalido: @" & ParametroSQL(i) & "<br />No pertenece a el reporte " & RPT
                                lblEjecutar.ForeColor = Color.Red
                                lblEjecutar.Font.Bold = True
                                crReportDocument.Close()
                                GoTo Salir
                            End If
                        Next
                    End If


                    Try
                        ' A GUID in the file name keeps concurrent exports from overwriting each
                        ' other.
                        Dim NombrePDF As String = "ReportePersonalizado_" & Guid.NewGuid().ToString("N") & ".pdf"
                        crReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, Server.MapPath("/privivan/temporales/") & NombrePDF)

                        crReportDocument.Close()
                        crReportDocument = Nothing

                        ' The label renders a script that sends the browser to the exported PDF.
                        lblEjecutar.Text = "<script>location='/privivan/temporales/" & NombrePDF & "';</script>"

                    Catch ex As Exception

                        ' The exception text is followed by the names of all parameters the report
                        ' declares, comma-separated, so they can be compared with ParametrosSQL.
                        lblEjecutar.Text = ex.Message & "<br />El reporte " & RPT & " requiere los parametros:"
                        For i As Integer = 0 To crReportDocument.ParameterFields.Count - 1
                            If i > 0 Then
                                lblEjecutar.Text = lblEjecutar.Text & ", "
                            End If
                            lblEjecutar.Text = lblEjecutar.Text & crReportDocument.ParameterFields.Item(i).Name.Trim()
                        Next
                        lblEjecutar.ForeColor = Color.Red
                        lblEjecutar.Font.Bold = True
                        crReportDocument.Close()

                    End Try

                Catch ex As Exception
                    ' Catches load failures and parameter assignment errors. Close is called only
                    ' if the document object still exists.
                    lblEjecutar.Text = ex.Message
                    lblEjecutar.ForeColor = Color.Red
                    lblEjecutar.Font.Bold = True
                    If crReportDocument IsNot Nothing Then crReportDocument.Close()
                End Try
                ' Every RPT outcome ends here, so the work tables are not read and the grid and
                ' totals stay empty.
                GoTo Salir
            End If

        Else
            'El reporte no es tipo SQL
            Try
                'Se llena la tabla TMovsReportes con el Procedimiento del Formato seleccionado
                MyCommand.Parameters.Clear()
                MyCommand.Parameters.AddWithValue("@TipoReporte", Request("TipoReporte").ToString)
                MyCommand.Parameters.AddWithValue("@BD", Convert.ToString(Session("BD")))
                ' TMovs and TFacturas formats fill TMovsReportes through a fixed procedure that
                ' receives the format number, the database name and NumEmpresa appended as digits
                ' (0 when absent).
                Select Case TipoReporte
                    Case "TMovs"
                        Sql = "Exec dbo.ReportePersonalizadoMovs @TipoReporte, @BD, " + NumEmpresa.ToString
                    Case "TFacturas"
                        Sql = "Exec dbo.ReportePersonalizadoFacts @TipoReporte, @BD, " + NumEmpresa.ToString
                End Select
                MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
                MyCommand.ExecuteNonQuery()
            Catch
                'Se imprime mensaje en caso de error
                MyConnection.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

        End If

        'Se selecciona la tabla temporal del reporte y se muestra en el grid
        Try
            ' Both branches converge here: all columns of TMovsReportes are read for display.
            Sql = "Select * From dbo.TMovsReportes"
            MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
            MyDataReader = MyCommand.ExecuteReader
            Select Case Target
                Case "Grid"
                    ' Storing the table through dtTabla lets ordena re-sort it on a postback.
                    dtTabla = New DataTable("TMovsReportes")
                    dtTabla.Load(MyDataReader)
                    Datos.DataSource = dtTabla
                    Datos.DataBind()

                    ' Date formats are applied to the rendered cells, not to the table, so a
                    ' re-sort through ordena re-binds without them. A cell whose text does not
                    ' parse as a date keeps its text.
                    For i As Integer = 0 To Datos.Items.Count - 1
                        For c As Integer = 0 To ColsReportear.Count - 1
                            If FormatosDateTime(c) <> "" Then
                                Try
                                    Datos.Items(i).Cells(ColsReportear(c)).Text = CDate(Datos.Items(i).Cells(ColsReportear(c)).Text).ToString(FormatosDateTime(c))
                                Catch
                                End Try
                            End If

                        Next
                    Next
                Case "Texto"
                    ' The file name is fixed, so each "Texto" call overwrites the previous file.
                    Dim Archivo As String = "/privivan/temporales/MovimientosGasolinera.txt"

                    'Se escribe el archivo de MOVIMIENTOS
                    Dim fso
                    Dim f
                    ' Writes one line per row, containing only the Movim column, through the COM
                    ' FileSystemObject.
                    fso = CreateObject("Scripting.FileSystemObject")
                    f = fso.CreateTextFile(Server.MapPath(Archivo))
                    While MyDataReader.Read
                        f.writeLine(MyDataReader("Movim"))
                    End While
                    f.close()
                    f = Nothing
                    fso = Nothing

            End Select
        Catch
        Finally
            ' Errors while reading or binding are swallowed, so a missing table leaves the grid
            ' empty. The reader is closed either way.
            MyDataReader.Close()
        End Try


        'Se obtiene la suma general
        Try
            ' The totals come from TMovsReportesSuma, bound directly from the reader; failures are
            ' ignored in the same way.
            Sql = "Select * From dbo.TMovsReportesSuma"
            MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
            MyDataReader = MyCommand.ExecuteReader
            Me.Totales.DataSource = MyDataReader
            Me.Totales.DataBind()
        Catch
        Finally
            MyDataReader.Close()
        End Try

' Shared exit: closes whichever connection is current, either the application one or the session
' one.
Salir:
        MyConnection.Close()
        MyConnection = Nothing
    End Sub
    ''' <summary>
    ''' Sets a spreadsheet content type on this postback, so the page rendered afterwards, with the
    ''' grid restored from view state, is delivered as a spreadsheet download.
    ''' </summary>
    Private Sub LinkExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkExcel.Click
        Response.ContentType = "application/vnd.ms-excel"
    End Sub

    ''' <summary>
    ''' Exports the grid as currently rendered, including any date formatting or sort, to a
    ''' comma-separated file with a unique name.
    ''' </summary>
    Private Sub LinkTexto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkTexto.Click
        Dim i As Integer
        Dim z As Integer
        Dim Archivo As String = "/privivan/temporales/MovimientosGasolinera_" & Guid.NewGuid().ToString("N") & ".txt"

        'Se escribe el archivo de MOVIMIENTOS
        Dim fso
        Dim f
        fso = CreateObject("Scripting.FileSystemObject")
        f = fso.CreateTextFile(Server.MapPath(Archivo))

        For i = 0 To Datos.Items.Count - 1
            ' The cell count is taken from the first row and used for all rows. An empty grid
            ' produces an empty file.
            For z = 0 To Datos.Items(0).Cells.Count - 1
                If z > 0 Then
                    f.write(",")
                End If
                f.write(Datos.Items(i).Cells(z).Text)
            Next
            f.write(vbCrLf)
        Next
        f.close()
        f = Nothing
        fso = Nothing
        ' The physical path, with backslashes turned into forward slashes, is passed to the
        ' wfm.dll Archivo handler in a new window.
        Response.Write("<script>window.open('/privivan/radecexe/wfm.dll/Archivo?archivo=" & Replace(Server.MapPath(Archivo), "\", "/") & "');</script>")
    End Sub

    Protected Sub Datos_SortCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridSortCommandEventArgs) Handles Datos.SortCommand
        ' Re-sorts the stored table by the clicked column's sort expression.
        ordena(e.SortExpression)
    End Sub

    ''' <summary>
    ''' Calls the remote report service with the procedure name and typed parameters, then copies
    ''' each returned table into the session database. Returns "OK" on success, the service's reply
    ''' when that reply is not OK, or the bulk copy error message.
    ''' </summary>
    Protected Function ConsumirWSReportePersonalizado(ByVal UrlWS As String, ByVal Procedimiento As String) As String
        Dim ServicioReportes As New WS_ReportesPersonalizados_

        ServicioReportes.Url = UrlWS

        'Cargar Parametros
        Dim Valores() As String = Session("ParametrosSQL").ToString.Trim().Split(",")
        Dim Parametros(UBound(Valores)) As Parametros

        Dim x As Integer
        For x = 0 To UBound(Valores)
            ' Each value's type is tried in order: date first, then number, then text.
            Parametros(x) = New Parametros
            Parametros(x).Nombre = Valores(x)
            Try
                Parametros(x).Valor = Date.Parse(Request.Item(Valores(x)))
                Parametros(x).Tipo = SqlDbType.DateTime
            Catch
                Try
                    ' For values not parsed as dates, whole numbers are re-parsed as Integer; e.g.
                    ' 40 is sent as Int 40 and 3.75 as Float. Text such as "4.0", or a whole
                    ' number beyond Integer range, passes Double.Parse but fails Integer.Parse, so
                    ' it falls through to VarChar.
                    Dim Reales As Double = Double.Parse(Request.Item(Valores(x)))
                    Dim Enteros As Integer = 0
                    If Reales = Math.Truncate(Reales) Then Enteros = Integer.Parse(Request.Item(Valores(x)))
                    If Enteros = Reales Then
                        Parametros(x).Valor = Enteros
                        Parametros(x).Tipo = SqlDbType.Int
                    Else
                        Parametros(x).Valor = Reales
                        Parametros(x).Tipo = SqlDbType.Float
                    End If
                Catch
                    Parametros(x).Valor = Request.Item(Valores(x))
                    Parametros(x).Tipo = SqlDbType.VarChar
                End Try
            End Try
        Next

        Dim Respuesta As RespuestaWS = ServicioReportes.ReportePersonalizado(Procedimiento, Parametros, "YOUR_SERVICE_KEY")
        ' Only an "OK" reply leads to the import; any other reply is returned unchanged.
        If Respuesta.Respuesta = "OK" Then
            'Se insertan los datos 
            Dim MyConnection As SqlConnection = Nothing
            Dim MyCommand As New SqlCommand
            Dim MyDataReader As SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim Cadena As String = CadenaConexionBD()
            Try
                MyConnection = New SqlConnection(Cadena)
                MyConnection.Open()
                MyCommand.Connection = MyConnection
            Catch
                'Se imprime mensaje en caso de error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Each returned table replaces a table of the same name. An error from the drop is
            ' ignored, which covers a table that does not exist yet.
            For Each dt As DataTable In Respuesta.DS.Tables
                Using bc As New SqlBulkCopy(MyConnection)
                    Try
                        MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = "Drop table dbo." & dt.TableName
                        MyCommand.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                    Try
                        'Si es necesario crear la tabla para poder importar los datos
                        Sql = "CREATE TABLE [dbo].[" & dt.TableName & "]( "
                        ' Column types come from Funciones.GetDBType. VarChar columns get the
                        ' longest value's length, at least 1; e.g. values "ab" and "abcd" give
                        ' varchar(4), and a column of empty strings gives varchar(1).
                        For y As Integer = 0 To dt.Columns.Count - 1
                            If y > 0 Then Sql = Sql & ","
                            Sql = Sql & "[" & dt.Columns(y).ColumnName & "] "
                            Dim xTipo As SqlDbType = Funciones.GetDBType(dt.Columns(y).DataType)
                            Sql = Sql & "[" & xTipo.ToString & "] "
                            If xTipo = SqlDbType.VarChar Then
                                Dim Longitud As Integer = 1
                                For xR As Integer = 0 To dt.Rows.Count - 1
                                    If dt.Rows(xR).Item(y).ToString.Length > Longitud Then
                                        Longitud = dt.Rows(xR).Item(y).ToString.Length
                                    End If
                                Next
                                Sql = Sql & "(" & Longitud.ToString & ") "
                            End If
                        Next
                        Sql = Sql & ")"
                        MyCommand.CommandTimeout = Variables.TimeOutCommand : MyCommand.CommandText = Sql
                        ' A failed CREATE is ignored, so the bulk copy is still attempted against
                        ' whatever table exists.
                        MyCommand.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    bc.DestinationTableName = "dbo." & dt.TableName
                    Try
                        ' A bulk copy failure closes the connection and returns the error text,
                        ' which the caller shows instead of OK. Tables already copied stay in
                        ' place.
                        bc.WriteToServer(dt)
                    Catch ex As Exception
                        Dim er As String = ex.Message
                        MyConnection.Close()
                        Return er
                    End Try

                End Using
            Next
            ' The connection is closed only after every table has been copied.
            If MyConnection IsNot Nothing Then MyConnection.Close()
        End If
        Return Respuesta.Respuesta

    End Function

    ''' <summary>
    ''' Builds the connection string for the session's database (Session("BD")) on the application's
    ''' server with the application's SQL login. It serves SQL-type reports and the web service
    ''' import, while the header and format queries use Application("Conexion").
    ''' </summary>
    Private Function CadenaConexionBD() As String
        Dim Constructor As New SqlConnectionStringBuilder()
        Constructor.DataSource = Convert.ToString(Application("Servidor"))
        Constructor.InitialCatalog = Convert.ToString(Session("BD"))
        Constructor.PersistSecurityInfo = True
        Constructor.Password = Convert.ToString(Application("Password"))
        Constructor.UserID = Convert.ToString(Application("Usuario"))
        Constructor.PacketSize = 4096
        Return Constructor.ConnectionString
    End Function
End Class
