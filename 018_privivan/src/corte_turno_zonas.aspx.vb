''' <summary>
''' Shows one shift cut for review and records the money the attendant hands in. On each request,
''' Page_Load refreshes the session identifier and checks the user's permission. On the first
''' request it loads the cut header from TCortesTurno. It then fills two grids from
''' TCortesTurnoDetalle and adds totals to their footers. BtnRecibir_Click runs the header update
''' and the CorteTurnoDesp procedure in one transaction, then returns to the list page. BuscarMovs
''' recomputes the three sale totals from TMovs for the dispatcher and the cut's date range.
''' </summary>
Public Class corte_turno_zonas
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the cut number taken from the query string on first load. As a TextBox it keeps that
    ''' value across postbacks, and every query and the save use it as their key.
    ''' </summary>
    Protected WithEvents CNumCorteTurno As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumDespachador As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LDespachador As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Start and end timestamps of the cut. BuscarMovs sends this label text as its date range
    ''' parameters.
    ''' </summary>
    Protected WithEvents LFechaIni As System.Web.UI.WebControls.Label
    Protected WithEvents LFecha As System.Web.UI.WebControls.Label
    Protected WithEvents DatosPosCargas As System.Web.UI.WebControls.DataGrid
    Protected WithEvents DatosExhibidores As System.Web.UI.WebControls.DataGrid
    Protected WithEvents LTotalCredito As System.Web.UI.WebControls.Label
    Protected WithEvents CDinero As System.Web.UI.WebControls.TextBox
    Protected WithEvents VDinero As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REDinero As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents LTotalDebito As System.Web.UI.WebControls.Label
    Protected WithEvents CVales As System.Web.UI.WebControls.TextBox
    Protected WithEvents VVales As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REVales As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents LTotalEmpresas As System.Web.UI.WebControls.Label
    Protected WithEvents CTarjeta As System.Web.UI.WebControls.TextBox
    Protected WithEvents VOtros As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REOtros As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents COtros As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Rangevalidator1 As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents CTotal As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTotal As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RETotal As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents CDescripcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents VDescripcion As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ChkSuspender As System.Web.UI.WebControls.CheckBox
    Protected WithEvents LTotalEfectivo As System.Web.UI.WebControls.Label
    Protected WithEvents BtnRecibir As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancela As System.Web.UI.WebControls.Button
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, first load and postback alike, before any button handler. So the
    ''' identifier refresh and the permission check always guard BtnRecibir_Click.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The identifier is rebuilt from the posted idenvalidar2 value and kept in session. It
            ' is also echoed into the hidden idenvalidar field. Any failure sends the user to the
            ' error page with the cleaned error text.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Dim Clase As New ClassSelvoto
        ' Permission codes from Clase.Permiso: 0 is a database error and -1 means no privilege. 1
        ' grants access and fills the user labels, and 2 means the user is suspended. Every case
        ' except 1 redirects, which ends the response before the rest of the load runs.
        Select Case Clase.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)

            Case 0  'Error en Base de Datos
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

            Case -1  'Usuario No tiene Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Corte de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

            Case 1  'Usuario tiene Privilegios
                LUsuario.Text = Clase.SobreNombre
                CNumUsuario.Text = Clase.NumUsuario

            Case 2  'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

        End Select


        ' Data is read only on the first request. On postbacks the labels, text boxes and grids
        ' keep their values through view state, so the values the user typed are not overwritten.
        If Not Page.IsPostBack Then

            CNumCorteTurno.Text = Request("NumCorteTurno")

            Dim Comando As SqlClient.SqlCommand
            Dim Conexion As SqlClient.SqlConnection = Nothing
            Comando = New SqlClient.SqlCommand
            Dim Lector As SqlClient.SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim cn As String = Application("Conexion")

            Try
                Conexion = New SqlClient.SqlConnection(cn)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' One query gets both the cut header and the dispatcher's nickname through a
            ' correlated subquery. The numeric totals are formatted with two decimals.
            Try

                Sql = "Select 	NumDespachador, FechaIni, Fecha, NumEs, VentaCredito, VentaDebito, VentaContado, " &
                        "Despachador = (Select SobreNombre From TDespachadores " &
                                                  "Where NumDesp = TCortesTurno.NumDespachador) " &
                          "From TCortesTurno Where NumCorteTurno = @NumCorteTurno"

                Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Sql
                Lector = Comando.ExecuteReader()
                ' The code assumes the cut exists and uses only the first row. If the row is
                ' missing, reading a column throws and the Catch redirects to the error page.
                Lector.Read()
                LDespachador.Text = Lector("Despachador")
                LFechaIni.Text = Fechas.FechaHoraMinutosSegundos(Lector("FechaIni"))
                LFecha.Text = Fechas.FechaHoraMinutosSegundos(Lector("Fecha"))
                CNumDespachador.Text = Lector("NumDespachador")
                CNumEs.Text = Lector("NumEs")
                LTotalCredito.Text = FormatNumber(Lector("VentaCredito"), 2)
                LTotalDebito.Text = FormatNumber(Lector("VentaDebito"), 2)
                LTotalEfectivo.Text = FormatNumber(Lector("VentaContado"), 2)
                Lector.Close()

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' Runs even when the Catch redirects, so the connection is closed on both paths.
                Conexion.Close()
                Conexion = Nothing
            End Try

            ' The first bind creates the grid rows so their cells can be summed. Footer text is
            ' read when the grid builds its footer during DataBind, so the grid is bound again
            ' after the footers are set.
            DoDataBindPosCargas()

            Dim ImporteTotal As Double = 0
            Dim VentasTotal As Double = 0

            Dim r As Integer
            ' Cell 4 holds the volume sold and cell 5 holds the amount. The cell text is converted
            ' implicitly to Double, so every cell must hold a number. For example, rows with 250.5
            ' and 100 give a footer volume of 350.50.
            For r = 0 To DatosPosCargas.Items.Count - 1
                ImporteTotal += DatosPosCargas.Items(r).Cells(5).Text
                VentasTotal += DatosPosCargas.Items(r).Cells(4).Text
            Next

            DatosPosCargas.Columns(3).FooterText = "TOTALES"
            DatosPosCargas.Columns(4).FooterText = FormatNumber(VentasTotal, 2)
            DatosPosCargas.Columns(5).FooterText = FormatCurrency(ImporteTotal, 2)

            DoDataBindPosCargas()

            ' The accumulators are reset so the display-case totals don't include the pump totals.
            ImporteTotal = 0
            VentasTotal = 0

            DoDataBindExhibidores()

            ' In this grid the volume is in cell 6 and the amount in cell 7, because of the extra
            ' Entradas and Salidas columns.
            For r = 0 To DatosExhibidores.Items.Count - 1
                ImporteTotal += DatosExhibidores.Items(r).Cells(7).Text
                VentasTotal += DatosExhibidores.Items(r).Cells(6).Text
            Next

            DatosExhibidores.Columns(5).FooterText = "TOTALES"
            DatosExhibidores.Columns(6).FooterText = FormatNumber(VentasTotal, 2)
            DatosExhibidores.Columns(7).FooterText = FormatCurrency(ImporteTotal, 2)

            DoDataBindExhibidores()

            ' Each of the four amount boxes calls the page's client-side SumaEfectivo function on
            ' key release. The total is computed in the browser; the server only reads the final
            ' CTotal value.
            CDinero.Attributes.Add("onkeyup", "SumaEfectivo()")
            CVales.Attributes.Add("onkeyup", "SumaEfectivo()")
            CTarjeta.Attributes.Add("onkeyup", "SumaEfectivo()")
            COtros.Attributes.Add("onkeyup", "SumaEfectivo()")

        End If
    End Sub

    ''' <summary>
    ''' Recomputes credit, debit and cash totals from TMovs for this dispatcher between the two date
    ''' labels. One command and one connection serve all three queries, and the parameters are added
    ''' once and reused.
    ''' </summary>
    Protected Sub BuscarMovs()
        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Comando = New SqlClient.SqlCommand
        Dim Lector As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim cn As String = Application("Conexion")

        Try
            Conexion = New SqlClient.SqlConnection(cn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The dates are sent as label text. The "Set dateformat dmy" prefix in each query makes
        ' SQL Server read these strings as day-month-year.
        Comando.Parameters.AddWithValue("@FechaIni", LFechaIni.Text)
        Comando.Parameters.AddWithValue("@FechaFin", LFecha.Text)
        Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)

        Try

            ' Sums TipoMov 3 movements of companies with TipoEmpresa 2 into the credit label. With
            ' no matching rows Sum returns NULL and formatting it throws. The Catch then shows
            ' 0.00, so an empty period shows zero instead of an error.
            Sql = "Set dateformat dmy Select Sum(Monto) as Monto From TMovs Where 	Fecha >= @FechaIni and Fecha <= @FechaFin and NumEmpresa in (Select NumEmpresa From TEmpresas Where TipoEmpresa = 2) and NumDespachador = @NumDespachador and TipoMov = 3 "
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader()
            Lector.Read()
            LTotalCredito.Text = FormatCurrency(Lector("Monto"), 2)

        Catch
            LTotalCredito.Text = FormatCurrency(0, 2)

        Finally
            ' The reader must be closed before the same command runs the next query on this
            ' connection.
            If Lector IsNot Nothing Then Lector.Close()
        End Try

        Try

            ' Same query as the credit total, but for TipoEmpresa 1, and the result goes into the
            ' debit label.
            Sql = "Set dateformat dmy Select Sum(Monto) as Monto From TMovs Where 	Fecha >= @FechaIni and Fecha <= @FechaFin and NumEmpresa in (Select NumEmpresa From TEmpresas Where TipoEmpresa = 1) and NumDespachador = @NumDespachador and TipoMov = 3"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader()
            Lector.Read()
            LTotalDebito.Text = FormatCurrency(Lector("Monto"), 2)

        Catch
            LTotalDebito.Text = FormatCurrency(0, 2)

        Finally
            If Lector IsNot Nothing Then Lector.Close()
        End Try

        ' Parses the two formatted labels back into numbers, so their text must be something CDbl
        ' accepts in the current culture. For example, 1,200.00 and 300.00 give 1,500.00.
        LTotalEmpresas.Text = FormatCurrency(CDbl(LTotalCredito.Text) + CDbl(LTotalDebito.Text), 2)

        Try

            ' Cash total: every TipoMov 2 movement of the dispatcher in the range, with no company
            ' filter.
            Sql = "Set dateformat dmy Select Sum(Monto) as Monto From TMovs Where 	Fecha >= @FechaIni and Fecha <= @FechaFin and NumDespachador = @NumDespachador and TipoMov = 2"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader()
            Lector.Read()
            LTotalEfectivo.Text = FormatCurrency(Lector("Monto"), 2)

        Catch
            LTotalEfectivo.Text = FormatCurrency(0, 2)

        Finally
            If Lector IsNot Nothing Then Lector.Close()
            ' The connection is closed only here, after the last of the three queries.
            Conexion.Close()
            Conexion = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Binds the pump rows (Tipo = 1) of the cut to DatosPosCargas. The query joins detail to
    ''' header on NumCorteTurno and names each product through a subquery. Venta is Final minus
    ''' Initial, for example 1250.5 - 1000 = 250.5. Rows are sorted by pump, then product, and this
    ''' column order fixes the cell indexes summed in Page_Load.
    ''' </summary>
    Protected Sub DoDataBindPosCargas()
        Dim Conexion1 As SqlClient.SqlConnection = Nothing
        Dim cn As String = Application("Conexion")
        Dim dt As SqlClient.SqlDataAdapter = Nothing
        Dim ds As DataSet
        Dim sql As String = ""

        Try
            Conexion1 = New SqlClient.SqlConnection(cn)
            Conexion1.Open()
        Catch
            ' A failed open redirects before the query runs. Response.Redirect ends the response,
            ' so the next Try is never reached.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try

            sql = "Select NumPosCarga, TotalizadorInicial, TotalizadorFinal, Venta = TotalizadorFinal - TotalizadorInicial, MontoVentas, " &
                    "Producto = (Select Descripcion From TProductos Where Producto = TCortesTurnoDetalle.Producto) " &
                            "From TCortesTurnoDetalle, TCortesTurno Where 	" &
                                            "TCortesTurnoDetalle.NumCorteTurno = TCortesTurno.NumCorteTurno and " &
                                            "TCortesTurnoDetalle.NumCorteTurno = @NumCorteTurno and " &
                                            "Tipo = 1 Order By NumPosCarga, Producto "
            dt = New SqlClient.SqlDataAdapter(sql, Conexion1)
            dt.SelectCommand.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            ds = New DataSet
            dt.Fill(ds, "TPosCargas")

            ' The grid is bound to the table's DefaultView, so the rows appear in the order the
            ' query returned them.
            DatosPosCargas.DataSource = ds.Tables("TPosCargas").DefaultView
            DatosPosCargas.DataBind()


        Catch
            ' A query failure sends back=-2 instead of -1, unlike the connection failures.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            Conexion1.Close()
            Conexion1 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds the display-case rows (Tipo = 0) of the cut to DatosExhibidores, sorted by product.
    ''' Venta is stock used up: Initial + Entradas - Salidas - Final. For example 20 + 10 - 0 - 25 =
    ''' 5 units.
    ''' </summary>
    Protected Sub DoDataBindExhibidores()
        Dim Conexion1 As SqlClient.SqlConnection = Nothing
        Dim cn As String = Application("Conexion")
        Dim dt As SqlClient.SqlDataAdapter = Nothing
        Dim ds As DataSet
        Dim sql As String = ""

        Try
            Conexion1 = New SqlClient.SqlConnection(cn)
            Conexion1.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try

            sql = "Select NumExhibidorProductos, TotalizadorInicial, TotalizadorFinal, Entradas, Salidas, " &
                    "Venta = TotalizadorInicial + Entradas - Salidas - TotalizadorFinal, MontoVentas, " &
                    "Producto = (Select Descripcion From TProductos Where Producto = TCortesTurnoDetalle.Producto) " &
                            "From TCortesTurnoDetalle, TCortesTurno Where 	TCortesTurnoDetalle.NumCorteTurno = TCortesTurno.NumCorteTurno and " &
                                                           "TCortesTurnoDetalle.NumCorteTurno = @NumCorteTurno and" &
                                                           " Tipo = 0 Order By Producto"
            dt = New SqlClient.SqlDataAdapter(sql, Conexion1)
            dt.SelectCommand.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            ds = New DataSet
            dt.Fill(ds, "TExhibidores")

            DatosExhibidores.DataSource = ds.Tables("TExhibidores").DefaultView
            DatosExhibidores.DataBind()


        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            Conexion1.Close()
            Conexion1 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Saves the cut inside one transaction and returns to the cut list. The header is re-read
    ''' first, then the entered amounts are written, then CorteTurnoDesp runs. A failure at any step
    ''' rolls back, closes the connection and redirects, so no partial save is committed.
    ''' </summary>
    Private Sub BtnRecibir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecibir.Click

        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Comando = New SqlClient.SqlCommand
        Dim Estado As Integer
        Dim Lector As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim cn As String = Application("Conexion")
        Dim transaction As SqlClient.SqlTransaction = Nothing

        ' Estado only reaches the stored procedure. The header update below writes its own
        ' constant.
        If ChkSuspender.Checked Then
            Estado = 0
        Else
            Estado = 2
        End If

        Try
            Conexion = New SqlClient.SqlConnection(cn)
            Conexion.Open()

            ' The command must be enlisted in the transaction. SqlClient rejects commands on a
            ' connection with a pending transaction unless their Transaction property is set.
            transaction = Conexion.BeginTransaction()

            Comando.Connection = Conexion
            Comando.Transaction = transaction
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Added before the first query and kept on the command, so the update below uses the same
        ' key.
        Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)

        Try
            ' NumEs and NumDespachador are read again from the database instead of the view-state
            ' text boxes. This way the procedure gets the values stored for this cut.
            Sql = "Select NumEs, NumDespachador From TCortesTurno Where NumCorteTurno = @NumCorteTurno"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader()
            Lector.Read()
            CNumEs.Text = Lector("NumEs")
            CNumDespachador.Text = Lector("NumDespachador")
            ' The reader has to close before ExecuteNonQuery can reuse the connection.
            Lector.Close()
        Catch
            If Lector IsNot Nothing Then Lector.Close()
            transaction.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        ' These parameters are added after the select and stay on the command, so both the update
        ' and the procedure see them. Parameters a statement doesn't reference are sent but
        ' ignored.
        Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
        Comando.Parameters.AddWithValue("@Dinero", CDinero.Text)
        Comando.Parameters.AddWithValue("@Vales", CVales.Text)
        Comando.Parameters.AddWithValue("@Tarjeta", CTarjeta.Text)
        Comando.Parameters.AddWithValue("@Otros", COtros.Text)
        Comando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
        Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
        Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
        Comando.Parameters.AddWithValue("@Total", CTotal.Text)
        Comando.Parameters.AddWithValue("@Estado", Estado)

        Try
            ' Stores the typed description and the four amounts on the cut header, still inside
            ' the open transaction.
            Sql = "Update TCortesTurno Set Descripcion = @Descripcion, Dinero = @Dinero, Vales = @Vales, Tarjeta = @Tarjeta, Otros = @Otros, Estado = 2 Where NumCorteTurno = @NumCorteTurno"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try

            ' Arguments are positional, so their order must match the parameter list of
            ' CorteTurnoDesp.
            Sql = "Exec  CorteTurnoDesp @NumEs, @NumDespachador, @NumUsuario, @Total, @Descripcion, @Estado"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch
            transaction.Rollback()
            Conexion.Close()
            ' Unlike the other steps, this failure goes to the PaginaErrorKiosco page.
            Response.Redirect(Application("PaginaErrorKiosco") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Nothing is saved until this commit. A rollback in any earlier Catch undoes both the
            ' update and the procedure's work.
            transaction.Commit()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' Reached only after a successful commit, because each failure path has already
        ' redirected.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_zonas.aspx")

    End Sub

    ''' <summary>
    ''' Leaves without saving. No transaction or connection is opened on this path.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_zonas.aspx")
    End Sub

End Class
