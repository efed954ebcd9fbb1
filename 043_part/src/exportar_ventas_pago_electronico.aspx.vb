' Lists electronic-payment sales for a chosen transaction type, company and date range from the
' local database and sends the checked ones to a central server's web service. Page_Load checks
' the user's permission, and on first load it sets default dates from the station's cut-off hour
' and fills the type list. Changing the type toggles the dependency list. BtnBuscar_Click must run
' before btnExportar_Click, because the export reads the station number, server address,
' department list and grid rows that the search and the load left on the page. Each exported sale
' is marked Cancelado = 1 locally, so later searches no longer list it.
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.UI.WebControls

Partial Class gasolinera_operacion_exportarventaspagoelectronico_exportar_ventas_pago_electronico
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Permiso As Integer

        Try
            ' The identifiers are kept in session and copied to the idenvalidar hidden field so
            ' later requests can send them back. Any failure here sends the user to the
            ' application's error page with the message stripped of line breaks.
            Session.Item("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim cls As privivan.ClassSelvoto = New privivan.ClassSelvoto

        ' Select Case handles result 0 as a database error, -1 as missing privileges, 1 as allowed
        ' (user name and number are shown) and 2 as a suspended user. Any other value falls
        ' through without a redirect.
        Permiso = cls.Permiso(Application.Item("Conexion"), Session.Item("idenvalidar"), 91)
        Select Case Permiso
            Case 0 : Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 : Session.Item("mensaje1") = "Usuario no tiene Privilegios" : Session.Item("mensaje2") = "Privilegio Denegado: Tipos de Transaccion Pago Electronico" : Session.Item("mensaje3") = "Opcion: Configuracion Estacion" : Session.Item("mensaje4") = "" : Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 : LUsuario.Text = cls.SobreNombre : CNumUsuario.Text = cls.NumUsuario
            Case 2 : Session.Item("mensaje1") = "Usuario Suspendido" : Session.Item("mensaje2") = "Pongase en Contacto con" : Session.Item("mensaje3") = "el Administrador del Sistema" : Session.Item("mensaje4") = "" : Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        If Not Page.IsPostBack Then
            Dim ConnGas As SqlClient.SqlConnection = Nothing
            Dim CmdGas As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim DrGas As SqlClient.SqlDataReader = Nothing
            Dim tra_sql As String = ""
            Dim str_ConnGas As String = Application.Item("Conexion")
            Dim HoraCorte As Date
            Try
                ConnGas = New SqlClient.SqlConnection(str_ConnGas)
                ConnGas.Open()
                CmdGas.Connection = ConnGas
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try


            Try
                ' Only the first station row returned is read; its number goes into CNumEs for the
                ' export and its cut-off hour seeds the default time range below.
                tra_sql = "Select NumEs, RazonSocial, Siglas, RFC, OpcionesEstacion, HoraCorteGasolinera From TEstaciones Where NumEs > 0"
                CmdGas.CommandTimeout = Variables.TimeOutCommand
                CmdGas.CommandText = tra_sql
                DrGas = CmdGas.ExecuteReader()
                DrGas.Read()
                CNumEs.Text = DrGas.Item("NumEs")
                HoraCorte = DrGas.Item("HoraCorteGasolinera")
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=" + Session.Item("adaptador") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, tra_sql))
            Finally
                If DrGas IsNot Nothing Then DrGas.Close()
                ConnGas.Close()
            End Try


            ' With no start date kept in session, the range starts yesterday at the station's
            ' cut-off hour and ends today at that hour. For example, a 06:00 cut-off gives
            ' yesterday 06:00 up to today 06:00. Otherwise the stored session dates and times are
            ' reused.
            If Session("FechaInicialExp") = "" Then
                CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Day, -1, Now), DateFormat.ShortDate)
                CHoraInicial.Text = privivan.Fechas.Hora4(FormatDateTime(HoraCorte, Microsoft.VisualBasic.DateFormat.ShortTime))
            Else
                CFechaInicial.Value = FormatDateTime(Session("FechaInicialExp"), DateFormat.ShortDate)
                CHoraInicial.Text = privivan.Fechas.Hora4(FormatDateTime(Session("FechaInicialExp"), Microsoft.VisualBasic.DateFormat.ShortTime))
            End If

            If Session("FechaFinalExp") = "" Then
                CFechaFinal.Value = FormatDateTime(Now, DateFormat.ShortDate)
                CHoraFinal.Text = privivan.Fechas.Hora4(FormatDateTime(HoraCorte, Microsoft.VisualBasic.DateFormat.ShortTime))
            Else
                CFechaFinal.Value = FormatDateTime(Session("FechaFinalExp"), DateFormat.ShortDate)
                CHoraFinal.Text = privivan.Fechas.Hora4(FormatDateTime(Session("FechaFinalExp"), Microsoft.VisualBasic.DateFormat.ShortTime))
            End If

            ' The type list is filled only on the first load. Postbacks keep the user's selection
            ' instead of rebinding it.
            DoDataBindDD()
        End If
        ' Load runs before the click handlers, so clearing here means a message is shown only on
        ' the postback whose handler set it.
        lblMensaje.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the payment-type list from the local database, then applies the selected type's
    ''' dependency visibility. This relies on the query returning at least one row, so that
    ''' SelectedItem exists.
    ''' </summary>
    Protected Sub DoDataBindDD()
        Dim ConnGas As SqlClient.SqlConnection = Nothing
        Dim CmdGas As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim DrGas As SqlClient.SqlDataReader = Nothing
        Dim tra_sql As String = ""
        Dim str_ConnGas As String = Application.Item("Conexion")

        Try
            ConnGas = New SqlClient.SqlConnection(str_ConnGas)
            ConnGas.Open()
            CmdGas.Connection = ConnGas
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Only types with a non-blank SiglasEmpCentro are offered, because the search falls
            ' back on that value to query the central server when no dependency list is shown.
            tra_sql = "Select TipoTransaccion, Descripcion From TTipoTransaccionPagoElectronico Where LTrim(RTrim(SiglasEmpCentro)) <> '' "
            CmdGas.CommandTimeout = Variables.TimeOutCommand
            CmdGas.CommandText = tra_sql
            DrGas = CmdGas.ExecuteReader()
            ' The open reader is bound directly, so it must stay open until DataBind has consumed
            ' it and is closed only afterwards.
            ddTipoPagoElectronico.DataSource = DrGas
            ddTipoPagoElectronico.DataBind()
            DrGas.Close()
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, tra_sql))
        End Try

        ConnGas.Close()
        ' Runs after binding, so the first type in the list decides whether the dependency list is
        ' shown on first load.
        CambioTipoPagoElectronico()
    End Sub
    ''' <summary>
    ''' Finds the agency and its central-server address for the selected type. It fetches the
    ''' company and departments from that server, then lists uncancelled sales in the range for the
    ''' chosen dependency (dependency 0 for a type without the dependency list). Any error outside
    ''' the inner handlers ends up in lblMensaje, and the connection is closed.
    ''' </summary>
    Protected Sub BtnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBuscar.Click
        ' Declared outside the outer Try so the outer Catch can close the connection if it was
        ' opened.
        Dim ConnGas As SqlClient.SqlConnection = Nothing
        Try
            Dim CmdGas As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim DrGas As SqlClient.SqlDataReader = Nothing
            Dim tra_sql As String = ""
            Dim str_ConnGas As String = Application.Item("Conexion")
            Dim FechaInicial As String = ""
            Dim FechaFinal As String = ""
            Dim SiglasEmpCentro As String = ""

            ' CHoraInicial holds a time without a colon. Four characters such as 0730 become
            ' 07:30, and a shorter value such as 730 takes its first character as the hour, giving
            ' 7:30.
            If Len(CHoraInicial.Text) = 4 Then
                FechaInicial = CFechaInicial.Value & " " & Microsoft.VisualBasic.Left(CHoraInicial.Text, 2) & ":" & Microsoft.VisualBasic.Right(CHoraInicial.Text, 2)
            Else
                FechaInicial = CFechaInicial.Value & " " & Microsoft.VisualBasic.Left(CHoraInicial.Text, 1) & ":" & Microsoft.VisualBasic.Right(CHoraInicial.Text, 2)
            End If

            If Len(CHoraFinal.Text) = 4 Then
                FechaFinal = CFechaFinal.Value & " " & Microsoft.VisualBasic.Left(CHoraFinal.Text, 2) & ":" & Microsoft.VisualBasic.Right(CHoraFinal.Text, 2)
            Else
                FechaFinal = CFechaFinal.Value & " " & Microsoft.VisualBasic.Left(CHoraFinal.Text, 1) & ":" & Microsoft.VisualBasic.Right(CHoraFinal.Text, 2)
            End If

            Try
                ConnGas = New SqlClient.SqlConnection(str_ConnGas)
                ConnGas.Open()
                CmdGas.Connection = ConnGas
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Only the first matching row is used. The company number and sale type are stored
                ' in page controls because the sales query below and later postbacks use them.
                tra_sql = "Select RazonSocial, Siglas, TEmpresas.NumEmpresa, SiglasEmpCentro, TipoVenta From TEmpresas Inner Join TTipoTransaccionPagoElectronico on TEmpresas.NumEmpresa = TTipoTransaccionPagoElectronico.NumEmpresa Where TipoTransaccion = @TipoTransaccion"
                CmdGas.Parameters.Clear()
                CmdGas.Parameters.AddWithValue("@TipoTransaccion", ddTipoPagoElectronico.SelectedItem.Value.ToString)
                CmdGas.CommandTimeout = Variables.TimeOutCommand
                CmdGas.CommandText = tra_sql
                DrGas = CmdGas.ExecuteReader()
                DrGas.Read()
                lblRazonSocial.Text = DrGas.Item("RazonSocial")
                lblSiglas.Text = DrGas.Item("Siglas")
                txtNumEmpresa.Text = DrGas.Item("NumEmpresa")
                txtTipoVenta.Text = DrGas.Item("TipoVenta")
                SiglasEmpCentro = DrGas.Item("SiglasEmpCentro")
                DrGas.Close()
                pnlEmpresaCentroSelvoto.Visible = True
            Catch
                If DrGas IsNot Nothing Then DrGas.Close()
                ConnGas.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, tra_sql))
            End Try

            Try
                ' IPClientes is the host of the central server. It is shown in lblIpClientes,
                ' where the central lookups and btnExportar_Click read it back.
                tra_sql = "Select IPClientes From TCentrosSelvoto Where NumEmpresa = @NumEmpresa"
                CmdGas.Parameters.Clear()
                CmdGas.Parameters.AddWithValue("@NumEmpresa", txtNumEmpresa.Text)
                CmdGas.CommandTimeout = Variables.TimeOutCommand
                CmdGas.CommandText = tra_sql
                DrGas = CmdGas.ExecuteReader()
                DrGas.Read()
                lblIpClientes.Text = DrGas.Item("IPClientes")
                DrGas.Close()
            Catch
                If DrGas IsNot Nothing Then DrGas.Close()
                ConnGas.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, tra_sql))
            End Try

            ' With no address, no central lookup is made and the department list keeps whatever it
            ' held before.
            If lblIpClientes.Text.Trim <> "" Then
                'Carga para poder hacer las busquedas desde EA -> EC
                Dim LecturaCentro As WS_Lectura = New WS_Lectura
                LecturaCentro.Url = "http://" + lblIpClientes.Text.Trim + "/centro/ws/ws_lectura.asmx"
                Dim Resultado As RespuestaWS_DS = New RespuestaWS_DS

                ' The central server is queried by the dependency's display text, not its value, or
                ' by the type's SiglasEmpCentro when the type has no dependency list (only type 1
                ' shows it). The second call fills the department list.
                Dim EmpresaCentro As String = If(ddDependenciaSiggo.Visible, ddDependenciaSiggo.SelectedItem.Text.Trim, SiglasEmpCentro.Trim)
                ' The company name and Siglas are filled only when the call reports NumError 0 and
                ' returns at least one row. Otherwise the labels keep their previous text.
                Resultado = LecturaCentro.InfoEmpresa(EmpresaCentro, Buscando.Empresas)
                If Resultado.NumError = 0 Then
                    If Resultado.DS.Tables(0).Rows.Count > 0 Then
                        lblRazonSocialEmpCentro.Text = Resultado.DS.Tables(0).Rows(0).Item("RazonSocial")
                        lblSiglasEmpCentro.Text = Resultado.DS.Tables(0).Rows(0).Item("Siglas")
                    End If
                End If
                ' The department list is rebound only on success. btnExportar_Click later reads
                ' its selected value as the department of every exported sale.
                Resultado = LecturaCentro.InfoEmpresa(EmpresaCentro, Buscando.Deptos)
                If Resultado.NumError = 0 Then
                    ddNumDepto.DataSource = Resultado.DS
                    ddNumDepto.DataBind()
                End If
            End If

            Try
                ' Set Dateformat dmy makes SQL Server read the day-first date strings passed as
                ' parameters correctly. Fecha is converted with style 21 and cut to 16 characters,
                ' giving minutes precision (yyyy-mm-dd hh:mi). The range is half-open: a sale
                ' stamped exactly at the end time is left out and falls in a range that starts
                ' there. Only uncancelled sales are listed, which is how already-exported sales
                ' drop out.
                tra_sql = "Set Dateformat dmy " & _
                          "Select	TMovs.NumMov, " & _
                          " Convert(Char(16), TMovs.Fecha, 21) as Fecha, " & _
                          " TProductos.Descripcion as Producto, " & _
                          " TMovs.Descripcion, " & _
                          " TMovs.Monto, " & _
                          " TMovs.Volumen, " & _
                          " TMovs.Precio, " & _
                          " Codigo " & _
                          " From	TMovs Inner Join " & _
                          " TProductos on TMovs.Producto = TProductos.Producto Inner Join TTransaccionesPagoElectronico on TMovs.NumMov = TTransaccionesPagoElectronico.NumMov " & _
                          " Where	TMovs.TipoVenta = @TipoVenta" & _
                          " and TMovs.NumEmpresa = @NumEmpresa" & _
                          " And TMovs.Cancelado = 0 and " & _
                          " TMovs.Fecha >= @FechaInicial and " & _
                          " TMovs.Fecha <  @FechaFinal and TTransaccionesPagoElectronico.NumDependencia = @NumDependencia" & _
                          " Order by TMovs.Fecha"
                CmdGas.Parameters.Clear()
                CmdGas.Parameters.AddWithValue("@TipoVenta", txtTipoVenta.Text)
                CmdGas.Parameters.AddWithValue("@NumEmpresa", txtNumEmpresa.Text)
                CmdGas.Parameters.AddWithValue("@FechaInicial", FechaInicial)
                CmdGas.Parameters.AddWithValue("@FechaFinal", FechaFinal)
                ' Types without the dependency list match only transactions stored with dependency
                ' 0.
                CmdGas.Parameters.AddWithValue("@NumDependencia", If(ddDependenciaSiggo.Visible, ddDependenciaSiggo.SelectedItem.Value.ToString, "0"))
                CmdGas.CommandTimeout = Variables.TimeOutCommand
                CmdGas.CommandText = tra_sql
                DrGas = CmdGas.ExecuteReader()
                DatosTicketsExportar.DataSource = DrGas
                DatosTicketsExportar.DataBind()
                DrGas.Close()
            Catch E1 As Exception
                ' A failure here only fills lblMensaje instead of redirecting, and the Finally
                ' block still closes the connection.
                lblMensaje.Text = E1.Message
            Finally
                ConnGas.Close()
            End Try
        Catch ex As Exception
            lblMensaje.Text = ex.Message
            If ConnGas IsNot Nothing Then ConnGas.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sends each checked grid row to the central import service. A row is marked exported locally
    ''' only after the service reports success.
    ''' </summary>
    Protected Sub btnExportar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportar.Click
        ' CNumEs was set in Page_Load, and the department comes from the list filled by the last
        ' search. A search must therefore have run before exporting.
        Dim NumEs As Integer = CNumEs.Text
        Dim SiglasEmpCentro As String = lblSiglasEmpCentro.Text
        Dim NumDepto As Integer = ddNumDepto.SelectedItem.Value
        ' The cash register and employee are always sent as zero.
        Dim NumCaja As Integer = 0
        Dim NumEmpleado As Integer = 0
        Dim HoraImp As String
        Dim Usuario As String = Session.Item("idenvalidar")
        Dim Fecha As Date
        Dim Descripcion As String
        Dim NumMov As Integer
        Dim Monto As Decimal
        Dim Volumen As Decimal
        Dim Precio As Decimal
        Dim Codigo As String
        ' One HoraImp value and the Llave derived from it by prefixing IMP are computed once and
        ' sent with every sale in this export.
        HoraImp = Now.ToShortTimeString()

        Dim Llave As String = privivan.encripta.encriptar("IMP" & HoraImp)

        Dim ConnGas As SqlClient.SqlConnection = Nothing
        Dim CmdGas As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim DrGas As SqlClient.SqlDataReader = Nothing
        Dim tra_sql As String = ""
        Dim str_ConnGas As String = Application.Item("Conexion")

        Try
            ConnGas = New SqlClient.SqlConnection(str_ConnGas)
            ConnGas.Open()
            CmdGas.Connection = ConnGas
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim intContador As Integer
        Dim Respuesta As RespuestaWS_Int
        Try
        For intContador = 0 To DatosTicketsExportar.Items.Count - 1
            With DatosTicketsExportar.Items(intContador)
                ' Rows whose ChkExportar box is unchecked are skipped.
                If CType(.FindControl("ChkExportar"), CheckBox).Checked Then
                    ' Cell values are converted implicitly from the grid text, so their positions
                    ' must match the grid's column order. Fecha is parsed from the 16-character
                    ' text produced by the search query.
                    NumMov = .Cells(1).Text
                    Fecha = .Cells(2).Text
                    Descripcion = .Cells(4).Text
                    Monto = .Cells(5).Text
                    Volumen = .Cells(6).Text
                    Precio = .Cells(7).Text
                    Codigo = .Cells(8).Text
                    ' The service address is the central host found by the last search.
                    Dim ImportacionCentro As WS_ImportacionMovimientos = New WS_ImportacionMovimientos
                    ImportacionCentro.Url = "http://" + lblIpClientes.Text.Trim + "/centro/ws/ws_importacionmovimientos.asmx"
                    Respuesta = ImportacionCentro.ImportarVenta(NumEs, NumMov, SiglasEmpCentro, NumDepto, NumCaja, NumEmpleado, Usuario, Fecha, Descripcion, Codigo, Volumen, Precio, Monto, HoraImp, Llave)
                    If Respuesta.NumError = 0 Then
                        Try
                            ' Marking the sale Cancelado = 1 with the returned folio in FolioCR
                            ' removes it from later searches, which only list Cancelado = 0.
                            tra_sql = "Update TMovs Set Cancelado = 1, FolioCR = " + Respuesta.Int.ToString + " Where NumMov = " + NumMov.ToString
                            CmdGas.CommandTimeout = Variables.TimeOutCommand
                            CmdGas.CommandText = tra_sql
                            CmdGas.ExecuteNonQuery()
                        Catch
                            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, tra_sql))
                        End Try
                        ' Unchecking and disabling the box keeps the same row from being sent
                        ' again from this rendering of the grid.
                        CType(.FindControl("ChkExportar"), CheckBox).Checked = False
                        CType(.FindControl("ChkExportar"), CheckBox).Enabled = False
                    Else
                        ' On the first failure the loop stops. Setting the counter to the row
                        ' count lets Next push it past the last index. Rows already sent stay
                        ' exported, later checked rows are not sent, and the service's message is
                        ' shown.
                        intContador = DatosTicketsExportar.Items.Count
                        lblMensaje.Text = Respuesta.Respuesta
                    End If
                End If
            End With
        Next
        Finally
            ' The connection is closed even if a service call throws.
            ConnGas.Close()
        End Try
    End Sub

    Protected Sub ddTipoPagoElectronico_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddTipoPagoElectronico.SelectedIndexChanged
        CambioTipoPagoElectronico()
    End Sub

    ''' <summary>
    ''' Only type value 1 shows the dependency list, which is reloaded from the database each time,
    ''' ordered by description. For other types the list is hidden. BtnBuscar_Click checks this
    ''' visibility to choose between the dependency text and SiglasEmpCentro, and between the
    ''' dependency value and 0.
    ''' </summary>
    Protected Sub CambioTipoPagoElectronico()
        If ddTipoPagoElectronico.SelectedItem.Value = 1 Then
            Dim ConnGas As SqlClient.SqlConnection = Nothing
            Dim CmdGas As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim DrGas As SqlClient.SqlDataReader = Nothing
            Dim tra_sql As String = ""
            Dim str_ConnGas As String = Application.Item("Conexion")

            Try
                ConnGas = New SqlClient.SqlConnection(str_ConnGas)
                ConnGas.Open()
                CmdGas.Connection = ConnGas
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            ddDependenciaSiggo.Visible = True
            lblDependencia.Visible = True
            Try
                tra_sql = "Select NumDependencia, Descripcion From TDependenciasSiggo Order by Descripcion "
                CmdGas.CommandTimeout = Variables.TimeOutCommand
                CmdGas.CommandText = tra_sql
                DrGas = CmdGas.ExecuteReader()
                ddDependenciaSiggo.DataSource = DrGas
                ddDependenciaSiggo.DataBind()
                DrGas.Close()
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, tra_sql))
            End Try
            ConnGas.Close()
        Else
            ddDependenciaSiggo.Visible = False
            lblDependencia.Visible = False
        End If
    End Sub
End Class
