' Shows up to 200 log entries, joined with user nicknames, for a date-time window, optionally
' filtered by description text and by entries whose user number is 0. On the first load and on the
' five-minute button the window is set to the last five minutes. The checkbox and the "all" button
' reload using the current inputs. Cargar builds parameterized SQL and hands it to DoDataBind,
' which connects through the application-level connection string, fills the grid, and reports the
' row count or the error in lblErrores.
Imports System.Data.SqlClient
Imports System.Drawing

Partial Public Class comunes_bitacora
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ****** Código para cargar información en la página.
        lblErrores.Text = ""
        ' Only the first request sets the defaults, so postbacks keep whatever the user has
        ' edited.
        If Not Page.IsPostBack Then
            CincoMinutos()
        End If
    End Sub

    ' Runs the query and shows its result in the grid
    Protected Sub DoDataBind(ByVal Sql As String)
        DoDataBind(Sql, New SqlParameter() {})
    End Sub

    Private Sub DoDataBind(ByVal Sql As String, ByVal Parametros() As SqlParameter)
        Dim DAdapter As SqlDataAdapter
        Dim cmd As SqlCommand
        Dim DConnection As SqlConnection = Nothing
        cmd = New SqlCommand()
        DAdapter = Nothing
        Dim DsDatos As DataSet
        Dim connString As String = CStr(Application("Conexion"))

        Try
            DConnection = New SqlConnection(connString)
            DConnection.Open()
        Catch
            lblErrores.Text = "No se pudo Conectar a la Base de Datos<br />" & Err.Description
            ' Returning here skips the Close at the end of the method, which would otherwise run
            ' on a connection that never opened.
            Return
        End Try

        Try
            cmd.Connection = DConnection
            cmd.CommandText = Sql
            cmd.Parameters.AddRange(Parametros)
            DAdapter = New SqlDataAdapter(cmd)
            DsDatos = New DataSet
            DAdapter.Fill(DsDatos, "TablaSQL")

            GResultados.DataSource = DsDatos.Tables("TablaSQL").DefaultView
            GResultados.DataBind()

            ' Drawing the label in black resets a red colour left over from an earlier failed run.
            lblErrores.Text = DsDatos.Tables("TablaSQL").Rows.Count.ToString & " row(s) affected"
            lblErrores.ForeColor = Color.Black
            GResultados.Visible = True

            ' The query was a select
        Catch ex As SqlException
            ' The server rejected or timed out the query; show its error.
            GResultados.Visible = False
            lblErrores.Text = ex.Message
            lblErrores.ForeColor = Color.Red
        Catch
            ' If something other than a server error is thrown, the grid is hidden and the same
            ' text is run again as a non-query.
            ' The parameters added earlier are still attached to the command.
            GResultados.Visible = False

            Try
                cmd.Connection = DConnection
                cmd.CommandTimeout = Variables.TimeOutCommand
                cmd.CommandText = Sql
                ' The number returned by ExecuteNonQuery is the count of affected rows, and it is
                ' appended to the message.
                lblErrores.Text = "The command(s) completed successfully. " & cmd.ExecuteNonQuery.ToString
                lblErrores.ForeColor = Color.Black
                ' The query was not a select and no returning records, like the update sentence
            Catch
                ' The SQL text follows the error message directly, so the failing statement shows
                ' on the page.
                lblErrores.Text = Err.Description & Sql
                lblErrores.ForeColor = Color.Red
            End Try

        End Try

        ' Closes the connection
        DConnection.Close()
        DConnection = Nothing
    End Sub

    Protected Sub BtnCincoMinutos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCincoMinutos.Click
        CincoMinutos()
    End Sub

    Protected Sub CincoMinutos()
        Dim Fin As Date
        Dim Inicio As Date = DateAdd(DateInterval.Minute, -5, Now)
        Fin = Now
        CFechaInicial.Value = Inicio.ToShortDateString
        CFechaFinal.Value = Fin.ToShortDateString

        ' The time is kept as its first two and last two characters, so a short time of "09:37"
        ' becomes "0937". Cargar later passes this text to Fechas.Hora5.
        CHoraInicial.Text = Left(FormatDateTime(Inicio, DateFormat.ShortTime), 2) & Right(FormatDateTime(Inicio, DateFormat.ShortTime), 2)
        CHoraFinal.Text = Left(FormatDateTime(Fin, DateFormat.ShortTime), 2) & Right(FormatDateTime(Fin, DateFormat.ShortTime), 2)

        Cargar()
    End Sub

    Protected Sub chkSoloAutorizaciones_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSoloAutorizaciones.CheckedChanged
        Cargar()
    End Sub

    Protected Sub Cargar()

        Dim sql As String

        ' Set DateFormat dmy makes SQL Server read the string date parameters as day-month-year
        ' when it compares them with Fecha. The description is wrapped in % on both sides, so an
        ' empty box matches every entry.
        sql = "Set DateFormat dmy " & _
        "Select Top 200 Fecha, Descripcion, SobreNombre From TUsuarios inner join TBitacora on TUsuarios.NumUsuario = TBitacora.NumUsuario " & _
        "Where Fecha Between @FechaInicial and @FechaFinal " & _
        "and  Descripcion like '%' + @Descripcion + '%' "
        If chkSoloAutorizaciones.Checked Then
            ' With the box checked, only entries logged under user number 0 are shown.
            sql &= " and TBitacora.NumUsuario = 0 "
        End If
        sql &= "Order by Fecha "

        ' Each date parameter is the date field, then a space, then Hora5 of the matching time
        ' text.
        DoDataBind(sql, New SqlParameter() { _
            New SqlParameter("@FechaInicial", CFechaInicial.Value.ToString & " " & privivan.Fechas.Hora5(CHoraInicial.Text)), _
            New SqlParameter("@FechaFinal", CFechaFinal.Value.ToString & " " & privivan.Fechas.Hora5(CHoraFinal.Text)), _
            New SqlParameter("@Descripcion", txtDescripcion.Text.Trim)})

    End Sub

    Protected Sub BtnTodas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTodas.Click
        Cargar()
    End Sub
End Class
