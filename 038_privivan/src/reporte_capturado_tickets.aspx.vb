Imports System
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic

Partial Class gasolinera_operacion_ventascombustibles_reporte_capturado_tickets
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On each load, builds today's ticket report for the user given by the NumUsuario request
    ''' value: it opens one connection, reads the user's nickname, binds the matching movements to
    ''' the grid, then sums their amounts, reusing the same command and reader variables for each
    ''' query in turn.
    ''' </summary>
    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Adapt As SqlDataAdapter = Nothing
        Dim ds As New DataSet
        Dim MiComando As String = ""
        Dim ConnStr As String = Application("Conexion")
        Dim ex As Exception
        Dim FechaI As String
        Dim FechaF As String
        Dim Usuario As Integer

        ' The period runs from midnight of the current day up to the present second, in
        ' day-month-year form; at 14:05:09 the range is 00:00 to 14:05:09 of today's date.
        FechaI = (Now.ToString("dd-MM-yyyy") + " 00:00")
        FechaF = (Now.ToString("dd-MM-yyyy HH:mm:ss"))
        ' A non-numeric request value fails this Integer conversion, which sits outside any Try
        ' block.
        Usuario = Request("NumUsuario")

        'Conectar con la base de Datos
        Try
            Conn = New SqlConnection(ConnStr)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            ' Response.Redirect ends the request, so nothing below runs once the connection fails;
            ' line breaks are stripped from the error text before it goes into the query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Buscar datos del usuario'
        Try
            MiComando = "Select SobreNombre From TUsuarios Where Numusuario = " + Usuario.ToString()
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = MiComando
            Dr = Cmd.ExecuteReader
            ' When no user matches, reading the column throws and the Catch below sends the user
            ' to the error page.
            Dr.Read()
            LUsuario.Text = Dr.Item("SobreNombre")
            Dr.Close()
        Catch ex
            ' Each Catch closes the reader and connection itself, because the redirect ends the
            ' request before the final Close is reached.
            If Dr IsNot Nothing Then Dr.Close()
            If Conn IsNot Nothing Then Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Buscar datos de los movimientos'
        Try
            ' Set DateFormat dmy makes SQL Server read the dd-MM-yyyy literals as day-month-year;
            ' Convert style 21 cut to Char(16) gives yyyy-mm-dd hh:mi, and each lookup column is a
            ' per-row subquery.
            MiComando = "Set DateFormat dmy Select NumMov, NumMovFact, " _
                + "Fecha = Convert(Char(16), Fecha, 21), " _
                + "FechaFact = Convert(Char(16), FechaFact, 21), " _
                + "Descripcion, Monto, Volumen = Round(Volumen,2), " _
                + "Empresa=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " _
                + "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " _
                + "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " _
                + "Producto=(Select Left(Descripcion,2) From TProductos Where Producto = TMovs.Producto) " _
                + "From TMovs " _
                + "Where Fecha Between '" + FechaI + "' and '" + FechaF + "' and TipoMov = 3 " _
                + " and Cancelado = 0 " _
                + " and NumUsuario = " + Usuario.ToString() _
                + "  Order by FechaFact "
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = MiComando
            Dr = Cmd.ExecuteReader
            ' The reader must be closed after binding, since the next ExecuteReader on this
            ' connection needs it free.
            DatosFactura.DataSource = Dr
            DatosFactura.DataBind()
            Dr.Close()
        Catch
            If Dr IsNot Nothing Then Dr.Close()
            If Conn IsNot Nothing Then Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Uses the same filter as the list so the total matches the rows shown; isnull returns
            ' 0 when no rows match.
            MiComando = "Set DateFormat dmy Select " + vbTab _
                        + "isnull(Sum(Monto), 0) as MontoTotal " _
                        + "From TMovs " _
                        + "Where Fecha Between '" + FechaI + "' and '" + FechaF + "' and TipoMov = 3 " _
                        + " and Cancelado = 0 " _
                        + " and NumUsuario = " + Usuario.ToString()
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = MiComando
            Dr = Cmd.ExecuteReader
            Dr.Read()
            LTotal.Text = Dr.Item("MontoTotal").ToString()
            Dr.Close()
        Catch
            If Dr IsNot Nothing Then Dr.Close()
            If Conn IsNot Nothing Then Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Reached only when every query succeeded.
        Conn.Close()
        Conn = Nothing

        LPeriodo.Text = FechaI & " a " & FechaF
        LFechaEmision.Text = privivan.Fechas.FechaHora(CStr(Now))
        ' Reformats the raw sum read above as currency for the current culture.
        LTotal.Text = FormatCurrency(LTotal.Text)

    End Sub

End Class
