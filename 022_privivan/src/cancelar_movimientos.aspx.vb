Imports System.Web
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail

Partial Class cancelar_movimientos
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, postbacks included, before any button or grid handler. It refreshes
    ''' the session identifier, checks permission 107 and re-reads the station number, so the later
    ''' handlers can read LUsuario, CNumUsuario and CNumEs from the controls filled here.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        cmd = New SqlCommand()
        Dim sqlcmd1 As String
        Dim Dr As SqlDataReader = Nothing
        Dim ConexionStr As String
        ConexionStr = Application("Conexion")
        sqlcmd1 = ""

        Try
            ' The identifier is rebuilt from the client address and the posted idenvalidar2 value.
            ' The result is written into the hidden field idenvalidar, so the next postback
            ' carries it back.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch ex As Exception
            ' A failure ends the request with a redirect to the error page, code 1100.
            ' Codificar.QuitarCambioDeLinea strips line breaks from the message so it fits in the
            ' query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' adaptador copies IDSession. The station lookup below uses that value as the
            ' TEstacionesTrabajo.Identificador key.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' This connection serves only the permission branch and the station query, and the
            ' Finally of the station query closes it. If opening fails, the redirect carries the
            ' database and server names from Application state.
            Conn = New SqlConnection(ConexionStr)
            Conn.Open()
            cmd.Connection = Conn
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Selvoto As New ClassSelvoto
        ' Permission 107 is checked. Result 0 goes to the error page, -1 means no privilege, 1
        ' fills the user name and number, and 2 means a suspended user. Each denying branch closes
        ' the connection itself, because the redirect ends the request before the Finally further
        ' down is ever entered. Any other result falls through without filling the user labels.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 107)
            Case 0
                Conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The four mensaje session values are shown by selvoto_operacion.aspx when it is
                ' called with mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cancelacion de Movimientos"
                Session("mensaje3") = "Opcion: Ajuste de Saldo por Facturar"
                Session("mensaje4") = ""
                Conn.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Conn.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        'Leemos el numero de Estacion
        Try
            ' NumEs is read for the station that matches adaptador. If there is no row, Dr.Item
            ' throws. The empty Catch then leaves CNumEs as it was, and the Finally still closes
            ' the connection.
            sqlcmd1 = "Select NumEs From TEstacionesTrabajo " & "Where Identificador = '" + Session("adaptador") + "'"
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sqlcmd1
            Dr = cmd.ExecuteReader()
            Dr.Read()
            CNumEs.Text = Dr.Item("NumEs")
            Dr.Close()
        Catch ex As Exception
        Finally
            Conn.Close()
            Conn = Nothing
        End Try


        ' The defaults are set only on the first GET, so a postback keeps the range the user
        ' typed. The date range starts and ends today, and the hours cover the whole day as 0000
        ' to 2359.
        If Not Page.IsPostBack Then
            CFechaInicial.Value = FormatDateTime(Now, DateFormat.ShortDate)
            CFechaFinal.Value = CFechaInicial.Value
            CHoraInicial.Text = "0000"
            CHoraFinal.Text = "2359"
            Javascript.SetFocusControl("CFolios", Page)
            ' Pressing a key in the company search box calls the client function submitbuscar with
            ' the name of BtnBuscar.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If
        ' The message label is cleared on each load. A cancel result set later in the same request
        ' is therefore shown only once.
        LMensaje.Text = ""
    End Sub

    ''' <summary>
    ''' This is a shortcut that searches the last thirty minutes up to now.
    ''' </summary>
    Private Sub BtnMediaHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMediaHora.Click
        Minutos(-30)
    End Sub

    Private Sub Btn5Minutos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn5Minutos.Click
        Minutos(-5)
    End Sub

    ''' <summary>
    ''' Searches with whatever dates and hours are currently in the range fields.
    ''' </summary>
    Private Sub BtnTodas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTodas.Click
        BuscarTicketsRapido()
    End Sub

    ''' <summary>
    ''' Sets the range from Now plus Min up to Now, then searches. At 10:05 with Min = -30, the
    ''' start is 09:35 and CHoraInicial becomes "0935", while CHoraFinal becomes "1005". The date is
    ''' computed from the same shifted moment, so at 00:10 the start date moves back to the previous
    ''' day.
    ''' </summary>
    Protected Sub Minutos(ByVal Min As Integer)
        Dim HoraFinal As String
        Dim Hora As String
        Hora = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now), DateFormat.ShortTime)
        HoraFinal = FormatDateTime(Now, DateFormat.ShortTime)
        CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now), DateFormat.ShortDate)
        CHoraInicial.Text = Replace(Hora, ":", "")
        CFechaFinal.Value = FormatDateTime(Now, DateFormat.ShortDate)
        CHoraFinal.Text = Replace(HoraFinal, ":", "")
        BuscarTicketsRapido()
    End Sub

    ''' <summary>
    ''' Searches TMovs for the selected company between two date-and-hour limits. The four-digit
    ''' hour boxes are split back into hh:mm, so "0935" becomes "09:35". Set DateFormat dmy makes
    ''' the server read the date text as day, month, year. Between includes both limits. Entero
    ''' needs CNumEmpresa to hold a number, which DatosEmpresa_EditCommand or BuscarNota puts there.
    ''' </summary>
    Protected Sub BuscarTicketsRapido()
        Dim Sql As String = ""
        Dim HoraInicial As String
        Dim HoraFinal As String
        HoraInicial = Left(CHoraInicial.Text, 2) + ":" + Right(CHoraInicial.Text, 2)
        HoraFinal = Left(CHoraFinal.Text, 2) + ":" + Right(CHoraFinal.Text, 2)
        Sql = "Set DateFormat dmy " + _
            "Select NumEs, NumMov, Volumen, Monto, NumEmpresa, NumPosCarga, TipoMov, NumFactura, " + _
            "Fecha=convert(char(16),Fecha,20), " + _
            "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " + _
            "Empresa=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " + _
            "DescripcionProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " + _
            "From TMovs Where Fecha Between '" + Replace(CFechaInicial.Value, "'", "''") + " " + Replace(HoraInicial, "'", "''") + "' and " + _
            "'" + Replace(CFechaFinal.Value, "'", "''") + " " + Replace(HoraFinal, "'", "''") + "' and NumEmpresa = " + _
            Entero(CNumEmpresa.Text) + "  Order By Fecha Desc"
        ' The query is kept in session so that paging can rebind the same rows. The page index
        ' goes back to 0 because the new result may have fewer pages than the current index.
        Session("Sql") = Sql
        DatosTickets.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub

    ' Función que hace el bindeo de los datos para la Grid TMovs
    ' Recibe la instrucción SQL  que determina los datos a cargar
    Protected Sub DoDataBind(ByVal Sql As String)
        ' Opens its own connection, fills table TMovs in a new DataSet and binds its default view
        ' to DatosTickets. The Finally closes the connection whether the fill succeeds or not.
        Dim Conn As SqlConnection = Nothing
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim i As Integer
        Dim Str As String
        Str = Application("Conexion")
        Try
            Conn = New SqlConnection(Str)
            Conn.Open()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Da = New SqlDataAdapter(Sql, Conn)
            Ds = New DataSet
            Da.Fill(Ds, "TMovs")
            DatosTickets.DataSource = Ds.Tables("TMovs").DefaultView
            DatosTickets.DataBind()
        Catch
            ' On a failed fill, the query text is passed as the second argument to
            ' QuitarCambioDeLinea and the user goes to the error page with back=-2.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' Items holds only the rows rendered for the current page. For each of them whose sixth
        ' cell holds a nonzero number, the ninth cell's text is blanked. CDbl throws if that
        ' cell's text is not numeric.
        For i = 0 To DatosTickets.Items.Count - 1
            If CDbl(DatosTickets.Items(i).Cells(5).Text) <> 0 Then
                DatosTickets.Items(i).Cells(8).Text = ""
            End If
        Next i

    End Sub

    ''' <summary>
    ''' The grid's delete command selects a movement for cancellation. The test is a string
    ''' comparison, so any text that sorts after "0", such as "15", passes. BanderaEmpresa is reset
    ''' to "0" first so that BuscarNota starts the reassignment flow from its beginning.
    ''' </summary>
    Private Sub DatosTickets_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTickets.DeleteCommand
        PanelTipoBusqueda.Visible = True
        If e.Item.Cells(1).Text > "0" Then
            BanderaEmpresa.Text = "0"
            ' When BuscarNota returns True, the preview panel replaces the quick search. When it
            ' returns False after setting BanderaEmpresa to "1", the movement needs a target
            ' company, so the company search panels are shown. Otherwise the reason in CMensaje is
            ' shown in an alert.
            If BuscarNota(e.Item.Cells(1).Text) Then
                PanelNota.Visible = True
                PanelBusquedaRapida.Visible = False
            ElseIf BanderaEmpresa.Text = "1" Then
                PanelBusquedaEmpresas.Visible = True
                PanelEmpresa.Visible = True
                PanelFechas.Visible = False
                PanelBusquedaFolio.Visible = False
                Mensaje.alert(CMensaje.Text)
            Else
                Mensaje.alert(CMensaje.Text)
                PanelBusquedaRapida.Visible = True
                PanelNota.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paging reruns the query stored by the last search rather than rebuilding it from the current
    ''' fields.
    ''' </summary>
    Private Sub DatosTickets_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTickets.PageIndexChanged
        DatosTickets.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    ''' <summary>
    ''' Does the same as selecting a grid row, but takes the folio typed in CFolios. A blank box
    ''' does nothing.
    ''' </summary>
    Private Sub BtnFolios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFolios.Click
        BanderaEmpresa.Text = "0"
        If Trim(CFolios.Text) <> "" Then
            If BuscarNota(Trim(CFolios.Text)) Then
                PanelNota.Visible = True
                PanelBusquedaRapida.Visible = False
            ElseIf BanderaEmpresa.Text = "1" Then
                PanelBusquedaEmpresas.Visible = True
                Mensaje.alert(CMensaje.Text)
            Else
                Mensaje.alert(CMensaje.Text)
                PanelBusquedaRapida.Visible = True
                PanelNota.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads one movement and fills the visible preview labels and the hidden fields that
    ''' BtnCancelarNota reads on a later postback. It then rejects movements that are already
    ''' cancelled or invoiced. Next it picks a preview query per TipoMov, showing each affected
    ''' balance before and after the cancellation. Last, it checks the optional remote centers. It
    ''' returns True only when the preview was fully loaded. Every early False return closes the
    ''' connection itself, because the final Finally is not reached.
    ''' </summary>
    Protected Function BuscarNota(ByVal NumMov As String) As Boolean
        Dim NumDespachador As Integer
        Dim NumEmpresa As Integer
        Dim NumConductor As Integer
        Dim NumVehiculo As Integer
        Dim Cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        Cmd = New SqlCommand()
        Dim Dr As SqlDataReader = Nothing
        Dim ConexionStr As String
        Dim SqlCmd As String
        ConexionStr = Application("Conexion")
        SqlCmd = ""
        Dim SecDespacho As String = ""
        Dim TipoMovTmp As String = ""
        Try
            Conn = New SqlConnection(ConexionStr)
            Conn.Open()
            Cmd.Connection = Conn
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Prod keeps the raw product code, while Producto is reused as an alias for the
            ' product description. CLng makes a non-numeric NumMov throw inside this Try, which
            ' sends the user to the error page.
            SqlCmd = "Select NumMov, NumMovFact, NumFactura, NumSerie, Volumen, Precio, Fecha, FechaFact, Monto, SecDespacho, " + _
                    "TipoMov, NumDespachador, NumPosCarga, NumKioscoSelvoto, NumEmpresa, NumConductor, NumVehiculo, Cancelado, " + _
                    "Prod = Producto, FolioCR, " + _
                    "Descripcion, Producto = (Select Descripcion From TProductos Where Producto = TMovs.Producto), " + _
                    "Codigo = (Select Codigo From TProductos Where Producto = TMovs.Producto), " + _
                    "Tipo = (Select Tipo From TProductos Where Producto = TMovs.Producto), " + _
                    "DescripcionTipoMov=(Select Descripcion From TTipoMov Where TipoMov = TMovs.TipoMov) " + _
                    "From TMovs Where NumMov = " + CLng(NumMov).ToString
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = SqlCmd
            Dr = Cmd.ExecuteReader()
            ' The result of Read is not tested. A missing row, or a NULL in any column copied into
            ' a Text property, makes the conversion throw, and the Catch redirects to the error
            ' page.
            Dr.Read()
            LTipoMov.Text = Dr.Item("DescripcionTipoMov")
            LNumMov.Text = Dr.Item("NumMov")
            CNumMovFact.Text = Dr.Item("NumMovFact")
            CNumFactura.Text = Dr.Item("NumFactura")
            CNumSerie.Text = Dr.Item("NumSerie")
            LVolumen.Text = FormatNumber(Dr.Item("Volumen"), 2)
            LPrecio.Text = FormatCurrency(Dr.Item("Precio"), 2)
            LFecha.Text = Fechas.FechaHora(Dr.Item("Fecha"))
            CFechaFact.Text = Fechas.FechaHora(Dr.Item("FechaFact"))
            LProducto.Text = Dr.Item("Producto")
            CCodigo.Text = Dr.Item("Codigo")
            CTipo.Text = Dr.Item("Tipo")
            CProducto.Text = Dr.Item("Prod")
            CDescripcion.Text = Dr.Item("Descripcion")
            LMonto.Text = FormatCurrency(Dr.Item("Monto"), 2)

            ' The amount is kept as formatted currency, for example "$1,200.00". Every later query
            ' strips "$" and "," to get 1200.00 back as a number.
            LMonto1.Text = FormatCurrency(Dr.Item("Monto"), 2)
            LMonto2.Text = FormatCurrency(Dr.Item("Monto"), 2)
            CFolioCR.Text = Dr.Item("FolioCR")
            SecDespacho = Trim(Dr.Item("SecDespacho"))
            TipoMovTmp = Trim(Dr.Item("TipoMov"))
            CTipoMov.Text = Trim(Dr.Item("TipoMov"))
            ' For types 7 and 8 the Cancelled flag comes from the Cancelado column. For the other
            ' types it comes from NumFactura: "0" gives "0" and anything else gives "1". The -100
            ' that BtnCancelarNota writes on cancellation therefore reads as "1".
            If CTipoMov.Text = "7" Or CTipoMov.Text = "8" Then
                CCanceladoX.Text = Dr.Item("Cancelado")
            Else
                If CNumFactura.Text = "0" Then
                    CCanceladoX.Text = "0"
                Else
                    CCanceladoX.Text = "1"
                End If
            End If
            NumDespachador = Dr.Item("NumDespachador")
            CNumEmpresa.Text = Dr.Item("NumEmpresa")
            NumConductor = Dr.Item("NumConductor")
            NumVehiculo = Dr.Item("NumVehiculo")
            CNumPosCarga.Text = Dr.Item("NumPosCarga")
            CNumKioscoSelvoto.Text = Dr.Item("NumKioscoSelvoto")
        Catch ex As Exception
            CMensaje.Text = "ERROR AL LEER BASE DE DATOS"
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SqlCmd))
        Finally
            If Dr IsNot Nothing Then Dr.Close()
        End Try
        ' A movement that is already cancelled is rejected when it has no loading position
        ' (NumPosCarga 0) or when it is of type 3.
        If CCanceladoX.Text = "1" And CInt(CNumPosCarga.Text) = 0 Then
            CMensaje.Text = "Este Movimiento ya fue cancelado anteriormente"
            Conn.Close()
            Conn = Nothing
            BuscarNota = False
            Exit Function
        ElseIf CCanceladoX.Text = "1" And TipoMovTmp = "3" Then
            CMensaje.Text = "Este Movimiento ya fue cancelado anteriormente"
            Conn.Close()
            Conn = Nothing
            BuscarNota = False
            Exit Function
        End If
        ' Except for invoice payments (types 7 and 8), a movement whose NumFactura is above zero
        ' is invoiced and cannot be cancelled. The value -100 is not above zero, so it does not
        ' trip this test.
        If TipoMovTmp = "7" Or TipoMovTmp = "8" Then
            'Paso la Validacion, Se puede cancelar.
        Else
            If CDbl(CNumFactura.Text) > 0 Then
                CMensaje.Text = "Este Movimiento Esta Facturado y no puede ser Cancelado"
                Conn.Close()
                Conn = Nothing
                BuscarNota = False
                Exit Function
            End If
        End If
        ' Each branch that continues sets SqlCmd to a query returning Nombre1, Saldo and SaldoAnt1
        ' for the main party, and Nombre2, Saldo2 and SaldoAnt2 for an optional second party.
        ' Nombre2 = 0 means there is no second party. Saldo is the current balance, and SaldoAnt1
        ' is the balance the cancellation would leave.
        Select Case TipoMovTmp
            Case "0"
                LAfectado.Text = "Datos de la Empresa"
                ' Cancelling a credit (Abono) lowers the company balance. With Saldo 5000 and an
                ' amount of $1,200.00, SaldoAnt1 is 5000-(1200.00) = 3800.
                SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo-(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                    "Saldo2 = 0, SaldoAnt2 = 0 " + _
                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                CMensaje.Text = "Abono"
                LAfectadoNombre2.Text = ""
                LTipoMov.Text = "Abono"
            Case "1"
                LAfectado.Text = "Datos de la Empresa"
                ' Cancelling a charge (Cargo) adds the amount back. With Saldo 5000 and an amount
                ' of $1,200.00, SaldoAnt1 is 6200.
                SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                    "Saldo2 = 0, SaldoAnt2 = 0 " + _
                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                CMensaje.Text = "Cargo"
                LAfectadoNombre2.Text = ""
                LTipoMov.Text = "Cargo"
            Case "2"
                ' A cash sale with a loading position and a company shows the company balance
                ' unchanged, because "0" is added. A sale with no loading position is previewed
                ' against the dispatcher's balance instead. The remaining case, a positive
                ' position without a company, is refused.
                If CInt(CNumPosCarga.Text) > 0 And CInt(CNumEmpresa.Text) > 0 Then
                    LAfectado.Text = "Datos de la Empresa"
                    SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace("0", "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                        "Saldo2 = 0, SaldoAnt2 = 0 " + _
                        "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                    CMensaje.Text = "Venta Contado Empresa"
                    LAfectadoNombre2.Text = ""
                    LTipoMov.Text = "Venta Contado Empresa"
                ElseIf CInt(CNumPosCarga.Text) = 0 Then
                    SqlCmd = "Select Nombre1 = Nombre, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                            "Saldo2 = 0, SaldoAnt2 = 0 " + _
                            "From TDespachadores Where NumDesp = " + NumDespachador.ToString
                    LAfectado.Text = "Datos de Despachador"
                    CMensaje.Text = "Venta Contado"
                    LAfectadoNombre2.Text = ""
                    LTipoMov.Text = "Venta Contado Sin PC"
                Else
                    CMensaje.Text = "Este movimiento no puede ser cancelado, ya que es una Venta de Contado que " + _
                    "no pertenece a una Empresa"
                    Conn.Close()
                    Conn = Nothing
                    BuscarNota = False
                    Exit Function
                End If
            Case "3"
                ' For a manual sale from a loading position, the cancelled branch previews two
                ' companies. The second is the company of the TMovs row whose NumMovFact equals
                ' this NumMov, and its balance gains the amount while the main balance loses it.
                If CInt(CNumPosCarga.Text) > 0 Then
                    If CDbl(CCanceladoX.Text) = 1 Then
                        SqlCmd = "Select 	Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo-(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), " + _
                            "Nombre2=(Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TMovs Where NumMovFact = " + NumMov + ")) , " + _
                            " NumEmpresa2=(Select NumEmpresa From TEmpresas Where NumEmpresa = (Select NumEmpresa From TMovs Where NumMovFact = " + NumMov + ")) , " + _
                            " Saldo2=(Select Saldo From TEmpresas Where NumEmpresa = (Select NumEmpresa From TMovs Where NumMovFact = " + NumMov + ")) , " + _
                            "SaldoAnt2=(Select (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")) From TEmpresas Where NumEmpresa = " + _
                            "(Select NumEmpresa From TMovs Where NumMovFact = " + NumMov + ")) " + _
                            "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                    Else
                        ' A sale that is not cancelled can only be cancelled by reassigning it to
                        ' another company. The first pass sets BanderaEmpresa to "1" and returns
                        ' False, so the caller shows the company list. After a company is picked,
                        ' DatosEmpresa_EditCommand sets the flag to "2", fills CNumEmpresa2 and
                        ' calls this function again.
                        If BanderaEmpresa.Text = "0" Then
                            CMensaje.Text = "Este movimiento SOLO puede ser cancelado si es Reasignado a otra empresa, " + _
                            "Seleccione la empresa a la que se reasignara de la lista siguiente"
                            BanderaEmpresa.Text = "1"
                            Conn.Close()
                            Conn = Nothing
                            BuscarNota = False
                            Exit Function
                        ElseIf BanderaEmpresa.Text = "2" Then
                            SqlCmd = "Select Nombre1=RazonSocial, Saldo, " + _
                                    "Nombre2=isnull((Select RazonSocial From TEmpresas Where NumEmpresa = " + Entero(CNumEmpresa2.Text) + "), 0) , " + _
                                    "CreditoMax=isnull((Select Saldo From TEmpresas Where NumEmpresa = " + Entero(CNumEmpresa2.Text) + "), 0) " + _
                                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                            ' In the reassignment preview, the original company gains the amount.
                            ' The chosen company CNumEmpresa2 loses it, and isnull gives 0 when
                            ' that company has no row.
                            SqlCmd = "Select 	Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), " + _
                                     "Nombre2=isnull((Select RazonSocial From TEmpresas Where NumEmpresa = " + Entero(CNumEmpresa2.Text) + "), 0) , " + _
                                     "Saldo2=isnull((Select Saldo From TEmpresas Where NumEmpresa = " + Entero(CNumEmpresa2.Text) + "), 0), " + _
                                     "SaldoAnt2=isnull((Select Saldo From TEmpresas Where NumEmpresa = " + Entero(CNumEmpresa2.Text) + "), 0)-(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ") " + _
                                     "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                            LTipoMov.Text = "Venta Real"
                        End If
                    End If
                ElseIf CDbl(CNumMovFact.Text) > 0 Then
                    If CNumMovFact.Text.Trim() <> LNumMov.Text.Trim() And CNumMovFact.Text.Trim() <> "0" Then
                        CMensaje.Text = "Venta Ticket"
                        LTipoMov.Text = "Venta de Ticket"
                    Else
                        LTipoMov.Text = "Venta Manual "
                    End If
                    LAfectadoNombre2.Text = ""
                    SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                        "Saldo2 = 0, SaldoAnt2 = 0 " + _
                        "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                ElseIf CDbl(CNumKioscoSelvoto.Text) > 0 Then
                    CMensaje.Text = "Venta Kiosco"
                    ' For kiosk sales, SecDespacho decides the second party. The values 1 to 4 use
                    ' the conductor through dbo.CreditoMax with the conductor number and 1. The
                    ' values 5 to 8 use the vehicle through dbo.CreditoMax with the vehicle number
                    ' and 2. In both, the amount is added back to the company and to the
                    ' CreditoMax figure.
                    Select Case SecDespacho
                        Case "1", "2", "3", "4"
                            'Venta de kiosco con cliente conductor. (Fleetcard)
                            SqlCmd = "Select Nombre1=RazonSocial, Saldo, " + _
                                    "Nombre2=isnull((Select Nombre From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and NumConductor = " + NumConductor.ToString + "), 0) , " + _
                                    "CreditoMax=isnull(dbo.CreditoMax(" + NumConductor.ToString + ", 1), 0) " + _
                                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                            SqlCmd = "Select 	Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), " + _
                                     "Nombre2=isnull((Select Nombre From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and NumConductor = " + NumConductor.ToString + "), 0) , " + _
                                     "Saldo2=isnull(dbo.CreditoMax(" + NumConductor.ToString + ", 1), 0), " + _
                                     "SaldoAnt2=isnull(dbo.CreditoMax(" + NumConductor.ToString + ", 1), 0)+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")" + _
                                     " From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                        Case "5", "6", "7", "8"
                            'Venta de kiosco con cliente vehículo de fleetcard
                            SqlCmd = "Select Nombre1=RazonSocial, Saldo, " + _
                                    "Nombre2=isnull((Select Descripcion From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and NumVehiculo = " + NumVehiculo.ToString + "), 0) , " + _
                                    "CreditoMax=isnull(dbo.CreditoMax(" + NumVehiculo.ToString + ", 2), 0) " + _
                                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                            SqlCmd = "Select 	Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), " + _
                                     "Nombre2=isnull((Select Descripcion From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and NumVehiculo = " + NumVehiculo.ToString + "), 0) , " + _
                                     "Saldo2=isnull(dbo.CreditoMax(" + NumVehiculo.ToString + ", 2), 0), " + _
                                     "SaldoAnt2=isnull(dbo.CreditoMax(" + NumVehiculo.ToString + ", 2), 0)+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")" + _
                                     " From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                        Case Else
                            'Venta de kiosco con cliente empresa.
                            'Se debe de abonar a la misma cuenta del cual se cargo.
                            SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                                "Saldo2 = 0, SaldoAnt2 = 0 " + _
                                "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                    End Select

                Else
                    CMensaje.Text = "Venta Manual"
                    SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                        "Saldo2 = 0, SaldoAnt2 = 0 " + _
                        "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                    LTipoMov.Text = "Venta Manual"
                End If
                ' All the manual sale variants above present the company as the affected party.
                LAfectado.Text = "Datos de la Empresa"
            Case "4", "5", "6"
                'No implementada como tipo de movimiento 
                '04@Venta Mostrador
                '05@Venta Mostrador Real
                '06@Venta Mostrador Realizada por Empresa
            Case "7"
                LAfectado.Text = "Datos de la Empresa"
                ' Cancelling an invoice payment lowers the company balance. The invoice's
                ' MontoPagado is shown as the second party and loses the same amount. Nombre2 is
                ' the invoice number, or 0 when the invoice is not found.
                SqlCmd = "Select 	Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo-(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), " + _
                        "Nombre2=isnull((Select NumFactura From TFacturas Where NumEmpresa = TEmpresas.NumEmpresa and NumFactura = " + CNumFactura.Text + "), 0) , " + _
                        "Saldo2=isnull((Select MontoPagado From TFacturas Where NumEmpresa = TEmpresas.NumEmpresa and NumFactura = " + CNumFactura.Text + "), 0), " + _
                        "SaldoAnt2=isnull((Select MontoPagado-(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ") From TFacturas Where NumEmpresa = TEmpresas.NumEmpresa and NumFactura = " + CNumFactura.Text + "), 0) " + _
                        "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                CMensaje.Text = "Pago a Factura"
                LAfectadoNombre2.Text = "Factura: "
            Case "8"
                LAfectado.Text = "Datos de la Empresa"
                ' Cancelling a payment cancellation adds the amount back, both to the company
                ' balance and to the invoice's MontoPagado.
                SqlCmd = "Select 	Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), " + _
                        "Nombre2=isnull((Select NumFactura From TFacturas Where NumEmpresa = TEmpresas.NumEmpresa and NumFactura = " + CNumFactura.Text + "), 0) , " + _
                        "Saldo2=isnull((Select MontoPagado From TFacturas Where NumEmpresa = TEmpresas.NumEmpresa and NumFactura = " + CNumFactura.Text + "), 0), " + _
                        "SaldoAnt2=isnull((Select MontoPagado+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ") From TFacturas Where NumEmpresa = TEmpresas.NumEmpresa and NumFactura = " + CNumFactura.Text + "), 0) " + _
                        "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                CMensaje.Text = "Pago a Factura"
                LAfectadoNombre2.Text = "Factura: "
            Case "9"
                'No implementado
            Case "10"
                'No implementado
            Case "11"
                LAfectado.Text = "Datos de la Empresa"
                ' Cancelling a payment to the account lowers the company balance by the amount.
                ' Type 12 below does the reverse and adds it back.
                SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo-(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                    "Saldo2 = 0, SaldoAnt2 = 0 " + _
                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                CMensaje.Text = "Pago a la Cuenta"
                LAfectadoNombre2.Text = ""
            Case "12"
                LAfectado.Text = "Datos de la Empresa"
                SqlCmd = "Select Nombre1=RazonSocial, Saldo, SaldoAnt1 = (Saldo+(" + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ")), Nombre2 = 0, " + _
                    "Saldo2 = 0, SaldoAnt2 = 0 " + _
                    "From TEmpresas Where NumEmpresa = " + CNumEmpresa.Text
                CMensaje.Text = "Cancelacion de Pago a la Cuenta"
                LAfectadoNombre2.Text = ""
            Case "13"

        End Select
        ' Runs the preview query chosen above on the same connection. The reader is closed before
        ' each later query, because a connection allows only one open reader.
        Try
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = SqlCmd
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            LAfectadoNombre.Text = Dr.Item("Nombre1")
            ' The current balance goes to LSaldoAnt1 and the balance after cancellation to
            ' LSaldo1, so the label names run opposite to the column names.
            LSaldoAnt1.Text = FormatCurrency(Dr.Item("Saldo"), 2)
            LSaldo1.Text = FormatCurrency(Dr.Item("SaldoAnt1"), 2)
            ' Nombre2 of 0 keeps PanelAfectado2 hidden. LAfectadoNombre2 may already hold a prefix
            ' such as "Factura: ", and the second party's name or number is appended to it.
            If Dr.Item("Nombre2") <> "0" Then
                LAfectadoNombre2.Text = LAfectadoNombre2.Text + Dr.Item("Nombre2").ToString
                LSaldoAnt2.Text = FormatCurrency(Dr.Item("Saldo2"), 2)
                LSaldo2.Text = FormatCurrency(Dr.Item("SaldoAnt2"), 2)
                Try
                    ' NumEmpresa2 is returned only by the query for a cancelled type 3 sale. For
                    ' the other queries the lookup throws, and the empty Catch leaves CNumEmpresa2
                    ' unchanged.
                    CNumEmpresa2.Text = Dr.Item("NumEmpresa2")
                Catch
                End Try
                PanelAfectado2.Visible = True
            End If
            Dr.Close()
            'Preguntamos si la empresa es una empresa con Selvoto
            If CNumEmpresa.Text <> "" And TipoMovTmp <> 2 Then
                SqlCmd = "Select * From TCentrosSelvoto Where NumEmpresa = " & CNumEmpresa.Text
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SqlCmd
                Dr = Cmd.ExecuteReader()
                If Dr.Read() Then
                    LTipoMov.Text = LTipoMov.Text + " a Centro Selvoto"
                    CNumCentro.Text = Dr.Item("NumCentro")
                    CIPClientes.Text = Dr.Item("IPClientes")
                    Dim Url As String
                    Dim Resp As String
                    Url = "http://" & CIPClientes.Text.Trim & "/centro/verificar_centro.aspx?NumCentro=" & CNumCentro.Text.Trim
                    Resp = Codificar.StringGetWebPage(Url, 3000)
                    If UCase(Resp) = "OK" Then
                        LConn1.Text = "Conn OK"
                        LConn1.ForeColor = Drawing.Color.Green
                    Else
                        LConn1.Text = "Conn Error"
                        LConn1.ForeColor = Drawing.Color.Red
                        BtnCancelarNota.Enabled = False
                    End If
                End If
                Dr.Close()
            End If
            'Preguntamos si la empresa es una empresa con Selvoto
            If CNumEmpresa2.Text <> "" Then
                ' For the second company, only the center number and address are stored.
                ' BtnCancelarNota uses CNumCentro2 to clear NumCentro on the movement inside its
                ' transaction.
                SqlCmd = "Select * From TCentrosSelvoto Where NumEmpresa = " & Entero(CNumEmpresa2.Text)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SqlCmd
                Dr = Cmd.ExecuteReader()
                If Dr.Read() Then

                    CNumCentro2.Text = Dr.Item("NumCentro")
                    CIPClientes2.Text = Dr.Item("IPClientes")

                End If
                Dr.Close()
            End If
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SqlCmd))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
        ' Reached only after every query succeeded, which lets the caller show the preview panel.
        BuscarNota = True
    End Function

    ''' <summary>
    ''' Applies the cancellation shown by BuscarNota, using the hidden fields that call filled. One
    ''' SQL batch, chosen by CTipoMov, runs inside a transaction. The new movement's identity is
    ''' then read and the original and new rows are marked. For type 3, a remote center may be
    ''' notified. The transaction is committed only if the center accepted, and each failing step
    ''' rolls back before redirecting to the error page.
    ''' </summary>
    Private Sub BtnCancelarNota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelarNota.Click
        Dim cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim TransCancelar As Boolean
        Dim Dr As SqlDataReader = Nothing
        Dim Tran As SqlTransaction = Nothing
        Dim NumMovNuevo As Integer
        cmd = New SqlCommand()
        Dim sqlcmd2 As String
        Dim ConexionStr As String
        ConexionStr = Application("Conexion")
        sqlcmd2 = ""
        ' TransCancelar becomes True only for a company cash sale, where the batch just updates
        ' the row and inserts nothing, so there is no new identity to read or mark.
        TransCancelar = False
        Try
            Conn = New SqlConnection(ConexionStr)
            Conn.Open()
            Tran = Conn.BeginTransaction
            cmd.Connection = Conn
            cmd.Transaction = Tran
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' The batch starts with Set Dateformat dmy so that the quoted dates from Fechas.FechaHora
        ' are read as day, month, year.
        sqlcmd2 = "Set Dateformat dmy "
        Select Case CTipoMov.Text
            Case "0"    'Abono
                ' A credit (Abono) is reversed by charging the company the same amount on the
                ' original date. A charge (Cargo) is reversed by AbonoEmpresaMasivo.
                sqlcmd2 += "Exec CargoEmpresa " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", " + Entero(CNumUsuario.Text) + _
                           ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                           ", 'Canc. Abono Automatico'"
            Case "1"    'Cargo
                sqlcmd2 += "Exec AbonoEmpresaMasivo " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", " + Entero(CNumUsuario.Text) + _
                           ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                           ", 'Canc. Cargo Automatico'"
            Case "2"    'Venta Contado
                ' A company cash sale is turned into an ordinary sale by clearing its company,
                ' vehicle, conductor and department. Other cash sales go through CancelarNota.
                If CInt(CNumEmpresa.Text) > 0 Then
                    'Es una venta contado a una empresa, se debe de volver venta manual
                    sqlcmd2 += " Update TMovs Set NumEmpresa = 0, NumVehiculo = 0, NumConductor = 0, NumDepto = 0 Where NumMov = " + LNumMov.Text
                    TransCancelar = True
                Else
                    sqlcmd2 += "Exec CancelarNota " + LNumMov.Text + ", " + Entero(CNumUsuario.Text)
                End If
            Case "3"    'Venta Manual
                ' For type 3 the following tests are independent, so more than one block can be
                ' appended. With NumMov 500, NumMovFact 480, no kiosk and no loading position,
                ' only CancelarVentaManualTicket is added. With NumMovFact 500, only the closing
                ' AbonoEmpresaMasivo is added.
                If CInt(CNumEmpresa.Text) > 0 And CInt(CNumPosCarga.Text) > 0 Then
                    ' La Venta Manual se cancela como venta contado y abono a la misma empresa.
                    If CCanceladoX.Text = "1" Then
                        ' La Nota ya fue Reasignada y ahora se le debe de quitar la Reasignación.
                        sqlcmd2 += "Set DateFormat dmy " + _
                        " Exec VentaManual " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", 0, 0, 0, " + Entero(CNumUsuario.Text) + _
                        ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                        ", 'Canc. Canc. Venta Real', " + Entero(CProducto.Text) + ", 10 " + _
                        "Declare @NumMov as int " + _
                        "Select @NumMov = @@IDENTITY " + _
                        "Update TMovs Set Cancelado = 1, NumFactura = -100, NumMovFact = 0 Where NumMov in (@NumMov) " + _
                        "or NumMovFact in (" + LNumMov.Text + ") " + _
                        " Exec AbonoEmpresaMasivo " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa2.Text) + ", " + Entero(CNumUsuario.Text) + _
                        ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                        ", 'Canc. Venta Real' "
                    Else
                        ' Reassigns the sale as a ticket to the chosen company CNumEmpresa2 and
                        ' department CNumDepto, then credits the original company with the same
                        ' amount.
                        sqlcmd2 += "Set DateFormat dmy " + _
                                    " Exec VentaManualTicket " + LNumMov.Text + ", " + Entero(CNumEmpresa2.Text) + ", " + Entero(CNumDepto.Text) + _
                                    ", 0, 0, " + Entero(CNumUsuario.Text) + _
                                    ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', 'Venta Ticket Automatico', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                                    " Exec AbonoEmpresaMasivo " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", " + Entero(CNumUsuario.Text) + _
                                    ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                                    ", 'Canc. Venta Real Automatico' "
                    End If
                End If
                If CInt(CNumMovFact.Text) > 0 And CInt(LNumMov.Text) <> CInt(CNumMovFact.Text) Then
                    sqlcmd2 += "Exec CancelarVentaManualTicket " + LNumMov.Text + ", " + Entero(CNumUsuario.Text) + "" + _
                                      ", 'Canc. Venta Ticket Automatico'"
                End If
                If CInt(CNumKioscoSelvoto.Text) > 0 Then
                    sqlcmd2 += "Exec CancelarNota " + LNumMov.Text + ", " + Entero(CNumUsuario.Text)
                End If

                If CInt(LNumMov.Text) = CInt(CNumMovFact.Text) And CInt(CNumKioscoSelvoto.Text) = 0 Then

                    sqlcmd2 += "Set DateFormat dmy " + _
                                "Exec AbonoEmpresaMasivo " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", " + _
                                Entero(CNumUsuario.Text) + _
                                ", '" + Replace(Fechas.FechaHora(CFechaFact.Text), "'", "''") + "', " + Replace(Replace(LMonto1.Text, "$", ""), ",", "") + _
                                ", 'Canc. Venta Manual Automatico'"
                End If
            Case "7"    'Pago a Factura
                ' Type 7 calls CancelacionPagoFactura. Type 8 reapplies the payment through
                ' PagoFactura, using the series, invoice number and original date.
                sqlcmd2 += "Exec CancelacionPagoFactura " + LNumMov.Text + ", " + Entero(CNumUsuario.Text)
            Case "8"    'Pago a Factura
                sqlcmd2 += "Exec PagoFactura " + Entero(CNumEs.Text) + ", " + Entero(CNumUsuario.Text) + ", " + _
                Entero(CNumSerie.Text) + ", " + Entero(CNumFactura.Text) + ", " + _
                Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ", 'Canc. de Canc. Pago F. Automat', '" + _
                Replace(CFechaFact.Text, "'", "''") + "'"
            Case "11"   'Pago a la Cuenta
                ' Type 11 cancels an account payment through CancPagoCuenta. Type 12 books it
                ' again through PagoCuenta.
                sqlcmd2 += "Exec CancPagoCuenta " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", " + _
                           Entero(CNumUsuario.Text) + ", " + _
                           Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ", 'Canc. de Pago a la Cuenta', '" + Replace(CFechaFact.Text, "'", "''") + "'"
            Case "12"   'Pago a la Cuenta
                sqlcmd2 += "Exec PagoCuenta " + Entero(CNumEs.Text) + ", " + Entero(CNumEmpresa.Text) + ", " + _
                           Entero(CNumUsuario.Text) + ", " + _
                           Replace(Replace(LMonto1.Text, "$", ""), ",", "") + ", 'Canc. de Canc. Pago a la Cuent', '" + Replace(CFechaFact.Text, "'", "''") + "'"
        End Select
        Try
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sqlcmd2
            ' If the batch fails, nothing is kept: the transaction is rolled back and the failed
            ' batch text goes to the error page.
            cmd.ExecuteNonQuery()
        Catch
            Tran.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
        End Try
        If Not TransCancelar Then
            Try
                cmd.CommandTimeout = Variables.TimeOutCommand
                ' @@IDENTITY returns the last identity value made on this connection in any scope,
                ' so it is the row inserted by the procedures just run. If it is NULL, the Integer
                ' assignment throws and the whole transaction is rolled back.
                cmd.CommandText = "Select @@IDENTITY as ident"
                Dr = cmd.ExecuteReader()
                Dr.Read()
                NumMovNuevo = Dr.Item("ident")
                CNumMovNuevo.Text = NumMovNuevo.ToString
                Dr.Close()
            Catch ex As Exception
                Tran.Rollback()
                Conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
            End Try
            ' For these types, the new row and the original are marked together. Cancelling 500
            ' and producing 731 normally sets NumFactura -100 and Cancelado 1 on both. When the
            ' original was already flagged "1", only the new row is marked, and the original goes
            ' back to NumFactura 0 and Cancelado 0.
            If CTipoMov.Text = "0" Or CTipoMov.Text = "1" Or CTipoMov.Text = "2" Or CTipoMov.Text = "3" Or CTipoMov.Text = "11" Or CTipoMov.Text = "12" Then
                ' Si es abono o Cargo mase ve a actualizar la relación de facturación
                ' o si es una venta contado esta debe de marcar su otra nota de venta contado
                ' que ya fue cancelada.
                If CCanceladoX.Text = "1" Then
                    Try
                        sqlcmd2 = "Update TMovs Set NumFactura = -100, Cancelado = 1 Where NumMov in (" + NumMovNuevo.ToString + ") "
                        sqlcmd2 += "Update TMovs Set NumFactura = 0, Cancelado = 0 Where NumMov in (" + LNumMov.Text + ")"
                        cmd.CommandTimeout = Variables.TimeOutCommand
                        cmd.CommandText = sqlcmd2
                        cmd.ExecuteNonQuery()
                    Catch
                        Tran.Rollback()
                        Conn.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
                    End Try
                Else
                    Try
                        sqlcmd2 = "Update TMovs Set NumFactura = -100, Cancelado = 1 Where NumMov in (" + LNumMov.Text + _
                        ", " + NumMovNuevo.ToString + ")"
                        cmd.CommandTimeout = Variables.TimeOutCommand
                        cmd.CommandText = sqlcmd2
                        cmd.ExecuteNonQuery()
                    Catch
                        Tran.Rollback()
                        Conn.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
                    End Try
                End If
            End If
        End If
        Dim Resp As String = ""
        Dim Respuesta As Boolean
        Respuesta = True
        ' Only manual sales (type 3) linked to a center get this step. It runs while the
        ' transaction is still open, so a rejected reply rolls back every change made above.
        If CTipoMov.Text = "3" And (CNumCentro.Text.Trim <> "" Or CNumCentro2.Text.Trim <> "") Then

            If CNumCentro.Text <> "" Then
                Dim Url As String
                ' The center's cancel page gets the center number, FolioCR multiplied by 41 (120
                ' becomes 4920), the station number, and NumMovFact as the movement number on the
                ' center side.
                Url = "http://" & CIPClientes.Text.Trim & "/centro/centroradec/operacion/cancelarnotas/cancelar_movimientos_de_selvoto.aspx?NumCentro=" & CNumCentro.Text.Trim & "&FolioCR=" & (CDbl(CFolioCR.Text) * 41).ToString & "&NumEs=" & CNumEs.Text.Trim & "&NumMovSelvoto=" & CNumMovFact.Text
                Resp = Codificar.StringGetWebPage(Url, 3000)
                ' A reply of OK, "already cancelled", "not found", or one containing "NO SE
                ' ENCONTRO LA VENTA" counts as accepted. Any other reply sets Respuesta to False.
                If UCase(Resp) = "OK" Or UCase(Resp) = "ESTE MOVIMIENTO YA FUE CANCELADO ANTERIORMENTE" _
                Or UCase(Resp) = "NO ENCONTRADA" Or InStr(UCase(Resp), "NO SE ENCONTRO LA VENTA") Then
                Else
                    Respuesta = False
                End If
            End If
            If CNumCentro2.Text <> "" Then
                Try
                    'Actualizamos TMovs como se actualizaría desde Selvoto
                    sqlcmd2 = "Update TMovs Set NumCentro = 0 Where NumMov in (" + LNumMov.Text + ")"
                    cmd.CommandTimeout = Variables.TimeOutCommand
                    cmd.CommandText = sqlcmd2
                    cmd.ExecuteNonQuery()
                Catch
                    Tran.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
                End Try
            End If
        End If
        ' A failed commit is followed by a rollback and the error page. Both branches close the
        ' connection in their Finally.
        If Respuesta Then
            Try
                Tran.Commit()
            Catch
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
            Finally
                Conn.Close()
                Conn = Nothing
            End Try
        Else
            Try
                Tran.Rollback()
            Catch
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlcmd2))
            Finally
                Conn.Close()
                Conn = Nothing
            End Try
        End If
        ' On success the page is reloaded by a new GET, which resets every panel and field. On
        ' failure the center's reply stays on screen in LMensaje.
        If Respuesta Then
            Response.Redirect("/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos.aspx")
        Else
            LMensaje.Text = Resp
        End If

    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        BuscarEmpresas()
    End Sub

    ''' <summary>
    ''' Lists up to 50 companies of type 1 or 2 whose name, short name (Siglas) or RFC contains the
    ''' search text. Number 0 and rows named 'BORRADO.' are left out. Single quotes are doubled
    ''' before the text goes into the LIKE patterns, so A'B is sent as A''B. Missing last charge and
    ''' credit dates show as 01-01-2003, and NumDepto is one department of the company.
    ''' </summary>
    Protected Sub BuscarEmpresas()
        Dim Sql As String = ""
        Session("CBusqueda") = CBusqueda.Text
        Dim Busqueda As String = Replace(CStr(Session("CBusqueda")), "'", "''")

        Sql = "Set DateFormat dmy " + _
            "Select top 50 NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, " + _
            "FechaUltCargo=isnull(FechaUltCargo,'01-01-2003'), FechaUltAbono=isnull(FechaUltAbono,'01-01-2003'), " + _
            "TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa), " + _
            "NumDepto=(Select Top 1 NumDepto From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) " + _
            "From TEmpresas Where TipoEmpresa in (1,2) and NumEmpresa > 0 and " + _
            "RazonSocial <> 'BORRADO.' and " & _
            "(RazonSocial Like '%" + Busqueda + "%' or Siglas Like '%" + Busqueda + "%' or RFC Like '%" + Busqueda + "%') " & _
            "Order By RazonSocial"
        ' The query is kept for paging and the page index is reset, the same as in
        ' BuscarTicketsRapido.
        Session("EmpSql") = Sql

        DatosEmpresa.CurrentPageIndex = 0
        DoDataBindEmpresas(Sql)
        Javascript.SetFocusControl("CBusqueda", Page)
    End Sub

    ' Función que hace el bindeo de los datos para la Grid BusquedaEmpresas
    ' Recibe la instrucción SQL  que determina los datos a cargar
    Protected Sub DoDataBindEmpresas(ByVal Sql As String)
        ' Fills and binds DatosEmpresa in the same way DoDataBind fills its grid.
        Dim Conn As SqlConnection = Nothing
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim Str As String

        Str = Application("Conexion")
        Try
            Conn = New SqlConnection(Str)
            Conn.Open()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Da = New SqlDataAdapter(Sql, Conn)
            Ds = New DataSet
            Da.Fill(Ds, "TEmpresas")
            DatosEmpresa.DataSource = Ds.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            Dim i As Integer
            ' Rows whose second cell reads "0" are drawn white on red, and those reading "2" are
            ' drawn red on white. Other rows keep the grid's own colors.
            For i = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(i).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(i).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(i).ForeColor = Drawing.Color.Red
                End If
            Next i
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Switches between search by folio (value 1) and search by company (value 2). BanderaEmpresa
    ''' is reset so that a pending reassignment is dropped.
    ''' </summary>
    Private Sub RadioTipoBusqueda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTipoBusqueda.SelectedIndexChanged
        BanderaEmpresa.Text = "0"
        Dim idBusqueda As String
        idBusqueda = RadioTipoBusqueda.SelectedItem.Value
        If idBusqueda = "1" Then
            PanelBusquedaFolio.Visible = True
            PanelBusquedaEmpresas.Visible = False
            Javascript.SetFocusControl("CFolios", Page)
        ElseIf idBusqueda = "2" Then
            PanelBusquedaEmpresas.Visible = True
            PanelBusquedaFolio.Visible = False
            Javascript.SetFocusControl("CBusqueda", Page)
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the stored company query at the requested page.
    ''' </summary>
    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBindEmpresas(Session("EmpSql"))
    End Sub

    ''' <summary>
    ''' Picking a company means one of two things. While BanderaEmpresa is "1", it is the target of
    ''' a reassignment: the flag becomes "2", the company number and the department from the ninth
    ''' cell are kept, and BuscarNota is run again for the same movement to build the two-company
    ''' preview. Otherwise the company becomes the filter for the date search, and the date panel is
    ''' shown.
    ''' </summary>
    Private Sub DatosEmpresa_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        If e.Item.Cells(0).Text > "0" Then
            If BanderaEmpresa.Text = "1" Then
                BanderaEmpresa.Text = "2"
                CNumEmpresa2.Text = e.Item.Cells(0).Text
                CNumDepto.Text = e.Item.Cells(8).Text
                If BuscarNota(LNumMov.Text) Then
                    PanelNota.Visible = True
                    PanelBusquedaRapida.Visible = False
                Else
                    Titulo.Text = "NO ENCOTRADO"
                End If
            Else
                DoDataBindEmpresa(CInt(e.Item.Cells(0).Text))
                CNumEmpresa.Text = e.Item.Cells(0).Text
                PanelEmpresa.Visible = False
                PanelFechas.Visible = True
                PanelTipoBusqueda.Visible = False
            End If
        End If
    End Sub


    ' Carga los datos generales de la empresa seleccionada
    Protected Sub DoDataBindEmpresa(ByVal NumEmpresa As Integer)
        ' Shows the chosen company's name, short name (Siglas) and RFC. A read error is swallowed,
        ' which leaves those fields as they were, and the connection is still closed.
        Dim cmd As SqlCommand
        Dim Conn As SqlConnection = Nothing
        cmd = New SqlCommand()
        Dim Dr As SqlDataReader = Nothing
        Dim sqlcmd1 As String
        Dim Str As String

        Str = Application("Conexion")
        sqlcmd1 = ""
        Try
            Conn = New SqlConnection(Str)
            Conn.Open()
            cmd.Connection = Conn
        Catch e As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            sqlcmd1 = "Select RazonSocial, Siglas, RFC From TEmpresas " + _
            "Where NumEmpresa = " + NumEmpresa.ToString
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sqlcmd1
            Dr = cmd.ExecuteReader()
            Dr.Read()
            CRazonSocial.Text = Dr.Item("RazonSocial")
            CSiglas.Text = Dr.Item("Siglas")
            CRFC.Text = Dr.Item("RFC")

        Catch e As Exception
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the page for the operations menu.
    ''' </summary>
    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' Goes back from the date panel to the company search.
    ''' </summary>
    Private Sub BtnRegresar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegresar2.Click
        PanelTipoBusqueda.Visible = True
        PanelFechas.Visible = False
        PanelEmpresa.Visible = True
        PanelBusquedaEmpresas.Visible = True
        PanelBusquedaFolio.Visible = False
        Javascript.SetFocusControl("CBusqueda", Page)
    End Sub

    ''' <summary>
    ''' Goes back to the folio search and selects the first option of the radio list.
    ''' </summary>
    Private Sub BtnRegresar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegresar1.Click
        RadioTipoBusqueda.SelectedIndex = 0
        PanelBusquedaEmpresas.Visible = False
        PanelBusquedaFolio.Visible = True
        Javascript.SetFocusControl("CFolios", Page)
    End Sub

    ''' <summary>
    ''' Builds a long code string from the preview fields. A leading "1" is followed by the station,
    ''' second center, loading position and two constants, each passed through LlenarCeros with
    ''' widths 5, 3, 2, 1 and 2. That number is multiplied by 5, so 1000010020101 becomes
    ''' 5000050100505, and then prefixed with "2". After it come the movement's year, month, day,
    ''' hour and minute, the product code, price, zeros, amount, movement number and more zeros.
    ''' </summary>
    Protected Function GeneraCodigoCentro() As String
        Dim Codigo As String = "1"
        Dim CodigoUnico As Long
        Dim Fecha As DateTime
        Fecha = CDate(LFecha.Text)
        Codigo += Codificar.LlenarCeros(CNumEs.Text, 5)
        Codigo += Codificar.LlenarCeros(CNumCentro2.Text, 3)
        Codigo += Codificar.LlenarCeros(CNumPosCarga.Text, 2)
        Codigo += Codificar.LlenarCeros("0", 1)
        Codigo += Codificar.LlenarCeros("1", 2)
        CodigoUnico = CDbl(Codigo) * 5
        Codigo = "2" + CodigoUnico.ToString + Codificar.LlenarCeros(Year(Fecha).ToString, 4)
        Codigo += Codificar.LlenarCeros(Month(Fecha).ToString, 2)
        Codigo += Codificar.LlenarCeros(Day(Fecha).ToString, 2)
        Codigo += Codificar.LlenarCeros(Hour(Fecha).ToString, 2)
        Codigo += Codificar.LlenarCeros(Minute(Fecha).ToString, 2)
        ' The product code is left-padded with spaces to 15 characters, and each space is written
        ' as %20 so the code can travel in a URL.
        Codigo += Replace(CCodigo.Text.PadLeft(15), " ", "%20")
        Codigo += Codificar.LlenarCeros(LPrecio.Text.Replace("$", "").Replace(",", ""), 5)
        Codigo += Codificar.LlenarCeros("0", 8)
        Codigo += Codificar.LlenarCeros(LMonto.Text.Replace("$", "").Replace(",", ""), 8)
        Codigo += Codificar.LlenarCeros(LNumMov.Text, 8)
        Codigo += Codificar.LlenarCeros("0", 7)
        GeneraCodigoCentro = Codigo
    End Function

    ' Devuelve el valor como número entero para usarlo en la instrucción SQL
    Private Function Entero(ByVal Valor As String) As String
        Return CLng(Valor).ToString
    End Function
End Class
