''' <summary>
''' Web Forms page for finding fuel sale movements at the user's station and queuing ticket
''' reprints. Page_Load validates the session identifier and permission 101, resolves the station,
''' the side and the reprint time limit into hidden controls, and on postbacks refreshes the
''' pending-print grid. The filter buttons and grid commands all funnel into BuscarTickets, which
''' builds the movement query and stores it in Session so that paging can rebind it through
''' DoDataBind. The delete command on a ticket row inserts that movement into TImpresionesPend, and
''' VerColaImpresion then shows the queue again. Dispatcher and position lookups use
''' DoDataBindDespPos and swap panel visibility.
''' </summary>
Public Class reimpresion_tickets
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
    ''' Runs on every request. It sets up identity and permission, then loads the station, side and
    ''' limit that later searches read from controls, and first-load defaults or a queue refresh.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Try
            ' Both identifier values go to Session, and the second is also copied into a hidden
            ' field so it travels back with the next post.
            Session.Item("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session id doubles as the workstation identifier that TEstacionesTrabajo is
            ' searched by below.
            Session.Item("adaptador") = Session.Item("IDSession")
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim sqlCommand As New SqlClient.SqlCommand
        Dim myConnection As SqlClient.SqlConnection = Nothing
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Conexion As String = Application.Item("Conexion")
        Dim NumEmpresa As Integer = Request.Item("NumEmpresa")

        Try
            myConnection = New SqlClient.SqlConnection(Conexion)
            myConnection.Open()
            sqlCommand.Connection = myConnection
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' Permission 101 has four outcomes. 0 and 2 redirect to an error page and -1 redirects to
        ' the message page. Response.Redirect with one argument ends the response, so only case 1
        ' lets the page go on, after filling the user label and user number.
        Select Case Selvoto.Permiso(Application.Item("Conexion"), Session.Item("idenvalidar"), 101)
            Case 0
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: ReImpresion Tickets"
                Session.Item("mensaje3") = "Opcion: ReImpresión Tickets"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        Try
            ' Finds the station through this workstation. dr.Read's result is not checked, so with
            ' no matching row the dr("NumEs") read throws and the catch redirects with err=19.
            Sql = "Select NumEs From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            sqlCommand.CommandTimeout = TimeOutCommand
            sqlCommand.CommandText = Sql
            sqlCommand.Parameters.Clear()
            sqlCommand.Parameters.AddWithValue("@Identificador", Session.Item("adaptador").ToString)
            dr = sqlCommand.ExecuteReader
            dr.Read()
            CNumEs.Text = dr("NumEs")
            dr.Close()
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=19&ref=" + Session.Item("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Looks up the user number just set in case 1, so this query must stay after the
            ' permission check.
            Sql = "Select TipoPantalla, Opciones From TUsuarios Where NumUsuario = @NumUsuario"
            sqlCommand.CommandTimeout = TimeOutCommand
            sqlCommand.CommandText = Sql
            sqlCommand.Parameters.Clear()
            sqlCommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            dr = sqlCommand.ExecuteReader
            dr.Read()
            ' TipoPantalla 1 or 2 fixes side A or B. Any other value leaves the side empty, and
            ' the LIKE '%' + @Lado + '%' filters then match every description.
            If dr("TipoPantalla") = 1 Then
                CLadoGasolinera.Text = "A"
                LLado.Text = "LADO A"
            ElseIf dr("TipoPantalla") = 2 Then
                CLadoGasolinera.Text = "B"
                LLado.Text = "LADO B"
            Else
                CLadoGasolinera.Text = ""
                LLado.Text = ""
            End If
            ' The second character of Opciones becomes the reprint limit in tens of minutes; "0"
            ' means no limit. An Opciones shorter than two characters makes Substring throw and
            ' the page redirects.
            CReImpresionLimitada.Text = dr("Opciones").ToString.Substring(1, 1)
            dr.Close()
        Catch ex As Exception
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        ' First load only. It fills the printer list for the station and sets the search window to
        ' today from 0000 to 2359. Errors in the printer query are swallowed.
        If Not Page.IsPostBack Then
            Try
                Sql = "Select NumImpresora, Descripcion From TImpresoras Where NumEs = @NumEs"
                sqlCommand.CommandTimeout = TimeOutCommand
                sqlCommand.CommandText = Sql
                sqlCommand.Parameters.Clear()
                sqlCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dr = sqlCommand.ExecuteReader
                CImpresora.DataTextField = "Descripcion"
                CImpresora.DataValueField = "NumImpresora"
                CImpresora.DataSource = dr
                CImpresora.DataBind()
                CImpresora.SelectedIndex = 0
                dr.Close()
            Catch
            End Try

            CFechaInicial.Value = FormatDateTime(Now, DateFormat.ShortDate)
            CFechaFinal.Value = CFechaInicial.Value
            CHoraInicial.Text = "0000"
            CHoraFinal.Text = "2359"

            ' Key presses in the two search boxes call the client function submitbuscar with the
            ' name of the button to trigger.
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarDespachador');")
            CBusqueda3.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarPosicion');")
        Else
            ' Postbacks refresh the pending-print grid before any event handler runs.
            VerColaImpresion()
        End If

        myConnection.Close()
        myConnection = Nothing
    End Sub

    ''' <summary>
    ''' Copies each Hashtable entry into the command as a named parameter, so entry order doesn't
    ''' matter. A Nothing value is sent as an empty string, and a Nothing table adds no parameters.
    ''' </summary>
    Private Sub AgregarParametros(ByVal Comando As SqlClient.SqlCommand, ByVal Parametros As Hashtable)
        If Parametros Is Nothing Then Exit Sub
        Dim Parametro As DictionaryEntry
        For Each Parametro In Parametros
            If Parametro.Value Is Nothing Then
                Comando.Parameters.AddWithValue(CStr(Parametro.Key), "")
            Else
                Comando.Parameters.AddWithValue(CStr(Parametro.Key), Parametro.Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens its own connection and binds every row of TImpresionesPend to ColaImpresion. It is
    ''' called from Page_Load, BuscarTickets and the reprint command so the queue stays current
    ''' after each change.
    ''' </summary>
    Protected Sub VerColaImpresion()

        Dim sqlCommand As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Conexion As String = Application.Item("Conexion")
        Dim myConnection As SqlClient.SqlConnection = Nothing

        Try
            myConnection = New SqlClient.SqlConnection(Conexion)
            myConnection.Open()
            sqlCommand.Connection = myConnection
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Select * From TImpresionesPend"
            sqlCommand.CommandTimeout = TimeOutCommand
            sqlCommand.CommandText = Sql
            dr = sqlCommand.ExecuteReader
            ColaImpresion.DataSource = dr
            ColaImpresion.DataBind()

        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            dr.Close()
        End Try

        myConnection.Close()
        myConnection = Nothing


    End Sub

    Private Sub BtnMediaHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMediaHora.Click
        LFiltro.Text = "Ultima Media Hora"
        Minutos(-30)
    End Sub

    Private Sub Btn5Minutos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn5Minutos.Click
        LFiltro.Text = "Ultimos 5 Minutos"
        Minutos(-5)
    End Sub

    ''' <summary>
    ''' Sets the search window to run from Min minutes before now to one minute after now, then runs
    ''' the unfiltered search. The date and time are taken from the same shifted instant, so a
    ''' window that crosses midnight keeps correct dates. For example, at 00:10 with Min -30 the
    ''' start becomes the previous day at 2340.
    ''' </summary>
    Protected Sub Minutos(ByVal Min As Integer)
        Dim HoraFin As String
        Dim HoraIni As String
        HoraIni = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now), DateFormat.ShortTime)
        HoraFin = FormatDateTime(DateAdd(DateInterval.Minute, 1, Now), DateFormat.ShortTime)

        CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now), DateFormat.ShortDate)
        ' Colons are removed to match the four-digit HHmm form that BuscarTickets splits apart.
        CHoraInicial.Text = Replace(HoraIni, ":", "")
        CFechaFinal.Value = FormatDateTime(DateAdd(DateInterval.Minute, 1, Now), DateFormat.ShortDate)
        CHoraFinal.Text = Replace(HoraFin, ":", "")
        BuscarTickets(1)
    End Sub

    ''' <summary>
    ''' Builds the movement query for one of eight filter types, saves it with its parameters in
    ''' Session for paging, binds it, and refreshes the queue. Callers set LFiltro before calling,
    ''' and this method appends the date range to it.
    ''' </summary>
    Protected Sub BuscarTickets(ByVal TipoBusqueda As Integer)
        Dim Sql As String = ""
        Dim HoraIni, HoraFin As String
        Dim FechaHoraInicial As DateTime
        Dim FechaHoraValidar As DateTime
        Dim ex As Exception

        ' Turns the four-digit fields into HH:mm. For example, "0930" becomes "09:30", taken from
        ' the first two and last two characters.
        HoraIni = Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        HoraFin = Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)

        Try
            ' With a limit, the start may not be earlier than now minus limit × 10 minutes. For
            ' example, with limit "3" at 10:00 and a requested start of 08:00, the check time is
            ' 09:30, so the start is moved to 09:30 and the message reads "Limitado a 30 Minutos".
            If CReImpresionLimitada.Text.Trim <> "0" Then
                FechaHoraValidar = DateAdd(DateInterval.Minute, -(CReImpresionLimitada.Text * 10), Now)
                FechaHoraInicial = CFechaInicial.Value & " " & HoraIni
                If FechaHoraInicial < FechaHoraValidar Then
                    CFechaInicial.Value = FechaHoraValidar.ToShortDateString
                    HoraIni = FechaHoraValidar.ToString("HH:mm")
                    CHoraInicial.Text = Fechas.Hora4(HoraIni)
                    LMensaje.Text = "Limitado a " & CReImpresionLimitada.Text & "0 Minutos"
                Else
                    LMensaje.Text = ""
                End If
            End If
        Catch ex
            ' A limit text that can't be converted to a number, or a start date that can't be
            ' parsed, lands here. The window is left as entered.
            LMensaje.Text = "Opcion 2 de Usuario esta mal Configurada"
        End Try

        ' Every parameter is added on every search, even when the chosen filter type doesn't use
        ' it. Dates go in as "date HH:mm" strings.
        Dim Parametros As New Hashtable
        Parametros.Add("@NumEs", CNumEs.Text)
        Parametros.Add("@FechaInicial", CFechaInicial.Value & " " & HoraIni)
        Parametros.Add("@FechaFinal", CFechaFinal.Value & " " & HoraFin)
        Parametros.Add("@NumDespachador", CNumDespachador.Text)
        Parametros.Add("@NumPosCarga", CNumPosCarga.Text)
        Parametros.Add("@Lado", CLadoGasolinera.Text)

        ' Set DateFormat dmy makes SQL Server read the string date parameters as day-month-year.
        ' Convert style 20 cut to char(16) shows Fecha as yyyy-mm-dd hh:mi. The subqueries turn
        ' foreign keys into display names.
        Sql = "Set DateFormat dmy Select Producto, NumMov, PosCarga = (Select Descripcion From TPoscarga Where NumPoscarga = TMovs.NumPosCarga), Volumen, Monto, Fecha=convert(char(16),Fecha,20), EdoImp=(Select Descripcion From TEstadosImpresion Where EstadoImp = TMovs.EstadoImp), " & _
            "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
            "Empresa=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
            "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " & _
            "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " & _
            "NumImpresora=(Select NumImpresora From TPosCarga Where NumPosCarga = TMovs.NumPosCarga and NumEs = @NumEs) " & _
            "From TMovs "

        ' Types 1 to 7 all limit to this station and either a position or NumPosCarga > 0. They
        ' differ by TipoMov (2, 3 or both), dispatcher, position, or EstadoImp = 1.
        Select Case TipoBusqueda
            Case 1
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov in (2,3) and NumPosCarga > 0 and NumEs = @NumEs"
            Case 2
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov in (2,3) and NumPosCarga > 0 and NumEs = @NumEs and NumDespachador = @NumDespachador"
            Case 3
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov in (2,3) and NumPosCarga = @NumPosCarga and NumEs = @NumEs"
            Case 4
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov = 2 and NumPosCarga > 0 and NumEs = @NumEs"
            Case 5
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov in (2,3) and NumPosCarga > 0 and EstadoImp = 1 and NumEs = @NumEs"
            Case 6
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov = 3 and NumPosCarga > 0 and NumEs = @NumEs"
            Case 7
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov = 3 and NumPosCarga = 0 and NumEs = @NumEs"
            Case 8
                Sql = Sql & "Where Fecha Between @FechaInicial and @FechaFinal and TipoMov in (2,3) and Producto > 3 and NumDespachador > 0 "
        End Select

        ' Type 8 gets neither the station nor the side filter. Every other type is also limited to
        ' positions whose description contains the side letter.
        If TipoBusqueda = 8 Then
            Sql = Sql & " Order By Fecha Desc"
        Else
            Sql = Sql & " and NumPoscarga in (Select NumPoscarga From TPosCarga Where Descripcion like '%' + @Lado + '%') " & " Order By Fecha Desc"
        End If

        ' The query and parameters are kept in Session because DatosTickets_PageIndexChanged
        ' rebinds from there. The page index goes back to 0 so a smaller new result doesn't leave
        ' the grid on a page that no longer exists.
        Session.Item("Sql") = Sql
        Session.Item("SqlParametros") = Parametros
        DatosTickets.CurrentPageIndex = 0
        Call DoDataBind(Sql, Parametros)
        VerColaImpresion()
        LFiltro.Text = LFiltro.Text & " (" & CFechaInicial.Value.ToString & " " & HoraIni & " - " & CFechaFinal.Value.ToString & " " & HoraFin & ")"
    End Sub

    ''' <summary>
    ''' Fills a DataSet rather than reading from a data reader. DataGrid default paging needs a
    ''' collection that can be counted, so the DataView is bound. It then colours the visible rows.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String, Optional ByVal Parametros As Hashtable = Nothing)
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim myConnection As SqlClient.SqlConnection = Nothing

        AdaptadorDatos = Nothing
        Dim Conexion As String = Application.Item("Conexion")

        Try
            myConnection = New SqlClient.SqlConnection(Conexion)
            myConnection.Open()
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            AdaptadorDatos = New SqlClient.SqlDataAdapter(Sql, myConnection)
            AgregarParametros(AdaptadorDatos.SelectCommand, Parametros)
            ds = New DataSet()
            AdaptadorDatos.Fill(ds, "TMovs")
            DatosTickets.DataSource = ds.Tables("TMovs").DefaultView
            DatosTickets.DataBind()
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            myConnection.Close()
            myConnection = Nothing
        End Try

        ' Only the items of the current page exist, so colouring runs again after every bind. The
        ' text of cell 12 sets the colour of cell 4: 1 green, 2 red, 3 black, anything else
        ' silver.
        Dim i As Integer
        For i = 0 To DatosTickets.Items.Count - 1
            'Color
            Dim sEstatus As String
            sEstatus = DatosTickets.Items(i).Cells(12).Text
            If sEstatus = "1" Then 'Verde
                DatosTickets.Items(i).Cells(4).ForeColor = Drawing.Color.Green
            ElseIf sEstatus = "2" Then 'Rojo
                DatosTickets.Items(i).Cells(4).ForeColor = Drawing.Color.Red
            ElseIf sEstatus = "3" Then 'Negro
                DatosTickets.Items(i).Cells(4).ForeColor = Drawing.Color.Black
            Else 'Plateado
                DatosTickets.Items(i).Cells(4).ForeColor = Drawing.Color.Silver
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebinds the query stored by the last BuscarTickets at the new page. Before any search, both
    ''' Session values are Nothing.
    ''' </summary>
    Private Sub DatosTickets_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTickets.PageIndexChanged
        DatosTickets.CurrentPageIndex = e.NewPageIndex
        Call DoDataBind(Session.Item("Sql"), Session.Item("SqlParametros"))
    End Sub

    ''' <summary>
    ''' The grid's delete command queues the row's movement for reprinting. Cell 1 holds NumMov,
    ''' cell 4 the amount and cell 11 the position's printer. The check on cell 2 compares text, not
    ''' numbers.
    ''' </summary>
    Private Sub DatosTickets_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTickets.DeleteCommand

        If e.Item.Cells(2).Text > "0" Then

            Dim sqlCommand As New SqlClient.SqlCommand
            Dim myConnection As SqlClient.SqlConnection = Nothing
            Dim Conexion As String = Application.Item("Conexion")
            Dim Sql As String = ""
            Dim NumImpresora As Integer
            Dim EncontroRegistro As Boolean = False


            Try
                myConnection = New SqlClient.SqlConnection(Conexion)
                myConnection.Open()
                sqlCommand.Connection = myConnection
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' With ChkMismaImpresora checked, the printer comes from cell 11. If that text isn't a
            ' number, the conversion fails and the printer chosen in the list is used instead.
            If ChkMismaImpresora.Checked Then
                Try
                    NumImpresora = e.Item.Cells(11).Text
                Catch
                    NumImpresora = CImpresora.SelectedItem.Value
                End Try
            Else
                NumImpresora = CImpresora.SelectedItem.Value
            End If
            Try
                Sql = "Declare @NumPosCarga int Select @NumPosCarga = NumPosCarga From TMovs Where NumMov = @NumMov Insert Into TImpresionesPend (NumEs, NumMov, NumImpresora, Monto) Values (@NumEs, @NumMov, @NumImpresora, @Monto)"
                sqlCommand.CommandTimeout = TimeOutCommand
                sqlCommand.CommandText = Sql
                sqlCommand.Parameters.AddWithValue("@NumMov", e.Item.Cells(1).Text)
                sqlCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                sqlCommand.Parameters.AddWithValue("@NumImpresora", NumImpresora)
                ' Thousands separators are removed before conversion. For example, "1,234.50"
                ' becomes 1234.50.
                sqlCommand.Parameters.AddWithValue("@Monto", CDec(Replace(e.Item.Cells(4).Text, ",", "")))
                sqlCommand.ExecuteNonQuery()
            Catch
                ' Any failure of the insert, of any kind, is reported as the movement already
                ' being in the queue.
                EncontroRegistro = True
            Finally
                myConnection.Close()
                myConnection = Nothing
                ' Sits in Finally so the queue grid is rebound whether or not the insert worked.
                VerColaImpresion()
            End Try

            If EncontroRegistro Then
                LMensaje.Text = "El Movimiento " & e.Item.Cells(1).Text & " de " & e.Item.Cells(4).Text & " ya esta en la cola de Impresion"
                LMensaje.ForeColor = Drawing.Color.Red
            Else
                LMensaje.Text = "El Movimiento " & e.Item.Cells(1).Text & " de " & e.Item.Cells(4).Text & " se envio a Impresion"
                LMensaje.ForeColor = Drawing.Color.Black
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds a lookup grid chosen by DespPos: "DESP" for dispatchers, "POS" for load positions. Any
    ''' other value binds nothing.
    ''' </summary>
    Protected Sub DoDataBindDespPos(ByVal DespPos As String, ByVal Sql As String, Optional ByVal Parametros As Hashtable = Nothing)
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim myConnection As SqlClient.SqlConnection = Nothing

        AdaptadorDatos = Nothing
        Dim Conexion As String = Application.Item("Conexion")

        Try
            myConnection = New SqlClient.SqlConnection(Conexion)
            myConnection.Open()
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            Select Case DespPos
                Case "DESP"
                    AdaptadorDatos = New SqlClient.SqlDataAdapter(Sql, myConnection)
                    AgregarParametros(AdaptadorDatos.SelectCommand, Parametros)
                    ds = New DataSet()
                    AdaptadorDatos.Fill(ds, "TDespPos")
                    DatosDespachador.DataSource = ds.Tables("TDespPos").DefaultView
                    DatosDespachador.DataBind()
                    Dim i As Integer
                    ' Dispatcher rows whose cell 1 reads "0" are painted white on red. This
                    ' repeats after each bind because colours are not kept with the data.
                    For i = 0 To DatosDespachador.Items.Count - 1
                        'Color 
                        If DatosDespachador.Items(i).Cells(1).Text = "0" Then 'Rojo
                            DatosDespachador.Items(i).BackColor = Drawing.Color.Red
                            DatosDespachador.Items(i).ForeColor = Drawing.Color.White
                        End If
                    Next
                Case "POS"
                    AdaptadorDatos = New SqlClient.SqlDataAdapter(Sql, myConnection)
                    AgregarParametros(AdaptadorDatos.SelectCommand, Parametros)
                    ds = New DataSet()
                    AdaptadorDatos.Fill(ds, "TDespPos")
                    DatosPosCarga.DataSource = ds.Tables("TDespPos").DefaultView
                    DatosPosCarga.DataBind()
            End Select
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            myConnection.Close()
            myConnection = Nothing
        End Try

    End Sub

    Private Sub BtnTodas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTodas.Click
        LFiltro.Text = "TODAS"
        BuscarTickets(1)
    End Sub

    Private Sub BtnDespachador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDespachador.Click
        Dim Sql As String = ""
        Dim Parametros As New Hashtable
        ' The search term comes from Session rather than the text box. If it is Nothing it is sent
        ' as "", so the LIKE filters match every dispatcher.
        Parametros.Add("@Busqueda", Session.Item("CBusqueda2"))
        ' Dispatchers named 'BORRADO.' and number 0 are left out. CreditoMax-(-Saldo) adds the
        ' balance; for example, 1000 and -200 give 800.
        Sql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Nombre, CreditoMax=(CreditoMax-(-Saldo)) From TDespachadores Where Nombre <> 'BORRADO.' and " & _
                "(Identificador Like '%' + @Busqueda + '%' or SobreNombre like '%' + @Busqueda + '%' or Nombre like '%' + @Busqueda + '%') and NumDesp > 0 " & _
        "Order by Nombre"
        PanelBusqueda.Visible = False
        PanelDespachadores.Visible = True
        Call DoDataBindDespPos("DESP", Sql, Parametros)
    End Sub

    Private Sub BtnPosicionCarga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPosicionCarga.Click
        Dim Sql As String = ""
        Dim Parametros As New Hashtable
        Parametros.Add("@NumEs", CNumEs.Text)
        Parametros.Add("@Lado", CLadoGasolinera.Text.Trim)
        ' Lists this station's positions on the current side. An empty side lists them all.
        Sql = "Select NumEs, NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs  and Descripcion like '%' + @Lado + '%' Order By NumPosCarga "
        PanelBusqueda.Visible = False
        PanelPosCargas.Visible = True
        Call DoDataBindDespPos("POS", Sql, Parametros)

    End Sub

    Private Sub BtnVentasContado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVentasContado.Click
        LFiltro.Text = "Solo Ventas de Contado"
        BuscarTickets(4)
    End Sub

    Private Sub BtnErroresImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnErroresImp.Click
        LFiltro.Text = "Solo Errores de Impresion"
        BuscarTickets(5)
    End Sub

    Private Sub BtnVentasEmpresas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVentasEmpresas.Click
        LFiltro.Text = "Solo Ventas de Empresa"
        BuscarTickets(6)
    End Sub

    ''' <summary>
    ''' Fills the dispatcher search box from Identificador in mode 2, then searches with it.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Request.Item("idenvalidar"), Request.Item("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        BuscarDespachador()
    End Sub

    Private Sub BtnBuscarDespachador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarDespachador.Click
        BuscarDespachador()
    End Sub

    ''' <summary>
    ''' Searches dispatchers by the text box and restarts at the first page. Paging repeats the same
    ''' query because it is not stored anywhere.
    ''' </summary>
    Protected Sub BuscarDespachador()
        Dim Sql As String = ""
        Dim Parametros As New Hashtable
        Parametros.Add("@Busqueda", CBusqueda2.Text)
        DatosDespachador.CurrentPageIndex = 0
        Sql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Nombre, CreditoMax=(CreditoMax-(-Saldo)) From TDespachadores Where Nombre <> 'BORRADO.' and " & _
               "(Identificador Like '%' + @Busqueda + '%' or SobreNombre like '%' + @Busqueda + '%' or Nombre like '%' + @Busqueda + '%') and NumDesp > 0 " & _
       "Order by Nombre"

        Call DoDataBindDespPos("DESP", Sql, Parametros)
    End Sub

    Private Sub DatosDespachador_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosDespachador.PageIndexChanged
        Dim Sql As String = ""
        Dim Parametros As New Hashtable
        Parametros.Add("@Busqueda", CBusqueda2.Text)

        Sql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Nombre, CreditoMax=(CreditoMax-(-Saldo)) From TDespachadores Where Nombre <> 'BORRADO.' and " & _
              "(Identificador Like '%' + @Busqueda + '%' or SobreNombre like '%' + @Busqueda + '%' or Nombre like '%' + @Busqueda + '%') and NumDesp > 0 " & _
      "Order by Nombre"
        DatosDespachador.CurrentPageIndex = e.NewPageIndex
        Call DoDataBindDespPos("DESP", Sql, Parametros)
    End Sub

    ''' <summary>
    ''' Picking a dispatcher puts its number from cell 0 into CNumDespachador, shows its cell-2 name
    ''' in the filter label, and returns to the ticket search with filter type 2.
    ''' </summary>
    Private Sub DatosDespachador_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDespachador.ItemCommand
        If e.Item.Cells(0).Text > "0" Then
            CNumDespachador.Text = e.Item.Cells(0).Text
            PanelBusqueda.Visible = True
            PanelDespachadores.Visible = False
            LFiltro.Text = "Despachador " & e.Item.Cells(2).Text.Trim
            BuscarTickets(2)
        End If
    End Sub

    ''' <summary>
    ''' Unlike BtnPosicionCarga, this position search filters by the typed text and not by side.
    ''' </summary>
    Private Sub BtnBuscarPosicion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarPosicion.Click
        Dim Sql As String = ""
        Dim Parametros As New Hashtable
        Parametros.Add("@NumEs", CNumEs.Text)
        Parametros.Add("@Busqueda", CBusqueda3.Text)
        DatosPosCarga.CurrentPageIndex = 0
        Sql = "Select NumEs, NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs and Descripcion Like '%' + @Busqueda + '%'"
        Call DoDataBindDespPos("POS", Sql, Parametros)
    End Sub

    Private Sub DatosPosCarga_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosPosCarga.PageIndexChanged
        Dim Sql As String = ""
        Dim Parametros As New Hashtable
        Parametros.Add("@NumEs", CNumEs.Text)
        Parametros.Add("@Busqueda", CBusqueda3.Text)
        Sql = "Select NumEs, NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs and Descripcion Like '%' + @Busqueda + '%'"
        DatosPosCarga.CurrentPageIndex = e.NewPageIndex
        Call DoDataBindDespPos("POS", Sql, Parametros)
    End Sub

    ''' <summary>
    ''' Picking a position stores its number from cell 0 and runs filter type 3, which matches that
    ''' exact NumPosCarga.
    ''' </summary>
    Private Sub DatosPosCarga_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosPosCarga.ItemCommand
        If e.Item.Cells(0).Text > "0" Then
            CNumPosCarga.Text = e.Item.Cells(0).Text
            PanelBusqueda.Visible = True
            PanelPosCargas.Visible = False
            LFiltro.Text = "Posicion de Carga " & e.Item.Cells(0).Text.Trim
            BuscarTickets(3)
        End If
    End Sub

    Private Sub BtnRegresar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegresar1.Click
        Regresar()
    End Sub

    ''' <summary>
    ''' Shows the search panel again and hides both lookup panels. BtnRegresar2 sets the same three
    ''' values itself.
    ''' </summary>
    Protected Sub Regresar()
        PanelBusqueda.Visible = True
        PanelDespachadores.Visible = False
        PanelPosCargas.Visible = False
    End Sub

    Private Sub BtnRegresar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegresar2.Click
        PanelBusqueda.Visible = True
        PanelDespachadores.Visible = False
        PanelPosCargas.Visible = False
    End Sub

    Private Sub BtnVentasManuales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVentasManuales.Click
        LFiltro.Text = "Solo Ventas Manuales"
        BuscarTickets(7)
    End Sub

    ''' <summary>
    ''' Type 8 lists product codes above 3 with a dispatcher, across all stations and sides in the
    ''' window.
    ''' </summary>
    Protected Sub BtnSoloPuntoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSoloPuntoVenta.Click
        LFiltro.Text = "Solo Punto Venta"
        BuscarTickets(8)
    End Sub
End Class
