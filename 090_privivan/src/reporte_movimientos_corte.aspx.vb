' Builds a one-page report for a single shift cut and dispatcher, whose numbers come from the
' request. Page_Load opens one connection and reuses one command for four queries in a fixed
' order: header data, company sales, ticket sales, then the movement grid. Each step fills its own
' labels or grid. A failure at any step closes what is open and redirects to the error page named
' in Application state, with the error text.
Imports System.Data.SqlClient

Public Class gasolinera_administracion_corteturno_reporte_movimientos_corte
    Inherits System.Web.UI.Page

    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LDescripcion As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LFecha As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LNombre As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LFechaIni As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSobreNombre As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LFechaFin As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVentasBasadasTicket As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVentasEmpresas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DatosFactura As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.Load
        Dim Cn As SqlConnection = Nothing
        Dim CmdCmd As New SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim Adp As SqlDataAdapter = Nothing
        Dim Ds As New DataSet
        Dim Consulta As String = ""
        Dim i As Integer
        Dim CadenaConexion As String
        Dim NumCorteTurno As Integer
        Dim NumDespachador As Integer

        CadenaConexion = Application("Conexion")

        ' Both values are assigned to Integer variables, so the text spliced into every query
        ' below is always a plain number. A non-numeric value fails here, outside any Try.
        NumCorteTurno = Request("NumCorteTurno")
        NumDespachador = Request("NumDespachador")

        Try
            Cn = New SqlConnection(CadenaConexion)
            Cn.Open()
            CmdCmd.Connection = Cn
        Catch
            ' Response.Redirect ends the request at this point, so the queries below never run on
            ' a closed or missing connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            ' Rows are grouped by description, name and nickname, so one row is expected per cut
            ' and dispatcher. Style 21 cut to 16 characters yields "yyyy-mm-dd hh:mi". Max and Min
            ' merge the dates across all matching detail rows.
            Consulta = "Select 	Descripcion, " &
                "Fecha = Convert(Char(16), Max(Fecha), 21), " &
                "Nombre, " &
                "SobreNombre, " &
                "FechaInicial = Min(FechaInicial), " &
                "FechaFinal = Max(FechaFinal), " &
                "ISNULL(Sum(R), 0) as RAS, " &
                "ISNULL(Count(*), 0) as Cuantos " &
                "From TCortesTurnoPC, TCortesTurnoDetallesDesp, TDespachadores " &
                "Where 	TCortesTurnoPC.NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno " &
                "and TCortesTurnoDetallesDesp.NumDespachador = TDespachadores.NumDesp " &
                "and TCortesTurnoDetallesDesp.NumCorteTurno = " & NumCorteTurno.ToString() & " " &
                "and TCortesTurnoDetallesDesp.NumDespachador = " & NumDespachador.ToString() & " " &
                "Group By Descripcion, Nombre, SobreNombre "


            CmdCmd.CommandTimeout = Variables.TimeOutCommand
            CmdCmd.CommandText = Consulta
            Reader = CmdCmd.ExecuteReader()
            ' The result of Read is not checked. When no row matches, reading a column throws, and
            ' the Catch below turns that into an error redirect.
            Reader.Read()

            ' The trimmed description is shown with the cut number appended in parentheses, for
            ' example "X(15)" for cut 15.
            LDescripcion.Text = Trim(CStr(Reader("Descripcion"))) & "(" & NumCorteTurno.ToString() & ")"
            LFecha.Text = Reader("Fecha")
            LNombre.Text = Reader("Nombre")
            LSobreNombre.Text = Reader("SobreNombre")
            LFechaIni.Text = Reader("FechaInicial")
            LFechaFin.Text = Reader("FechaFinal")
            Reader.Close()

        Catch
            If Reader IsNot Nothing Then Reader.Close()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try


        Try
            ' Each Sum is wrapped in isnull on its own, so a side with no values counts as zero.
            ' For example, credit 1500 and debit NULL give 1500 rather than NULL.
            Consulta = "Select isnull(Sum(VentaCredito), 0) + isnull(Sum(VentaDebito), 0) as VentaEmpresas " &
                "From TCortesTurnoDetallesDesp " &
                "Where NumCorteTurno = " & NumCorteTurno.ToString() & " " &
                "And NumDespachador = " & NumDespachador.ToString()

            CmdCmd.CommandTimeout = Variables.TimeOutCommand
            CmdCmd.CommandText = Consulta
            Reader = CmdCmd.ExecuteReader()
            Reader.Read()

            ' FormatCurrency uses the current culture's currency symbol and rounds to 2 decimals.
            LVentasEmpresas.Text = FormatCurrency(Reader("VentaEmpresas"), 2)
            Reader.Close()
        Catch ex As Exception
            If Reader IsNot Nothing Then Reader.Close()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try


        Try
            ' Only movements with a negative NumFactura are counted as ticket-based sales. With no
            ' such rows, isnull returns 0 instead of NULL.
            Consulta = "Select isnull(Sum(Monto), 0) as VentasBasadasTicket " &
                "From TMovs " &
                "Where	NumCorteTurno = " & NumCorteTurno.ToString() & " " &
                "and NumDespachador = " & NumDespachador.ToString() & " " &
                "and NumFactura < 0  "

            CmdCmd.CommandTimeout = Variables.TimeOutCommand
            CmdCmd.CommandText = Consulta
            Reader = CmdCmd.ExecuteReader()
            Reader.Read()

            LVentasBasadasTicket.Text = FormatCurrency(Reader("VentasBasadasTicket"), 2)
            Reader.Close()
        Catch ex As Exception
            If Reader IsNot Nothing Then Reader.Close()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try


        Try
            ' Set DateFormat dmy runs in the same batch as the Select. Each correlated subquery
            ' looks up one display value per movement. Rows come ordered by company number and
            ' then by date.
            Consulta = "Set DateFormat dmy " &
                    "Select NumMov, " &
                    "NumMovFact, " &
                    "NumFactura, " &
                    "NumPosCarga, " &
                    "Fecha = Convert(Char(16), Fecha, 21), " &
                    "FechaFact = Convert(Char(16), FechaFact, 21), " &
                    "Descripcion, " &
                    "Monto, " &
                    "Volumen = Round(Volumen,2), " &
                    "Empresa=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " &
                    "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " &
                    "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " &
                    "Producto=(Select Left(Descripcion,2) From TProductos Where Producto = TMovs.Producto) " &
                    "From TMovs " &
                    "Where NumCorteTurno = " & NumCorteTurno.ToString() & " " &
                    "and NumDespachador = " & NumDespachador.ToString() & " " &
                    "Order by NumEmpresa, Fecha"

            CmdCmd.CommandTimeout = Variables.TimeOutCommand
            CmdCmd.CommandText = Consulta
            Reader = CmdCmd.ExecuteReader()
            ' The grid binds straight to the open reader and reads it once, so the reader must
            ' stay open until DataBind returns.
            DatosFactura.DataSource = Reader
            DatosFactura.DataBind()

            For i = 0 To DatosFactura.Items.Count - 1
                ' The rendered text of the eleventh cell is converted to an integer, and negative
                ' rows are painted red with white text. For example, a cell of "-3" highlights its
                ' row, while "0" does not. Text that cannot be converted throws and is sent to the
                ' error page.
                If CInt(DatosFactura.Items(i).Cells(10).Text) < 0 Then
                    DatosFactura.Items(i).BackColor = System.Drawing.Color.Red
                    DatosFactura.Items(i).ForeColor = System.Drawing.Color.White
                End If
            Next

            Reader.Close()

        Catch
            If Reader IsNot Nothing Then Reader.Close()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        ' All four queries share this one connection, so it is closed only after the last one has
        ' finished.
        Cn.Close()
        Cn = Nothing

    End Sub

End Class
