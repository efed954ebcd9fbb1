Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Estatus de Facturas Electronicas: lists the electronic-invoice transactions
''' (TTransaccionesFacturaElectronica) of a date and hour range, by operation and optionally only
''' those with an error, reactivates one (the grid's "Reactivar" command) and brings the folio
''' counters of the electronic series into line with the RefID. Its compiled page is
''' ASP.facturacion_mantenimiento_facturas_estatus_factura_electronica_aspx.
''' </summary>
Partial Class facturacion_mantenimiento_facturas_estatus_factura_electronica
    Inherits System.Web.UI.Page

    ''' <summary>The dates are typed (or picked with displayCalendar) day first.</summary>
    Private Shared ReadOnly FormatosFecha As String() = {"dd/MM/yyyy", "d/M/yyyy", "dd-MM-yyyy", "d-M-yyyy", "dd/MM/yy", "dd-MM-yy"}

    ''' <summary>
    ''' Checks identity and privilege 89. On the first load it searches the current day; buttons and
    ''' grid commands later search again or change data.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Obtiene el Identificador
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The CStr calls pass the session and application values as strings to the type-1
            ' identifier request.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application.Item("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch ex As Exception
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=1100&error=") & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obtiene la estación de trabajo
        Session("adaptador") = Session("IDSession")
        ' The session id goes to the hidden adaptador field so the next postback sends it back.
        Me.adaptador.Value = CStr(Session("adaptador"))

        'Privilegio: Consultar Facturas (89), as the invoice maintenance pages.
        Dim Usuario As New ClassSelvoto
        ' Results follow ESTADO_USR; only 1 lets the page run.
        Select Case Usuario.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), 89)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Estatus de Facturas Electronicas"
                Session("mensaje3") = "Opcion: Consultar Facturas"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Usuario.SobreNombre
                ' The user number is kept in ViewState for the TBitacora rows written when folios
                ' are matched.
                ViewState("NumUsuario") = Usuario.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The first load searches today from 0000 to 2359.
        If Not Page.IsPostBack Then
            ' The day so far.
            CFechaInicial.Value = Today.ToString("dd/MM/yyyy")
            CHoraInicial.Text = "0000"
            CFechaFinal.Value = Today.ToString("dd/MM/yyyy")
            CHoraFinal.Text = "2359"
            Buscar()
        End If
    End Sub

    ''' <summary>
    ''' Date dd/MM/yyyy plus hour HHmm (empty hour = start or end of the day). False when either
    ''' does not read.
    ''' </summary>
    Private Function LeerFechaHora(ByVal Fecha As String, ByVal Hora As String, ByVal Final As Boolean, ByRef Resultado As Date) As Boolean
        Dim Dia As Date
        Dim HH, MM As Integer
        ' The date must match one of FormatosFecha under the invariant culture, so the day comes
        ' first and the separator is a slash or a hyphen.
        If Not Date.TryParseExact(Trim(Fecha), FormatosFecha, CultureInfo.InvariantCulture, DateTimeStyles.None, Dia) Then
            Return False
        End If
        Hora = Trim(Hora)
        ' An empty hour means the whole day: the start of the day for the initial bound, the last
        ' minute for the final one.
        If Hora = "" Then
            Hora = If(Final, "2359", "0000")
        End If
        ' The hour must be exactly four digits: "930" or "9:30" is rejected.
        If Not Regex.IsMatch(Hora, "^\d{4}$") Then
            Return False
        End If
        HH = CInt(Hora.Substring(0, 2))
        MM = CInt(Hora.Substring(2, 2))
        ' Values such as "2400" or "1260" are rejected here.
        If HH > 23 Or MM > 59 Then
            Return False
        End If
        ' The final bound gets 59 seconds so its minute is included: "0930" gives 09:30:00 as a
        ' start and 09:30:59 as an end.
        Resultado = Dia.AddHours(HH).AddMinutes(MM).AddSeconds(If(Final, 59, 0))
        Return True
    End Function

    ''' <summary>
    ''' Validates the range, asks factFacturas for the transactions and binds them. On any problem
    ''' it empties the grid, so old rows are never left under a new message.
    ''' </summary>
    Protected Sub Buscar()
        Dim FechaInicial, FechaFinal As Date
        Dim Facturacion As factFacturas
        Dim Datos As DataSet

        lblErrores.Text = ""
        ' Or runs both reads, and either failure shows the same message.
        If Not LeerFechaHora(CFechaInicial.Value, CHoraInicial.Text, False, FechaInicial) Or _
           Not LeerFechaHora(CFechaFinal.Value, CHoraFinal.Text, True, FechaFinal) Then
            Mensaje.alert("Fecha (DD/MM/AAAA) u Hora (HHMM) no valida")
            lblErrores.Text = "Fecha (DD/MM/AAAA) u Hora (HHMM) no valida"
            dgResultados.DataSource = Nothing
            dgResultados.DataBind()
            Exit Sub
        End If
        ' Only a reversed range is rejected; an equal start and end pass.
        If FechaFinal < FechaInicial Then
            Mensaje.alert("La Fecha Final es menor que la Fecha Inicial")
            lblErrores.Text = "La Fecha Final es menor que la Fecha Inicial"
            dgResultados.DataSource = Nothing
            dgResultados.DataBind()
            Exit Sub
        End If

        Facturacion = New factFacturas
        Try
            ' "-TODOS-" has the value " ", sent as an empty operation.
            Datos = Facturacion.CargarTransacciones(FechaInicial, FechaFinal, ddOperacion.SelectedValue.Trim, CStr(Application("Conexion")), chkSoloError.Checked)
            ' The data key lets the Reactivar command find the transaction number from the row
            ' index.
            dgResultados.DataKeyNames = New String() {"NumTransaccion"}
            dgResultados.DataSource = Datos.Tables(0).DefaultView
            dgResultados.DataBind()
            If Datos.Tables(0).Rows.Count = 0 Then
                lblErrores.Text = "No se encontraron transacciones"
            End If
        Catch ex As Exception
            ' The exception text is HTML-encoded because the label renders HTML.
            lblErrores.Text = Server.HtmlEncode(ex.Message)
            dgResultados.DataSource = Nothing
            dgResultados.DataBind()
        Finally
            ' Runs even when loading fails, so the factFacturas connection is not left open.
            Facturacion.objConn.Close()
            Facturacion = Nothing
        End Try
    End Sub

    Private Sub BtnTodas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTodas.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Sets the range to the last N minutes ending now and searches. For example, 5 minutes at
    ''' 10:02 gives 0957 to 1002. Because the end reads as 10:02:59, the current minute is included,
    ''' and a range that crosses midnight starts on the previous day.
    ''' </summary>
    Private Sub PonerUltimos(ByVal Minutos As Integer)
        Dim Desde As Date = Now.AddMinutes(-Minutos)
        Dim Hasta As Date = Now
        CFechaInicial.Value = Desde.ToString("dd/MM/yyyy")
        CHoraInicial.Text = Desde.ToString("HHmm")
        CFechaFinal.Value = Hasta.ToString("dd/MM/yyyy")
        CHoraFinal.Text = Hasta.ToString("HHmm")
        Buscar()
    End Sub

    Private Sub BtnCincoMinutos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCincoMinutos.Click
        PonerUltimos(5)
    End Sub

    Private Sub BtnUltimaHora_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUltimaHora.Click
        PonerUltimos(60)
    End Sub

    ''' <summary>
    ''' "Reactivar": hands the transaction back to the electronic-invoice service
    ''' (FE_ReactivarTransaccion), as listar_facturas does.
    ''' </summary>
    Private Sub dgResultados_RowDeleting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs) Handles dgResultados.RowDeleting
        Dim Facturacion As New factFacturas
        Dim Respuesta As String
        Dim NumTransaccion As Integer

        ' The grid's delete command is reused as Reactivar, so the delete is cancelled and no row
        ' is removed by the grid.
        e.Cancel = True
        NumTransaccion = CInt(dgResultados.DataKeys(e.RowIndex).Value)
        Try
            ' If the call throws, the Finally still closes the connection and the exception
            ' continues up. The grid is then not refreshed.
            Respuesta = Facturacion.ReactivarTransaccion(NumTransaccion, CStr(Application("Conexion")))
        Finally
            Facturacion.objConn.Close()
            Facturacion = Nothing
        End Try
        ' The list is reloaded before reporting, so the grid shows the state after reactivation.
        Buscar()
        ' Success is recognised only by a response that starts with "OK". Any other response is
        ' shown HTML-encoded under the error heading.
        If Left(Respuesta, 2) = "OK" Then
            Mensaje.alert("Transaccion " & NumTransaccion.ToString & " Reactivada")
        Else
            lblErrores.Text = "NO SE PUDO REACTIVAR LA TRANSACCION" & "<br />" & Server.HtmlEncode(Respuesta)
        End If
    End Sub

    ''' <summary>
    ''' For every electronic series (SerieElectronica = 1) whose RefID (the next NumFacturaSerie) and
    ''' next electronic folio (the highest NumFacturaE of its SerieBF in TFoliosFacturasElectronicas,
    ''' plus 1) differ, moves the one behind up to the other: neither counter goes back, so no
    ''' number already given is given again. Each change is logged in TBitacora.
    ''' </summary>
    Private Sub btnIgualarFoliosRefID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIgualarFoliosRefID.Click
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Transaccion As SqlTransaction = Nothing
        Dim Series As New DataTable
        Dim Sql As String = ""
        Dim Resultado As String = ""
        Dim RefID, FolioE, Igual As Integer
        Dim SerieE As String

        Try
            Conn = New SqlConnection(CStr(Application("Conexion")))
            Conn.Open()
            Transaccion = Conn.BeginTransaction()
            Cmd.Connection = Conn
            Cmd.Transaction = Transaccion
            Cmd.CommandTimeout = TimeOutCommand
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' For each electronic series, RefID is its NumFacturaSerie. FolioE is the highest
            ' NumFacturaE for its trimmed SerieBF plus 1, or 1 when there is none yet.
            Sql = "Select NumSerie, Descripcion = LTrim(RTrim(Descripcion)), SerieE = LTrim(RTrim(SerieBF)), RefID = NumFacturaSerie, " & _
                  "FolioE = IsNull((Select Max(NumFacturaE) From TFoliosFacturasElectronicas Where SerieE = LTrim(RTrim(TSeriesFact.SerieBF))), 0) + 1 " & _
                  "From TSeriesFact Where SerieElectronica = 1"
            Cmd.CommandText = Sql
            Series.Load(Cmd.ExecuteReader())

            For Each Serie As DataRow In Series.Rows
                RefID = CInt(Serie("RefID"))
                FolioE = CInt(Serie("FolioE"))
                SerieE = CStr(Serie("SerieE"))
                ' Series whose counters already agree are skipped and do not appear in the result.
                If RefID = FolioE Then
                    Continue For
                End If
                ' The counter that is behind moves up to the other. With RefID 120 and FolioE 118,
                ' Igual is 120; with RefID 115 and FolioE 118, it is 118.
                Igual = Math.Max(RefID, FolioE)
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumSerie", CInt(Serie("NumSerie")))
                Cmd.Parameters.AddWithValue("@SerieE", SerieE)
                Cmd.Parameters.AddWithValue("@Folio", Igual)
                ' The user number saved on load is used, or 0 when ViewState has none.
                Cmd.Parameters.AddWithValue("@NumUsuario", CInt(If(ViewState("NumUsuario"), 0)))
                ' The log text is cut to 100 characters by Left in the insert.
                Cmd.Parameters.AddWithValue("@Descripcion", "IGUALAR FOLIOS " & CStr(Serie("Descripcion")) & " RefID:" & RefID.ToString & " FolioE:" & SerieE & FolioE.ToString & " -> " & Igual.ToString)
                If RefID < Igual Then
                    ' When RefID is behind, NumFacturaSerie is raised to Igual.
                    Sql = "Update TSeriesFact Set NumFacturaSerie = @Folio Where NumSerie = @NumSerie"
                Else
                    ' When the electronic folio is behind, Igual - 1 is inserted, so the series'
                    ' maximum plus 1 becomes Igual. For example, 119 is inserted for Igual 120.
                    Sql = "Insert Into TFoliosFacturasElectronicas (NumFacturaE, SerieE) Values (@Folio - 1, @SerieE)"
                End If
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
                ' Runs in the same transaction as the change, so every change has its log row.
                Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, Left(@Descripcion, 100))"
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
                Resultado &= CStr(Serie("Descripcion")) & ": RefID " & RefID.ToString & ", Folio Electronico " & SerieE & FolioE.ToString & " -> " & Igual.ToString & "<br />"
            Next
            ' The commit happens only after every series is done; any error rolls back all the
            ' changes together.
            Transaccion.Commit()
        Catch ex As Exception
            Transaccion.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Conn.Close()

        ' The list is reloaded so the grid reflects the new folios.
        Buscar()
        If Resultado = "" Then
            Mensaje.alert("Los Folios ya son iguales al RefID")
        Else
            ' The whole result is encoded, then only the literal line-break separators are turned
            ' back into markup, so series descriptions display as text.
            lblErrores.Text = "Folios Igualados:<br />" & Server.HtmlEncode(Resultado).Replace("&lt;br /&gt;", "<br />")
            Mensaje.alert("Folios Igualados")
        End If
    End Sub

End Class
