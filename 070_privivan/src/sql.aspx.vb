Imports System.Data.SqlClient
Imports Variables

''' <summary>
''' Page that, once the right password is entered, shows a box where the user types SQL and runs it
''' against the database whose connection string is stored in the application value Conexion.
''' </summary>
Public Class Migrated_sql
    Inherits sql
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente método de marcador de posición
    'No lo elimine ni lo modifique. 
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'No introduzca aquí el código del usuario para inicializar la página. Colóquelo
        'dentro del método Page_Load.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        If CContrasena.Visible Then
            ' The expected password is a fixed prefix followed by the day, month and year with no
            ' zero padding, so day 5 and month 3 add "53" before the four-digit year.
            If (CContrasena.Text = "PASSWORD_PREFIX" + Day(Now).ToString + Month(Now).ToString + Year(Now).ToString) Then

                ' Hiding CContrasena means this check is skipped on any request where the box
                ' stays hidden, so the editor remains open.
                CSQL.Visible = True
                BtnVerificar.Visible = True
                BtnPlay.Visible = True
                CContrasena.Visible = False
                CargarInfo()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the command text "info" and binds its rows to GInfo, then takes the page title from the
    ''' first cell of the first row with "SELVOTO" removed.
    ''' </summary>
    Protected Sub CargarInfo()
        Dim c As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim ConnectionString As String = Application("Conexion")

        Try
            c = New SqlConnection(ConnectionString)
            c.Open()
            cm.Connection = c
        Catch
            ' If the connection fails, the message is shown and the method returns before any
            ' command runs.
            LErrores.Text = "No se pudo Conectar a la Base de Datos<br />" & Err.Description
            Exit Sub
        End Try
        Try
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = "info"
            dr = cm.ExecuteReader()
            GInfo.DataSource = dr
            GInfo.DataBind()
            GInfo.Visible = True
            ' When no rows come back, Items(0) throws; the empty Catch swallows it, so the title
            ' stays as it was.
            title.InnerText = GInfo.Items(0).Cells(0).Text.Replace("SELVOTO", "")

        Catch
        End Try
        ' The connection is closed whether the query succeeded or its error was swallowed.
        c.Close()
        c = Nothing

    End Sub

    ''' <summary>
    ''' Runs the typed SQL inside a transaction that is always rolled back, so this only reports
    ''' whether the batch runs without error.
    ''' </summary>
    Private Sub BtnVerificar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnVerificar.Click
        Dim c As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim tr As SqlTransaction = Nothing
        Dim ConnectionString As String = Application("Conexion")
        GResultados.Visible = False
        Try
            c = New SqlConnection(ConnectionString)
            c.Open()
            tr = c.BeginTransaction()
            cm.Connection = c
            cm.Transaction = tr
        Catch
            LErrores.Text = "No se pudo Conectar a la Base de Datos<br />" & Err.Description
            Exit Sub
        End Try
        Try
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = CSQL.Text
            cm.ExecuteNonQuery()
            LErrores.Text = "The command(s) completed successfully."
            LErrores.ForeColor = Drawing.Color.Black

        Catch
            LErrores.Text = Err.Description
            LErrores.ForeColor = Drawing.Color.Red
        End Try
        Try
            ' Rolling back throws away every change the batch made; the empty Catch covers a
            ' transaction the batch has already ended.
            tr.Rollback()
        Catch
        End Try
        c.Close()
        c = Nothing

    End Sub

    ''' <summary>
    ''' Runs the typed SQL without a transaction, so its changes are kept, and binds any returned
    ''' rows to GResultados.
    ''' </summary>
    Private Sub BtnPlay_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnPlay.Click
        Dim c As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim ConnectionString As String = Application("Conexion")

        Try
            c = New SqlConnection(ConnectionString)
            c.Open()
            cm.Connection = c
        Catch
            LErrores.Text = "No se pudo Conectar a la Base de Datos<br />" & Err.Description
            Exit Sub
        End Try
        Try
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = CSQL.Text
            dr = cm.ExecuteReader()
            GResultados.DataSource = dr
            GResultados.DataBind()
            LErrores.ForeColor = Drawing.Color.Black
            GResultados.Visible = True
            ' RecordsAffected is -1 when no statement changed rows, for example a plain SELECT;
            ' then the bound row count is shown, so 7 returned rows gives "7 row(s) affected".
            If dr.RecordsAffected = -1 Then
                LErrores.Text = GResultados.Items.Count.ToString + " row(s) affected"
            Else
                LErrores.Text = dr.RecordsAffected.ToString + " row(s) affected"
            End If
        Catch
            ' On error, the grid is hidden and the database message is shown in red.
            GResultados.Visible = False
            LErrores.Text = Err.Description
            LErrores.ForeColor = Drawing.Color.Red
        End Try
        c.Close()
        c = Nothing

    End Sub

End Class
