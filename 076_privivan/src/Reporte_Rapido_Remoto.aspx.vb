Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class Reporte_Rapido_Remoto
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Page_Load on every request; the method it calls has an empty body, so no setup
    ''' happens here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
    
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Declared outside the Try so that the later Catch and Finally blocks can close it.
        Dim Conexion As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        ' The connection string is read from application state, which all sessions share.
        Dim CadenaConexion As String = Application("Conexion")

        Try
            Conexion = New SqlConnection(CadenaConexion)
            Conexion.Open()
            Cmd.Connection = Conexion
        Catch ex As Exception
            ' If opening fails, the browser is sent to the error page held in application state,
            ' with the database name, server name and error text in the query string; a
            ' one-argument Response.Redirect ends the response, so the queries below do not run.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Consulta As String = ""
        Dim FechaInicial As String
        Dim FechaFinal As String
        Dim Numempresa As Integer = Request.Item("NumEmpresa")
        FechaInicial = Request.Item("FechaInicial")
        FechaFinal = Request.Item("FechaFinal")
        ' The date parameters are added once and carried by every later CommandText on Cmd; If
        ' replaces a missing request value (Nothing) with an empty string.
        Cmd.Parameters.AddWithValue("@FechaInicial", If(FechaInicial, ""))
        Cmd.Parameters.AddWithValue("@FechaFinal", If(FechaFinal, ""))

        Dim Dr As SqlDataReader = Nothing


        'Datos Empresa ------------------------------------------------------------------------
        Try
            ' Company header. The result of Read is not checked, so when no company matches, Item
            ' throws and the Catch redirects with code 160.
            Consulta = "Select RazonSocial, RFC, Siglas From TEmpresas Where NumEmpresa = " & Numempresa.ToString
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            LRazonSocial.Text = Dr.Item("RazonSocial")
            LSiglas.Text = Dr.Item("Siglas")
            LRFC.Text = Dr.Item("RFC")
            Dr.Close()
            '---------------------------------------------------------------------------------
        Catch
            ' The connection is closed by hand because this block has no Finally.
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=160&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        'Datos Movimientos --------------------------------------------------------------------
        Try
            ' Set DateFormat dmy makes SQL Server read the date strings in day-month-year order.
            ' Each correlated subquery turns a foreign key into a display value, and Factura
            ' appends Str(NumFactura) to the series description. The type filter 0,1,3,7,8,11,12
            ' is exactly the union of the charge, credit and sales sets summed below.
            Consulta = "Set DateFormat dmy " & _
                        " Select NumMov, Fecha, Descripcion, Volumen, Monto, Saldo, " & _
                               "Conductor = (Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " & _
                               "Vehiculo  = (Select Placas      From TVehiculos   Where NumVehiculo  = TMovs.NumVehiculo ), " & _
                               "TM        = (Select Iniciales   From TTipoMov     Where TipoMov      = TMovs.TipoMov     ), " & _
                               "Factura   = (Select Descripcion From TSeriesFact  Where NumSerie     = TMovs.NumSerie    )+Str(NumFactura), " & _
                               "Prod      = (Select SubString(Descripcion,1,2) From TProductos Where Producto = TMovs.Producto)  " & _
                            "From TMovs " & _
                            "Where TipoMov in (0,1,3,7,8,11,12) and  " & _
                                "Fecha Between @FechaInicial and @FechaFinal and " & _
                                "NumEmpresa =" & Numempresa.ToString & _
                            " Order by Fecha"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()

            ' The grid binds straight to the open reader and consumes it during DataBind, before
            ' the Finally closes it.
            DatosMovimientos.DataSource = Dr
            DatosMovimientos.DataBind()
            '---------------------------------------------------------------------------------

        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            ' Closes the reader whether binding succeeded or not, so the next ExecuteReader on
            ' this connection can run.
            Dr.Close()
        End Try

        'Datos Saldo Inicial --------------------------------------------------------------------
        Dim Saldo As Double
        Try
            ' Sorted by Fecha ascending, Top 1 returns the SaldoAnt of the earliest movement in
            ' the range, which is the balance before the period starts.
            Consulta = "Set DateFormat dmy " & _
                       "Select Top 1 SaldoAnt From TMovs " & _
                                  "Where TipoMov in (0,1,3,7,8,11,12) and Fecha Between @FechaInicial and @FechaFinal and " & _
                                  "NumEmpresa = " & Numempresa.ToString & " Order by Fecha"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            Saldo = Dr.Item("SaldoAnt")
            LSaldoInicial.Text = FormatCurrency(Saldo.ToString)
            '---------------------------------------------------------------------------------
        Catch
            ' With no movements in the range, Read returns False and Item throws, so the label
            ' shows zero instead of redirecting.
            Saldo = 0
            LSaldoInicial.Text = FormatCurrency(Saldo.ToString)
        Finally
            Dr.Close()
        End Try


        'Datos Saldo Final -------------------------------------------------------------------
        Dim SaldoFin As Double
        Try
            ' Mirrors the opening balance with a descending sort, taking Saldo from the latest
            ' movement in the range.
            Consulta = "Set DateFormat dmy " & _
                       "Select Top 1 Saldo From TMovs " & _
                                  "Where TipoMov in (0,1,3,7,8,11,12) and Fecha Between @FechaInicial and @FechaFinal and " & _
                                  "NumEmpresa = " & Numempresa.ToString & " Order by Fecha desc"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            SaldoFin = Dr.Item("Saldo")
            LSaldoFinal.Text = FormatCurrency(SaldoFin.ToString)
            '---------------------------------------------------------------------------------
        Catch
            SaldoFin = 0
            LSaldoFinal.Text = FormatCurrency(SaldoFin.ToString)
        Finally
            Dr.Close()
        End Try


        'Datos Cargos --------------------------------------------------------------------
        Dim Cargos As Double
        Try
            ' Charges sum types 1, 8 and 12. With no matching rows Sum yields NULL, assigning
            ' DBNull to a Double throws, and the Catch shows zero.
            Consulta = "Set DateFormat dmy " & _
                    "Select Sum(Monto) as Cargos From TMovs " & _
                        "Where TipoMov in (1,8,12) and Fecha Between @FechaInicial" & _
                                " and @FechaFinal and NumEmpresa = " & Numempresa.ToString
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            Cargos = Dr.Item("Cargos")
            LCargos.Text = FormatCurrency(Cargos.ToString)
            '---------------------------------------------------------------------------------
        Catch
            Cargos = 0
            LCargos.Text = FormatCurrency(Cargos.ToString)
        Finally
            Dr.Close()
        End Try


        'Datos Abonos --------------------------------------------------------------------
        Dim Abonos As Double
        Try
            ' Credits sum types 0, 7 and 11, with the same NULL-to-zero handling through the
            ' Catch.
            Consulta = "Set DateFormat dmy " & _
                    "Select Sum(Monto) as Abonos From TMovs " & _
                        "Where TipoMov in (0,7,11) and Fecha Between @FechaInicial" & _
                                " and @FechaFinal and NumEmpresa = " & Numempresa.ToString
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            Abonos = Dr.Item("Abonos")
            LAbonos.Text = FormatCurrency(Abonos.ToString)
            '---------------------------------------------------------------------------------
        Catch
            Abonos = 0
            LAbonos.Text = FormatCurrency(Abonos.ToString)
        Finally
            Dr.Close()
        End Try


        'Datos Ventas --------------------------------------------------------------------
        Dim Ventas As Double
        Try
            Consulta = "Set DateFormat dmy " & _
                    "Select Sum(Monto) as Ventas From TMovs " & _
                        "Where TipoMov in (3) and Fecha Between @FechaInicial" & _
                                " and @FechaFinal and NumEmpresa = " & Numempresa.ToString
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            ' Sales test for DBNull directly, so an empty period leaves Ventas at its default 0
            ' without reaching this Catch, which redirects to the error page.
            If Not IsDBNull(Dr.Item("Ventas")) Then Ventas = Dr.Item("Ventas")
            LVentas.Text = FormatCurrency(Ventas.ToString)
            '---------------------------------------------------------------------------------
        Catch
            Ventas = 0
            LVentas.Text = FormatCurrency(Ventas.ToString)
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            Dr.Close()
            ' On the success path the connection is closed only here, so any query added after
            ' this block has to run before this close.
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' Consumption is sales plus charges; for example, Ventas 1500 and Cargos 200 give 1700.
        LConsumos.Text = FormatCurrency(Ventas + Cargos)

        ' Net movement is credits minus consumption; with Abonos 2000 and the figures above, 2000
        ' − 1500 − 200 = 300.
        LMovimientos.Text = FormatCurrency(Abonos - Ventas - Cargos)

        ' The period is built from the raw request strings, and the issue date comes from the
        ' server clock at render time.
        LPeriodo.Text = Fechas.FechaHora(FechaInicial) & " a " & Fechas.FechaHora(FechaFinal)
        LFechaEmision.Text = Fechas.FechaHora(Now)

    End Sub

End Class
