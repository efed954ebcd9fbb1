Option Explicit On 
Imports LorleVel.Cadena

''' <summary>
''' Code-behind page for cancelling fuel-sale tickets. The user lists uncancelled, uninvoiced
''' movements for a time window, or enters a folio directly. One movement is loaded with the account
''' it affects, and the cancellation is committed through a stored procedure.
''' </summary>
Public Class cancelar_notas
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
    
    ''' <summary>
    ''' Runs on every request, including postbacks. It first refreshes the identifier and checks
    ''' permission 79, then looks up the workstation. The date and hour boxes get their defaults
    ''' only on the first load. Each failed step redirects to the error page, and the request stops
    ''' there.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The CadenaLID session value is rebuilt from the client's remote address on each
            ' request.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Identificador.ObtenerIdentificador receives the identifier already in session and
            ' the idenvalidar2 value posted by the browser. Its result replaces the session value
            ' and is echoed into the hidden idenvalidar field.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CType(Application("Conexion"), String), CType(Session("IDSession"), String), CType(Session("idenvalidar"), String), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            ' The error description goes through Codificar.QuitarCambioDeLinea before it is
            ' appended to the error page's query string.
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' The session ID doubles as the workstation identifier. It is used later to find NumEs
            ' in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim CadenaConexion As String = CType(Application("Conexion"), String)

        Try
            Conn = New SqlClient.SqlConnection(CadenaConexion)
            Conn.Open()
            cmd.Connection = Conn

        Catch
            ' The error page is told which database and server, both taken from Application, could
            ' not be opened.
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Dim Rad As New ClassSelvoto
        ' ClassSelvoto.Permiso is asked about permission 79 for the current identifier. Only
        ' result 1 lets the page continue normally. Results 0, -1 and 2 each redirect away, and
        ' the last two first leave four message lines in session for selvoto_operacion.aspx.
        Select Case Rad.Permiso(CType(Application("Conexion"), String), CType(Session("idenvalidar"), String), 79)
            Case 0
                Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Factura Tickets"
                Session("mensaje3") = "Opcion: Facturacion Rapida"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' The nickname and user number are read from Rad after the Permiso call.
                ' CNumUsuario is later sent to CancelarNota as the user who cancelled the
                ' movement.
                LUsuario.Text = Rad.SobreNombre
                CNumUsuario.Text = CStr(Rad.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        'Traer Datos de la Estacion de Trabajo
        Try
            ' The identifier is passed as a parameter rather than concatenated into the SQL.
            Sql = "Select NumEs From TEstacionesTrabajo " & "Where Identificador = @Identificador"
            cmd.Parameters.AddWithValue("@Identificador", CStr(Session("adaptador")))
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()

            ' The result of Read is not checked. If no row matches, reading NumEs throws, and the
            ' empty Catch leaves CNumEs unchanged.
            dr.Read()
            CNumEs.Text = CType(dr.Item("NumEs"), String)

            dr.Close()
        Catch
        Finally
            ' This connection is only for the workstation lookup. It is closed here whether or not
            ' the query worked.
            Conn.Close()
            Conn = Nothing
        End Try

        ' The defaults are set only when the page is not posting back, so values the user typed
        ' survive button clicks. Hours use four digits with no colon, HHmm, which
        ' BuscarTicketsRapido splits back into HH:mm.
        If Not Page.IsPostBack Then
            CFechaInicial.Text = FormatDateTime(Now(), DateFormat.ShortDate)
            CFechaFinal.Text = CFechaInicial.Text
            CHoraInicial.Text = "0000"
            CHoraFinal.Text = "2359"
        End If
    End Sub


    ''' <summary>
    ''' Searches the last 30 minutes up to now.
    ''' </summary>
    Private Sub BtnMediaHora_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMediaHora.Click
        Minutos(-30)
    End Sub

    ''' <summary>
    ''' Searches the last 5 minutes up to now.
    ''' </summary>
    Private Sub Btn5Minutos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn5Minutos.Click
        Minutos(-5)
    End Sub

    ''' <summary>
    ''' Searches with whatever dates and hours the boxes currently hold.
    ''' </summary>
    Private Sub BtnTodas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTodas.Click
        BuscarTicketsRapido()
    End Sub

    ''' <summary>
    ''' Min is a negative offset in minutes. The window start is now plus Min, and the end is now.
    ''' Date and hour are computed separately, so a window can cross midnight. For example, at 00:10
    ''' with Min -30, the start date is the previous day and the start hour is 2340.
    ''' </summary>
    Protected Sub Minutos(ByVal Min As Integer)
        'Obtener Hora Inicial
        Dim HoraInicial As String = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now()), DateFormat.ShortTime)

        'Obtener Hora Final
        Dim HoraFinal As String = FormatDateTime(Now(), DateFormat.ShortTime)

        'Obtener Fecha y Hora inicial para las fechas de la consulta
        CFechaInicial.Text = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now()), DateFormat.ShortDate)
        ' The colon is removed to keep the HHmm form that BuscarTicketsRapido expects. For
        ' example, a short time of 09:42 becomes 0942.
        CHoraInicial.Text = Replace(HoraInicial, ":", "")

        'Obtener Fecha Final
        CFechaFinal.Text = FormatDateTime(Now(), DateFormat.ShortDate)
        CHoraFinal.Text = Replace(HoraFinal, ":", "")

        'Buscar los tickets
        BuscarTicketsRapido()
    End Sub

    
    Protected Sub BuscarTicketsRapido()
        Dim Sql As String = ""

        ' The four-digit hours are rebuilt as HH:mm from their first and last two characters. For
        ' example, 0942 becomes 09:42, and the default 2359 becomes 23:59.
        Dim HoraDeInicial As String = Left(CHoraInicial.Text, 2) + ":" + Right(CHoraInicial.Text, 2)
        Dim HoraDeFinal As String = Left(CHoraFinal.Text, 2) + ":" + Right(CHoraFinal.Text, 2)
        ' Set DateFormat dmy makes SQL Server read the concatenated date text day first. Single
        ' quotes in the typed values are doubled before being embedded. The query keeps only
        ' product type 0, movements not invoiced and not cancelled, and TipoMov 2 or 3, newest
        ' first.
        Sql = "Set DateFormat dmy " & _
              "Select NumEs, NumMov, Volumen, Monto, " & _
              "Fecha=convert(char(16),Fecha,20), " & _
              "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
              "Empresa=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
              "DescripcionProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " & _
              "From TMovs " & _
              "Where Fecha Between '" & Replace(CFechaInicial.Text, "'", "''") & " " & Replace(HoraDeInicial, "'", "''") & "' and '" & _
              Replace(CFechaFinal.Text, "'", "''") & " " & Replace(HoraDeFinal, "'", "''") & "' and Producto in (Select Producto From TProductos Where Tipo = 0) and " & _
              "NumFactura = 0 and Cancelado = 0 and TipoMov in (2, 3) " & _
              "Order By Fecha Desc"
        ' The query is kept in session so paging can rerun it without rebuilding it from the text
        ' boxes.
        Session("Sql") = Sql        'Guardar en una variable de User la consulta para despues volver a llamar a la funcion de Databind

        ' A new search starts on the first page, so a shorter result is never asked for a page
        ' past its end.
        DatosTickets.CurrentPageIndex = 0        'Inicializar la Primer Pagina
        DoDataBind(Sql)

    End Sub

    ''' <summary>
    ''' Fills a DataSet table named TMovs with the given query and binds its default view to the
    ''' grid. The grid shows whichever page CurrentPageIndex holds, and callers set that index
    ''' before calling.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim DataAdapter As SqlClient.SqlDataAdapter = Nothing
        Dim DataSet As DataSet
        Dim CadenaConexion As String = CType(Application("Conexion"), String)

        'Conectar a la Base de Datos
        Try
            Conn = New SqlClient.SqlConnection(CadenaConexion)
            Conn.Open()

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        'Traer registros de la base de datos
        Try

            DataAdapter = New SqlClient.SqlDataAdapter(Sql, Conn)
            DataSet = New DataSet()
            DataAdapter.Fill(DataSet, "TMovs")

            DatosTickets.DataSource = DataSet.Tables("TMovs").DefaultView
            DatosTickets.DataBind()

        Catch
            ' On a failed query, the query text is passed as the second argument to
            ' QuitarCambioDeLinea for the error page.
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The grid's delete command acts as "select this ticket". Cell 1 is passed to BuscarNota as
    ''' the movement number.
    ''' </summary>
    Private Sub DatosTickets_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTickets.DeleteCommand
        ' This compares text with text, not numbers, so an empty cell or one starting with a minus
        ' sign does not pass.
        If e.Item.Cells(2).Text > "0" Then
            If BuscarNota(e.Item.Cells(1).Text) Then
                PanelNota.Visible = True
                PanelBusquedaRapida.Visible = False
            Else
                ' If the movement can no longer be loaded, the search panel stays in front.
                PanelBusquedaRapida.Visible = True
                PanelNota.Visible = False
            End If
        End If
    End Sub


    Private Sub BtnCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancela.Click

    End Sub


    ''' <summary>
    ''' Paging reruns the query saved in session, because the grid keeps no data between postbacks.
    ''' </summary>
    Private Sub DatosTickets_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTickets.PageIndexChanged
        DatosTickets.CurrentPageIndex = e.NewPageIndex
        DoDataBind(CType(Session("Sql"), String))
    End Sub

    Private Sub BtnFolios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFolios.Click
        ' An empty folio box does nothing. Otherwise the text is used as the movement number.
        If CFolios.Text <> "" Then
            If BuscarNota(CFolios.Text) Then
                PanelNota.Visible = True
                PanelBusquedaRapida.Visible = False
            Else
                ' Here, unlike the grid path, the user gets an alert explaining why nothing
                ' opened.
                Mensaje.alert("Este Movimiento ya esta Cancelado o no se encontro en la Base de Datos")
                PanelBusquedaRapida.Visible = True
                PanelNota.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads one uncancelled movement of product type 0 into the labels, then loads the account it
    ''' affects. It returns False only when the first lookup fails, which includes the case where no
    ''' row is found. A failure in the second lookup redirects to the error page instead.
    ''' </summary>
    Protected Function BuscarNota(ByVal NumMov As String) As Boolean
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Operacion As String = ""
        Dim CadenaConexion As String = CType(Application("Conexion"), String)
        Dim Despachador, Empresa, Conductor, Vehiculo As Integer
        Dim SecDespacho, TipoMov As String

        'Traer los datos del movimiento y los datos del afectado
        Try
            Conn = New SqlClient.SqlConnection(CadenaConexion)
            Conn.Open()
            cmd.Connection = Conn

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try

            Operacion = "Select NumMov, Volumen, Precio, Fecha, Monto, SecDespacho, TipoMov, NumDespachador, NumEmpresa, NumConductor, NumVehiculo, " & _
                        " Producto = (Select Descripcion From TProductos Where Producto = TMovs.Producto) " & _
                        "From TMovs Where NumMov = @NumMov and Producto in (Select Producto From TProductos Where Tipo = 0)  and Cancelado = 0 "
            cmd.Parameters.AddWithValue("@NumMov", NumMov)
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Operacion

            dr = cmd.ExecuteReader()
            ' If no row matches, reading the first item throws, and the Catch turns that into a
            ' False result.
            dr.Read()

            LNumMov.Text = CType(dr.Item("NumMov"), String)
            LVolumen.Text = CType(dr.Item("Volumen"), String)
            LPrecio.Text = FormatCurrency(dr.Item("Precio"), 2)
            LFecha.Text = Fechas.FechaHora(CType(dr.Item("Fecha"), String))
            LProducto.Text = CType(dr.Item("Producto"), String)
            LMonto.Text = FormatCurrency(dr.Item("Monto"), 2)
            ' The amount is shown three times. LMonto1 and LMonto2 are later parsed back to
            ' compute the two new balances.
            LMonto1.Text = FormatCurrency(dr.Item("Monto"), 2)
            LMonto2.Text = FormatCurrency(dr.Item("Monto"), 2)

            ' Both values are trimmed because they are compared below as exact strings: "2" or
            ' "3", and "1" through "8".
            SecDespacho = Trim(CType(dr.Item("SecDespacho"), String))
            TipoMov = Trim(CType(dr.Item("TipoMov"), String))

            ' These numbers are converted with CInt, so only numeric text is concatenated into the
            ' second query.
            Despachador = CInt(dr.Item("NumDespachador"))
            Empresa = CInt(dr.Item("NumEmpresa"))
            Conductor = CInt(dr.Item("NumConductor"))
            Vehiculo = CInt(dr.Item("NumVehiculo"))

        Catch
            ' On failure, the reader and connection are closed before returning, because the
            ' Finally only closes the reader.
            If dr IsNot Nothing Then dr.Close()
            Conn.Close()
            Return False
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try

        If TipoMov = "2" Then
            ' For a dispatcher, Nombre2 and CreditoMax are fixed at 0, so the second account panel
            ' stays hidden.
            Operacion = "Select Nombre1 = Nombre, Saldo, Nombre2 = 0, CreditoMax = 0 " & _
             "From TDespachadores Where NumDesp = " & Despachador.ToString
            LAfectado.Text = "Datos de Despachador"

        End If

        If TipoMov = "3" Then
            LAfectado.Text = "Datos de la Empresa"
            ' SecDespacho 1 to 4 ties the movement to a conductor, and 5 to 8 to a vehicle.
            ' dbo.CreditoMax is called with that number and 1 or 2 respectively. Any other value
            ' reads only the company.
            Select Case SecDespacho
                Case "1", "2", "3", "4"
                    Operacion = "Select Nombre1=RazonSocial, Saldo, " & _
                                "Nombre2=isnull((Select Nombre From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and NumConductor = " & Conductor.ToString & "), 0) , " & _
                                "CreditoMax=isnull(dbo.CreditoMax(" & Conductor.ToString & ", 1), 0) " & _
                                "From TEmpresas Where NumEmpresa = " & Empresa.ToString
                Case "5", "6", "7", "8"
                    Operacion = "Select Nombre1=RazonSocial, Saldo, " & _
                     "Nombre2=isnull((Select Descripcion From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and NumVehiculo = " & Vehiculo.ToString & "), 0) , " & _
                     "CreditoMax=isnull(dbo.CreditoMax(" & Vehiculo.ToString & ", 2), 0) " & _
                     "From TEmpresas Where NumEmpresa = " & Empresa.ToString
                Case Else
                    Operacion = "Select Nombre1=RazonSocial, Saldo, Nombre2 = 0 , CreditoMax = 0 From TEmpresas Where NumEmpresa = " & Empresa.ToString
            End Select
        End If

        'Traer el saldo del afectado
        Try

            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Operacion
            ' The command still carries the @NumMov parameter. The second query simply does not
            ' reference it.
            dr = cmd.ExecuteReader()
            dr.Read()


            LAfectadoNombre.Text = CType(dr.Item("Nombre1"), String)
            LSaldoAnt1.Text = FormatCurrency(dr.Item("Saldo"), 2)
            ' The new balance is the previous balance plus the movement amount. Both are read back
            ' from their currency text with CDbl under the current culture. For example, a balance
            ' of 1,000.00 and an amount of 250.00 give 1,250.00.
            LSaldo1.Text = FormatCurrency(CDbl(LSaldoAnt1.Text) + CDbl(LMonto1.Text), 2)

            ' A second line is shown only when the subquery found a conductor or vehicle name, not
            ' the placeholder 0.
            If dr.Item("Nombre2") <> "0" Then
                LAfectadoNombre2.Text = CType(dr.Item("Nombre2"), String)
                LSaldoAnt2.Text = FormatCurrency(dr.Item("CreditoMax"), 2)
                ' The second figure starts from CreditoMax rather than a balance, and the same
                ' amount is added to it.
                LSaldo2.Text = FormatCurrency(CDbl(LSaldoAnt2.Text) + CDbl(LMonto2.Text), 2)
                PanelAfectado2.Visible = True
            End If

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Operacion), String))
        Finally
            ' The connection opened at the start of BuscarNota is closed here on both outcomes of
            ' the second lookup.
            Conn.Close()
            Conn = Nothing
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs the CancelarNota stored procedure inside a transaction. It uses the movement number
    ''' shown in LNumMov by the last BuscarNota and the user number from the permission check.
    ''' </summary>
    Private Sub BtnCancelarNota_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelarNota.Click
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim Tran As SqlClient.SqlTransaction = Nothing
        Dim CadenaConexion As String = CType(Application("Conexion"), String)
        Dim Operacion As String = ""

        Try
            Conn = New SqlClient.SqlConnection(CadenaConexion)
            Conn.Open()
            ' All work on this connection goes through one transaction, so the procedure's changes
            ' stay uncommitted until Commit below.
            Tran = Conn.BeginTransaction
            Cmd.Connection = Conn
            Cmd.Transaction = Tran
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try

            Operacion = "Exec CancelarNota @NumMov, @NumUsuario"
            Cmd.Parameters.AddWithValue("@NumMov", LNumMov.Text)
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)

            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Operacion
            Cmd.ExecuteNonQuery()

        Catch
            ' The work is rolled back and the connection closed before redirecting. The redirect
            ' ends the request, so the Commit below is never reached.
            Tran.Rollback()
            Conn.Close()
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Operacion), String))
        End Try

        Try
            Tran.Commit()
        Catch

            Tran.Rollback()
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Operacion), String))

        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' Reloads the page as a fresh request rather than a postback, so the defaults in Page_Load
        ' apply again.
        Response.Redirect("/privivan/gasolinera/operacion/cancelarnotas/cancelar_notas.aspx")
    End Sub

End Class
