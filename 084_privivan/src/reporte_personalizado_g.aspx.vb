' Builds a chart report as a PDF for a report format chosen by the request's TipoReporte value.
' LlenarReporte first reads the format's stored procedure name and title from the database behind
' Application("Conexion"). It then reconnects to the session's catalog, drops the TMovsReportes
' and TMovsReportesSuma tables, and runs that procedure with values taken from the request. It
' reads x/y rows from TMovsReportes into a DataSet and hands it to LlenarCR, which binds the data
' to a Crystal Reports file and exports a PDF. Any failure redirects to Application("PaginaError")
' with back/err codes and the error text.
Imports System.Web
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Class reportes_reportespersonalizados_reporte_personalizado_g
    Inherits System.Web.UI.Page

    Public Parametros As New ParameterFields
    Public Parametro As New ParameterField
    Public myDiscreteValue As New ParameterDiscreteValue
    ''' <summary>
    ''' A field initializer, so each page instance, and thus each request, gets a new name. The "N"
    ''' format gives 32 hex digits with no hyphens, so the name is "Reporte_Personalizado_G_" plus
    ''' 32 characters plus ".pdf".
    ''' </summary>
    Protected NombrePDF As String = "Reporte_Personalizado_G_" & Guid.NewGuid().ToString("N") & ".pdf"

    Private Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        ' The report is built and exported only on the first request; a postback exports nothing, so
        ' its object tag names a PDF that was never written.
        If Not Page.IsPostBack Then
            LlenarReporte("Grid")
        End If

    End Sub

    ''' <summary>
    ''' Uses one SqlCommand across two connections, so its parameters are cleared after each use.
    ''' </summary>
    Protected Sub LlenarReporte(ByVal Target As String)

        Dim MyCommand As New SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim dr As SqlDataReader = Nothing
        Dim Querys As ArrayList


        Dim Valores As ArrayList
        Dim sSQL As String = ""

        Dim ConexionDirecta As String = Application("Conexion")
        Dim Procedimiento As String = ""
        Dim TipoReporte As String = ""
        Dim i As Integer

        Valores = New ArrayList
        Querys = New ArrayList

        Try
            Conn = New SqlConnection(ConexionDirecta)
            Conn.Open()
            MyCommand.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Only the first row is read, and the return of dr.Read is not checked. An unknown
            ' format number makes dr("TipoReporte") throw, which leads to the err=-2 redirect.
            sSQL = "Select TipoReporte, Procedimiento, Descripcion, SQL1 = isnull(SQL1, 0), SQL2 = isnull(SQL2, 0) From TFormatosReportes Where NumFormatoReporte = @NumFormatoReporte"
            MyCommand.CommandTimeout = Variables.TimeOutCommand
            MyCommand.CommandText = sSQL
            ' If TipoReporte is absent, Request returns Nothing and ToString throws, which also
            ' ends in the err=-2 redirect.
            MyCommand.Parameters.AddWithValue("@NumFormatoReporte", Request("TipoReporte").ToString)
            dr = MyCommand.ExecuteReader()
            dr.Read()
            TipoReporte = Trim(dr("TipoReporte"))
            Procedimiento = Trim(dr("Procedimiento"))
            lblTitulo.Text = Trim(dr("Descripcion"))
            dr.Close()
            ' Without this, @NumFormatoReporte would still be attached when the procedure call
            ' runs on the second connection.
            MyCommand.Parameters.Clear()
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-2&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try
        Conn.Close()
        Conn = Nothing

        ' The server and credentials come from the application, but the catalog comes from
        ' Session("BD"). Each session's chosen database therefore receives the drop and the
        ' procedure call.
        ConexionDirecta = "data source=" + Application("Servidor") + _
                                ";initial catalog=" + Session("BD") + _
                                ";persist security info=True;password=" + _
                                Application("Password") + ";user id=" + _
                                Application("Usuario") + ";packet size=4096"

        Try
            Conn = New SqlConnection(ConexionDirecta)
            Conn.Open()
            MyCommand.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Dropping the tables first means the later "Select * From dbo.TMovsReportes" succeeds
            ' only if the procedure recreates that table. Otherwise the read fails with err=-3.
            sSQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportes]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                " Drop Table [dbo].[TMovsReportes] " & _
                " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesSuma]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                " Drop Table [dbo].[TMovsReportesSuma]"
            MyCommand.CommandTimeout = Variables.TimeOutCommand
            MyCommand.CommandText = sSQL
            MyCommand.ExecuteNonQuery()

            ' Both statements go in one batch, so day-month-year date parsing applies to the
            ' procedure's string arguments.
            sSQL = "Set Dateformat dmy " & _
                   "Exec dbo." & Procedimiento

            ' ParametrosSQL is a comma list of request field names, and the values become
            ' positional arguments. For example, "desde,hasta" yields "Exec dbo.Proc @p0 , @p1 ",
            ' with @p0 = Request("desde") and @p1 = Request("hasta"). A field missing from the
            ' request is passed as "".
            If Session("ParametrosSQL").ToString.Trim <> "" Then
                Dim ListaParametros As Array = Session("ParametrosSQL").ToString.Trim.Split(",")

                For i = 0 To UBound(ListaParametros)
                    If i = 0 Then
                        sSQL = sSQL & " @p" & i & " "
                    Else
                        sSQL = sSQL & ", @p" & i & " "
                    End If
                    MyCommand.Parameters.AddWithValue("@p" & i, If(Request(ListaParametros(i)), ""))
                Next
            End If

            MyCommand.CommandTimeout = Variables.TimeOutCommand
            MyCommand.CommandText = sSQL
            MyCommand.ExecuteNonQuery()
            MyCommand.Parameters.Clear()
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-3&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            dr.Close()
        End Try

        Try
            sSQL = "Select * From dbo.TMovsReportes"

            MyCommand.CommandTimeout = Variables.TimeOutCommand
            MyCommand.CommandText = sSQL
            dr = MyCommand.ExecuteReader

            ' Column x is typed String and y is typed Double. Values from the reader are converted
            ' on assignment, so a non-numeric y throws and leads to err=-3.
            Dim DT As New DataTable("TMovsReportes")
            Dim DR2 As DataRow = Nothing
            Dim DS As New DataSet("Grafico")

            DT.Columns.Add(New DataColumn("x", GetType(String)))
            DT.Columns.Add(New DataColumn("y", GetType(Double)))

            ' An empty result still yields a one-table DataSet with zero rows, and the report is
            ' still exported.
            While dr.Read
                DR2 = DT.NewRow()
                DR2(0) = dr("x")
                DR2(1) = dr("y")
                DT.Rows.Add(DR2)
            End While

            DS.Tables.Add(DT)

            ' Runs while the reader and connection are still open; both are closed after the PDF
            ' is written.
            LlenarCR(DS)
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-3&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            dr.Close()
        End Try

        Conn.Close()
        Conn = Nothing

    End Sub

    Protected Sub LlenarCR(ByVal DS As DataSet)

        ' Makes the response expire at once, together with NoCache from Page_Load.
        Response.Expires = 0

        Dim MyReport As ReportDocument
        Dim RutaRPT As String = ""

        RutaRPT = "Reporte_Personalizado_G.rpt"

        MyReport = New ReportDocument
        Try
        ' The virtual path is fixed, so the application must live under /privivan.
        MyReport.Load(Server.MapPath("/privivan/reportes/reportespersonalizados/" & RutaRPT))
        MyReport.SetDataSource(DS)

        ' The page's object tag loads /privivan/temporales/ & NombrePDF, a name of this request
        ' only, so two users' reports never share a file.
        MyReport.ExportToDisk(ExportFormatType.PortableDocFormat, Server.MapPath(Application("FolderFacturas")) & "\" & NombrePDF)

        Finally
            ' Releases the report even when Load, SetDataSource or export throws. The exception
            ' then reaches LlenarReporte's Catch, which redirects with err=-3.
            MyReport.Close()
        End Try
        MyReport = Nothing

    End Sub


End Class
