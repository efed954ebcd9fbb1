Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
''' <summary>
''' Builds a sales report for a date range and a center. On first load it reads its settings from
''' the request and looks up the center's host address. It then calls that host's report web
''' service, which copies each returned table into the local database by dropping it, recreating it
''' and bulk-loading the rows. After that it does one of three things: writes a tab-separated file
''' that the download button later streams, exports a Crystal report to PDF and sends the browser to
''' it, or hands the report to the on-page viewer. Between requests, the file's path and name travel
''' in two labels.
''' </summary>
Public Class reporte_especial
    Inherits System.Web.UI.Page
    'Declarando variable
    Public Parametros As New ParameterFields()
    ''' <summary>
    ''' These fields are used only by AgregarParametro. Parametro holds the field currently being
    ''' filled, so later calls with Multiple set to True can append values to it.
    ''' </summary>
    Public Parametro As New ParameterField()
    Public myDiscreteValue As New ParameterDiscreteValue()
    ''' <summary>
    ''' All the work happens on the first request only. The download button's postback skips this
    ''' block and relies on the labels filled here.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' Marks the response as already expired, so the browser fetches a fresh report each
            ' time.
            Response.Expires = 0
            Dim vReporteActivo As String = ""
            Dim Reporte As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim DirectoPDF As String = Request("DirectoPDF")
            Dim DirectoEXCEL As String = Request("DirectoEXCEL")
            Dim DirectoTEXTO As String = Request("DirectoTEXTO")
            Dim TipoPoliza As String = Request("TipoPoliza")
            Dim ConceptoPoliza As String = Request("ConceptoPoliza")
            Dim NumPoliza As Integer
            ' NumPoliza stays 0 when the value is absent. A non-numeric value makes the implicit
            ' conversion throw before any report work starts.
            If Request("NumPoliza") <> "" Then
                NumPoliza = Request("NumPoliza")
            End If
            Dim FechaPoliza As Date
            If Request("FechaPoliza") <> "" Then
                FechaPoliza = Request("FechaPoliza")
            End If
            Dim TipoReporte As Integer = Request("TipoReporte")

            Dim NumEs As Integer = Request("NumEs")
            Dim FechaInicial As Date
            If Request("FechaInicial") <> "" Then
                FechaInicial = Request("FechaInicial")
            End If
            Dim FechaFinal As Date
            If Request("FechaFinal") <> "" Then
                FechaFinal = Request("FechaFinal")
            End If
            Dim NumCentro As Integer
            If Request("NumCentro") <> "" Then
                NumCentro = Request("NumCentro")
            End If
            Dim TipoEmpresa As Integer
            If Request("TipoEmpresa") <> "" Then
                TipoEmpresa = CInt(Request("TipoEmpresa"))
            End If

            ' Case 0 is the general sales breakdown and case 1 is the breakdown by company type.
            ' Any other value loads no report, so the PDF export or viewer below works on an empty
            ' ReportDocument.
            Select Case TipoReporte
                Case 0 'VENTAS'
                    ' Consulta returns an empty string when the center has no row, which leaves
                    ' the service URL without a host.
                    Dim IP As String = Consulta("IPClientes", "Select IPClientes From TCentrosSelvoto Where NumCentro = " & NumCentro.ToString)
                    ' A bound of 2 gives three elements (0 to 2), one per stored-procedure
                    ' parameter sent to the service.
                    Dim ParametrosWS(2) As Parametros
                    ParametrosWS(0) = New Parametros
                    ParametrosWS(0).Nombre = "FechaInicial"
                    ParametrosWS(0).Valor = FechaInicial
                    ParametrosWS(0).Tipo = SqlDbType.DateTime
                    ParametrosWS(1) = New Parametros
                    ParametrosWS(1).Nombre = "FechaFinal"
                    ParametrosWS(1).Valor = FechaFinal
                    ParametrosWS(1).Tipo = SqlDbType.DateTime
                    ParametrosWS(2) = New Parametros
                    ParametrosWS(2).Nombre = "NumEs"
                    ParametrosWS(2).Valor = NumEs
                    ParametrosWS(2).Tipo = SqlDbType.Int
                    Dim UrlWS As String = "http://" & IP.Trim & "/centro/ws/WS_ReportesPersonalizados.asmx"
                    ' Runs before either output branch. Local tables are replaced only when the
                    ' service answers "OK". The returned text is not checked here, so the report
                    ' goes ahead on whatever tables already exist.
                    ConsumirWSReportePersonalizado(UrlWS, "RPVentasGeneral", ParametrosWS)
                    ' Both flags produce the same tab-separated content. Only the extension
                    ' differs, with Excel taking priority.
                    If DirectoEXCEL = "1" Or DirectoTEXTO = "1" Then
                        Dim myReporte As New ClassReporteEspecial
                        ' The suffix is the first three characters of a random number. For
                        ' example, Rnd 0.4321 gives Int(43210) = 43210, which becomes "432". Rnd
                        ' values below 0.001 yield fewer than three digits.
                        Dim vArchivo As String = (Server.MapPath("/privivan/temporales/") & "VentasGeneral_" & FechaPoliza.ToShortDateString.Replace("/", "") & "_" & Left(Int(Rnd() * 100000), 3) & If(DirectoEXCEL = "1", ".xls", ".txt"))
                        ' Only the first table of the dataset is written. The helper also fills
                        ' the labels that btnDescargaArchivo_Click reads.
                        DataTableATextoTabulado(myReporte.REP_VentasDesglosadoEXCEL(FechaInicial, FechaFinal, TipoPoliza, NumPoliza, ConceptoPoliza, FechaPoliza).Tables(0), vArchivo)
                    Else
                        Reporte.Load(Server.MapPath("/privivan/reportespersonalizados/RPVentasDesglosado.rpt"))
                        ' vReporteActivo is later used as the viewer's file name and in the error
                        ' message.
                        vReporteActivo = "RPVentasDesglosado.rpt"

                        ' Each Crystal parameter gets its own ParameterValues holding a single
                        ' discrete value. That is why both objects are recreated before every
                        ' parameter instead of reused.
                        Dim Pvs As ParameterValues = New ParameterValues
                        Dim Pd As ParameterDiscreteValue = New ParameterDiscreteValue()

                        Pd.Value = FechaInicial
                        Pvs.Add(Pd)
                        Reporte.ParameterFields("@FechaInicial").CurrentValues = Pvs

                        Pvs = New ParameterValues
                        Pd = New ParameterDiscreteValue()

                        Pd.Value = FechaFinal
                        Pvs.Add(Pd)
                        Reporte.ParameterFields("@FechaFinal").CurrentValues = Pvs
                    End If
                Case 1 'VENTAS'
                    Dim IP As String = Consulta("IPClientes", "Select IPClientes From TCentrosSelvoto Where NumCentro = " & NumCentro.ToString)
                    Dim ParametrosWS(2) As Parametros
                    ParametrosWS(0) = New Parametros
                    ParametrosWS(0).Nombre = "FechaInicial"
                    ParametrosWS(0).Valor = FechaInicial
                    ParametrosWS(0).Tipo = SqlDbType.DateTime
                    ParametrosWS(1) = New Parametros
                    ParametrosWS(1).Nombre = "FechaFinal"
                    ParametrosWS(1).Valor = FechaFinal
                    ParametrosWS(1).Tipo = SqlDbType.DateTime
                    ParametrosWS(2) = New Parametros
                    ParametrosWS(2).Nombre = "NumEs"
                    ParametrosWS(2).Valor = NumEs
                    ParametrosWS(2).Tipo = SqlDbType.Int
                    Dim UrlWS As String = "http://" & IP.Trim & "/centro/ws/WS_ReportesPersonalizados.asmx"
                    ConsumirWSReportePersonalizado(UrlWS, "RPVentasGeneral", ParametrosWS)

                    If DirectoEXCEL = "1" Or DirectoTEXTO = "1" Then
                        Dim myReporte As New ClassReporteEspecial
                        ' Unlike case 0, slashes in the date become "-" and there is no underscore
                        ' after the prefix.
                        Dim vArchivo As String = (Server.MapPath("/privivan/temporales/") & "VentasEmpresas" & FechaPoliza.ToShortDateString.Replace("/", "-") & "_" & Left(Int(Rnd() * 100000), 3) & If(DirectoEXCEL = "1", ".xls", ".txt"))
                        DataTableATextoTabulado(myReporte.REP_VentasDesglosadoEmpresasEXCEL(FechaInicial, FechaFinal, TipoEmpresa, TipoPoliza, NumPoliza, ConceptoPoliza, FechaPoliza).Tables(0), vArchivo)
                    Else
                        Reporte.Load(Server.MapPath("/privivan/reportespersonalizados/RPVentasDesglosadoEmpresas.rpt"))
                        vReporteActivo = "RPVentasDesglosadoEmpresas.rpt"

                        Dim Pvs As ParameterValues = New ParameterValues
                        Dim Pd As ParameterDiscreteValue = New ParameterDiscreteValue()

                        Pd.Value = FechaInicial
                        Pvs.Add(Pd)
                        Reporte.ParameterFields("@FechaInicial").CurrentValues = Pvs

                        Pvs = New ParameterValues
                        Pd = New ParameterDiscreteValue()

                        Pd.Value = FechaFinal
                        Pvs.Add(Pd)
                        Reporte.ParameterFields("@FechaFinal").CurrentValues = Pvs

                        Pvs = New ParameterValues
                        Pd = New ParameterDiscreteValue()

                        ' Zero is passed through unchanged and every other type is shifted up by
                        ' one. For example, TipoEmpresa 1 sends 2 and TipoEmpresa 2 sends 3.
                        If TipoEmpresa = 0 Then
                            Pd.Value = 0
                        Else
                            Pd.Value = TipoEmpresa + 1
                        End If
                        Pvs.Add(Pd)
                        Reporte.ParameterFields("@TipoVenta").CurrentValues = Pvs
                    End If
            End Select
            Try
                If DirectoPDF = "1" Then
                    ' A GUID name keeps exports from concurrent requests from overwriting each
                    ' other in the temporary folder.
                    Dim vArchivoPDF As String = "ReportePersonalizado_" & Guid.NewGuid().ToString("N") & ".pdf"
                    Reporte.ExportToDisk(ExportFormatType.PortableDocFormat, Server.MapPath("/privivan/temporales/") + vArchivoPDF)
                    Reporte.Close()
                    ' Setting Reporte to Nothing stops the Finally block from closing it a second
                    ' time.
                    Reporte = Nothing
                    ' The browser is redirected by a script written into the label, not by a
                    ' server redirect.
                    lblEjecutar.Text = "<script>location='/privivan/temporales/" & vArchivoPDF & "';</script>"
                ElseIf DirectoEXCEL = "0" And DirectoTEXTO = "0" Then
                    CrystalReportSource1.Report.FileName = vReporteActivo

                    CrystalReportViewer1.DataBind()
                    CrystalReportViewer1.ParameterFieldInfo = Reporte.ParameterFields
                    ' The viewer reads these parameters when it renders: the report is closed at Unload.
                    Dim Visto As ReportDocument = Reporte
                    ' The viewer reads the parameters after this method returns, so closing is
                    ' deferred to Unload. Setting Reporte to Nothing keeps Finally from closing it
                    ' early.
                    AddHandler Me.Unload, Sub() Visto.Close()
                    Reporte = Nothing
                Else
                    pnlDescargaExcel.Visible = True
                End If
            Catch ex As Exception
                ' Lists every parameter the loaded report declares, separated by commas, after the
                ' exception message.
                lblEjecutar.Text = ex.Message & "<br />" & "El reporte " & vReporteActivo & " requiere los parametros:"
                For i = 0 To Reporte.ParameterFields.Count - 1
                    If i > 0 Then
                        lblEjecutar.Text += ", "
                    End If
                    lblEjecutar.Text += Reporte.ParameterFields(i).Name.Trim
                Next
                lblEjecutar.ForeColor = Drawing.Color.Red
                lblEjecutar.Font.Bold = True
            Finally
                ' Closes the document on the paths that did not hand it to the viewer or already
                ' close it.
                If Reporte IsNot Nothing Then
                    Reporte.Close()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes each row as one line in which every value is followed by a tab, including the last,
    ''' and a null becomes an empty field. For example, the row (5, null, "A") gives "5", tab, tab,
    ''' "A", tab.
    ''' </summary>
    Public Sub DataTableATextoTabulado(ByVal pDataTable As DataTable, ByVal vFileName As String)
        Dim vNombreArchivo As String

        ' Opens file number 1 for output, which replaces any existing file. The record length of
        ' -1 keeps the default.
        FileOpen(1, vFileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        Dim rCell As DataColumn
        Dim rRow As DataRow
        Dim sLine As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0
        For Each rRow In pDataTable.Rows
            i = 0
            sLine = ""
            For Each rCell In pDataTable.Columns
                If Not (IsDBNull(rRow(i))) Then
                    sLine += CStr(rRow(i)) + vbTab
                Else
                    sLine += vbTab
                End If
                i = i + 1
            Next
            PrintLine(1, sLine)
            j += 1
        Next

        FileClose(1)
        ' The full path is kept for reading the file and the bare name is kept for the download
        ' header. Both are stored in labels so they survive until the button's postback.
        vNombreArchivo = Path.GetFileName(vFileName)
        lblArchivoTXT.Text = vFileName
        lblArchivoTXT0.Text = vNombreArchivo
    End Sub

    ''' <summary>
    ''' Returns the earliest start or latest end among a shift cut's detail rows, depending on
    ''' Inicial. If anything fails after the connection opens, the error is swallowed and the preset
    ''' value of FechaV is returned.
    ''' </summary>
    Protected Function FechaCorte(ByVal NumCorteTurno As Integer, ByVal Inicial As Boolean) As Date
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim Command As New SqlClient.SqlCommand
        Dim Consultar As String = ""
        Dim Conexion1 As String = CStr(Application("Conexion"))
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim FechaV As New Date(1979, 1, 28)
        Try
            Conexion = New SqlClient.SqlConnection(Conexion1)
            Conexion.Open()
            Command.Connection = Conexion
        Catch
            ' Response.Redirect ends the current request, so nothing below runs when the
            ' connection cannot open.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            'SE SELECCIONA EL MIN DE LAS FECHAS INICIALES Y EL MAX DE LAS FECHAS FINALES
            Consultar = "Select Min(FechaInicial) as FechaInicial, MAX(FechaFinal) as FechaFinal From TCortesTurnoDetallesDesp Where NumCorteTurno = " & NumCorteTurno.ToString()
            Command.CommandTimeout = Variables.TimeOutCommand
            Command.CommandText = Consultar
            Reader = Command.ExecuteReader()
            ' MIN and MAX always return one row. When no details match, the values are DBNull, the
            ' assignment to Date throws, and the catch leaves the preset date in place.
            If Reader.Read() = True Then
                If Inicial = True Then
                    FechaV = Reader.Item("FechaInicial")
                Else
                    FechaV = Reader.Item("FechaFinal")
                End If
            End If
        Catch ex As Exception
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        FechaCorte = FechaV
    End Function

    ''' <summary>
    ''' Runs any query and returns the named column of its first row as text, or an empty string
    ''' when there are no rows. Query errors are rethrown to the caller after the connection is
    ''' closed.
    ''' </summary>
    Protected Function Consulta(ByVal Campo As String, ByVal Sql As String) As String
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim Command As New SqlClient.SqlCommand
        Dim Consultar As String = ""
        Dim Conexion1 As String = CStr(Application("Conexion"))
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Try
            Conexion = New SqlClient.SqlConnection(Conexion1)
            Conexion.Open()
            Command.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Command.CommandTimeout = Variables.TimeOutCommand
            Command.CommandText = Sql
            Consulta = ""
            Reader = Command.ExecuteReader()
            If Reader.Read() = True Then
                Consulta = Reader.Item(Campo).ToString
            End If
        Catch ex As Exception
            Throw
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Asks the remote service to run Procedimiento with the given parameters. Only when it answers
    ''' "OK" does each returned table replace the same-named local table. Returns the service's
    ''' answer text.
    ''' </summary>
    Protected Function ConsumirWSReportePersonalizado(ByVal UrlWS As String, ByVal Procedimiento As String, ByVal Parametros As Parametros()) As String
        Dim WS As New WS_ReportesPersonalizados_
        WS.Url = UrlWS.Trim
        Dim myRespuestaWS As RespuestaWS = WS.ReportePersonalizado(Procedimiento, Parametros, "<REPORTS_SERVICE_KEY>")

        If myRespuestaWS.Respuesta = "OK" Then
            'Preparando conexion con la BD
            Dim ConexionSQL As SqlConnection = Nothing
            Dim CommandSQL As New SqlCommand
            Dim RDatos As SqlDataReader = Nothing
            Dim Cadena As String = ""
            Dim ConexionString As String = Application("Conexion")

            Try
                ConexionSQL = New SqlConnection(ConexionString)
                ConexionSQL.Open()
                CommandSQL.Connection = ConexionSQL

            Catch

                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Dim myDatatable As DataTable
            Try
            For Each myDatatable In myRespuestaWS.DS.Tables
                Using bulkCopy As New SqlBulkCopy(ConexionSQL)
                    Try
                        CommandSQL.CommandTimeout = Variables.TimeOutCommand
                        ' Errors from the drop are ignored, so a table that does not exist yet
                        ' causes no failure.
                        CommandSQL.CommandText = "Drop table dbo.[" & myDatatable.TableName.Replace("]", "]]") & "]"
                        CommandSQL.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                    Try
                        Dim Tipo As SqlDbType
                        ' Column names and the table name have "]" doubled, so they stay valid
                        ' inside bracketed identifiers.
                        Cadena = "CREATE TABLE [dbo].[" + myDatatable.TableName.Replace("]", "]]") + "]( "
                        For i = 0 To myDatatable.Columns.Count - 1
                            If i > 0 Then
                                Cadena = Cadena + ","
                            End If
                            Cadena += "[" & myDatatable.Columns(i).ColumnName.Replace("]", "]]") & "] "

                            ' Funciones.GetDBType maps the column's .NET type to a SQL type name,
                            ' which is written in brackets after the column.
                            Tipo = Funciones.GetDBType(myDatatable.Columns(i).DataType)
                            Cadena += "[" & Tipo.ToString & "] "
                            If Tipo = SqlDbType.VarChar Then

                                ' The varchar width is the longest text in the column, with a
                                ' minimum of 1. Null values count as length 0. For example, "ab",
                                ' "abcd" and null give VarChar(4).
                                Dim MaxLongitudTexto As Integer = 1
                                For f = 0 To myDatatable.Rows.Count - 1
                                    If myDatatable.Rows(f).Item(i).ToString.Length > MaxLongitudTexto Then
                                        MaxLongitudTexto = myDatatable.Rows(f).Item(i).ToString.Length
                                    End If
                                Next
                                Cadena += "(" & MaxLongitudTexto.ToString & ") "
                            End If
                        Next
                        Cadena += ")"


                        CommandSQL.CommandTimeout = Variables.TimeOutCommand
                        CommandSQL.CommandText = Cadena
                        CommandSQL.ExecuteNonQuery()
                    Catch ex As Exception
                        Throw
                    End Try
                    ' With no column mappings set, SqlBulkCopy matches columns by position, which
                    ' lines up because the table was just created in the DataTable's column order.
                    bulkCopy.DestinationTableName = "dbo." & myDatatable.TableName

                    Try
                        bulkCopy.WriteToServer(myDatatable)
                    Catch ex As Exception
                        Dim MensajeProblemas As String = ex.Message
                        Throw
                    End Try
                End Using
            Next
            Finally
                ' Closes the connection even when a create or bulk load is rethrown, so a failed
                ' table leaves the ones before it already loaded.
                If ConexionSQL IsNot Nothing Then
                    ConexionSQL.Close()
                End If
            End Try
        End If
        Return myRespuestaWS.Respuesta
    End Function

    ''' <summary>
    ''' Passing Multiple as False starts a new named field and adds it to Parametros. Passing True
    ''' appends another value to the field started by the previous False call, so the first value
    ''' for each name must use False.
    ''' </summary>
    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Multiple = False Then
            Me.Parametro = New ParameterField()
            Me.Parametro.ParameterFieldName = NombreParametro
        End If
        Me.myDiscreteValue = New ParameterDiscreteValue()
        Me.myDiscreteValue.Value = Valor

        Me.Parametro.CurrentValues.Add(Me.myDiscreteValue)
        If Multiple = False Then
            Me.Parametros.Add(Me.Parametro)
        End If

    End Sub

    ''' <summary>
    ''' Streams the file saved by DataTableATextoTabulado, using the path and name kept in the
    ''' labels across the postback.
    ''' </summary>
    Protected Sub btnDescargaArchivo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDescargaArchivo.Click
        Dim vPath As String = Me.lblArchivoTXT.Text
        Dim vNombreArchivo As String = Me.lblArchivoTXT0.Text
        Response.Clear()
        Response.ContentType = "application/octet-stream"
        Response.AddHeader("Content-Disposition", "attachment; filename=" & vNombreArchivo)
        Response.Flush()
        Response.WriteFile(vPath)
        ' Ends the response so no page markup follows the file bytes.
        Response.End()
    End Sub
End Class
