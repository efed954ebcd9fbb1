' Lists electronic-payment transactions for a chosen transaction type, state filter and date-time
' window, and lets the user move a listed transaction to another state. Page_Load checks the
' user's permission and fills the type dropdown once. It then calls CambioTipoTransaccion and
' UltimosMinutos, which fills the window controls and calls DoDataBind. DoDataBind queries and
' binds the grid, then writes into each row's hidden labels the target values that RowDeleting and
' RowUpdating read back when that row's two link buttons fire. Every database step opens and
' closes its own connection from Application("Conexion"), and both write handlers end with
' DoDataBind so the grid shows the new state.
Imports System.Data.SqlClient

Partial Class gasolinera_operacion_transaccionespagoelectronico_estatus_transacciones_pagoelectronico
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim DatosUsuarios As New privivan.ClassSelvoto

        ' Permiso's result picks the path. 0 redirects to the error page with Err.Description, -1
        ' and 2 fill four session messages and redirect to the message page, and 1 shows the
        ' user's SobreNombre. Any other value matches no Case, and the page carries on loading.
        Select Case DatosUsuarios.Permiso(Application("Conexion"), Session("idenvalidar"), 139)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Estatus de Transacciones Pago Electronico"
                Session("mensaje3") = "Opcion: Pago Electronico"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = DatosUsuarios.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Cleared on every request, so only a message raised during the current request is shown.
        lblErrores.Text = ""

        ' The type list, the filter visibility and the initial one-hour window are set only on
        ' first load. On postbacks the controls keep their view state, and the buttons and grid
        ' events do the rebinding.
        If Not Page.IsPostBack Then

            Dim CnBaseDatos As SqlConnection = Nothing
            Dim CmBaseDatos As New SqlCommand
            Dim DtBaseDatos As SqlDataReader = Nothing
            Dim CadenaSql As String = ""

            Dim Conexion As String = Application("Conexion")

            Try
                CnBaseDatos = New SqlConnection(Conexion)
                CnBaseDatos.Open()
                CmBaseDatos.Connection = CnBaseDatos
            Catch
                ' Response.Redirect ends the request here, so the query below never runs without
                ' an open connection.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                CadenaSql = "Select * From TTipoTransaccionPagoElectronico Order by Descripcion"

                CmBaseDatos.CommandTimeout = Variables.TimeOutCommand
                CmBaseDatos.CommandText = CadenaSql
                ' The reader is read in full by DataBind while the connection is still open; the
                ' connection is closed only after binding.
                DtBaseDatos = CmBaseDatos.ExecuteReader
                ddTipoTransaccion.DataSource = DtBaseDatos
                ddTipoTransaccion.DataBind()

            Catch ex As Exception
                lblErrores.Text = ex.Message
            End Try

            CnBaseDatos.Close()
            CnBaseDatos = Nothing

            ' Sets the state filter's visibility before the first bind. UltimosMinutos(-60) then
            ' fills the window with the last hour and binds the grid.
            CambioTipoTransaccion()
            UltimosMinutos(-60)

        End If

    End Sub

    ''' <summary>
    ''' Builds the filter from the controls and queries transactions with start &lt;= Fecha &lt;
    ''' end, newest first. It binds dgResultados and then sets each row's two option buttons and
    ''' their hidden target labels.
    ''' </summary>
    Protected Sub DoDataBind()

        Dim CnBaseDatos As SqlConnection = Nothing
        Dim CmBaseDatos As New SqlCommand
        Dim DtBaseDatos As SqlDataReader = Nothing
        Dim CadenaSql As String = ""

        Dim Conexion As String = Application("Conexion")
        Dim Estado As String

        Dim intrr As Integer

        ' The date from CFechaInicial is joined with the hour text after Hora5. The result is
        ' passed as a string parameter, so SQL Server converts it under the Set DateFormat dmy
        ' that opens the query.
        Dim FechaHoraInicial As String = CFechaInicial.Value.ToString & " " & privivan.Fechas.Hora5(CHoraInicial.Text)
        Dim FechaHoraFinal As String

        FechaHoraFinal = CFechaFinal.Value.ToString & " " & privivan.Fechas.Hora5(CHoraFinal.Text)

        ' Type 1 always filters on state 3. Type 2 takes the state dropdown's value, which the
        ' pattern below allows to be a comma-separated list such as "6,7". For any other type
        ' Estado stays Nothing.
        Select Case ddTipoTransaccion.SelectedItem.Value
            Case 1
                Estado = "3"
            Case 2
                Estado = ddEstado.SelectedItem.Value.ToString
        End Select

        ' Only digits, commas and spaces pass. For example "6,7,8" is kept as it is, while a value
        ' with any other character is replaced by an empty string before it goes into the IN list.
        If Estado IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(Estado, "^[0-9, ]*$") Then
            Estado = ""
        End If

        Try
            CnBaseDatos = New SqlConnection(Conexion)
            CnBaseDatos.Open()
            CmBaseDatos.Connection = CnBaseDatos
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' EstadoTransaccion reads 'Finalizada' for every type 1 row, whatever its state. The
            ' inner joins keep only rows whose type, state and product all match their lookup
            ' tables. Style 21 cut to 16 characters shows Fecha as yyyy-mm-dd hh:mi.
            CadenaSql = "Set DateFormat dmy" _
            & " Select NumTransaccionPE," _
            & " TTransaccionesPagoElectronico.TipoTransaccion," _
            & " TTransaccionesPagoElectronico.Estado," _
            & " TTipoTransaccionPagoElectronico.Descripcion," _
            & " EstadoTransaccion = CASE TTransaccionesPagoElectronico.TipoTransaccion WHEN 1 THEN 'Finalizada' ELSE TEstadosTransaccionPC.Descripcion END ," _
            & " Respuesta," _
            & " Convert(char(16), Fecha, 21) as Fecha," _
            & " NumMov," _
            & " NumPosCarga as PC," _
            & " TProductos.Descripcion as ProductoDesc," _
            & " Round(Volumen,2) as Volumen," _
            & " Round(Monto,2) as Monto" _
            & " From TTransaccionesPagoElectronico" _
            & " inner Join TTipoTransaccionPagoElectronico on TTransaccionesPagoElectronico.TipoTransaccion = TTipoTransaccionPagoElectronico.TipoTransaccion" _
            & " Inner Join TEstadosTransaccionPC on TTransaccionesPagoElectronico.Estado = TEstadosTransaccionPC.Estado" _
            & " Inner Join TProductos On TTransaccionesPagoElectronico.Producto = TProductos.Producto" _
            & " Where TTransaccionesPagoElectronico.TipoTransaccion = @TipoTransaccion" _
            & " and TTransaccionesPagoElectronico.Estado in (" & Estado & ")" _
            & " and Fecha >= @FechaHoraInicial" _
            & " and Fecha < @FechaHoraFinal " _
            & " Order by Fecha Desc"

            ' The window bounds are parameters, while the state list is concatenated into the SQL
            ' text above.
            CmBaseDatos.Parameters.AddWithValue("@TipoTransaccion", ddTipoTransaccion.SelectedItem.Value.ToString)
            CmBaseDatos.Parameters.AddWithValue("@FechaHoraInicial", FechaHoraInicial)
            CmBaseDatos.Parameters.AddWithValue("@FechaHoraFinal", FechaHoraFinal)

            CmBaseDatos.CommandTimeout = Variables.TimeOutCommand
            CmBaseDatos.CommandText = CadenaSql
            DtBaseDatos = CmBaseDatos.ExecuteReader

            dgResultados.DataSource = DtBaseDatos
            dgResultados.DataBind()

            'Formatear la Determinacion de los Valores
            For intrr = 0 To dgResultados.Rows.Count - 1

                ' Type 1 rows get "Imprimir Ticket" with 5 in lblOpcion1, and an empty second
                ' button with 0 in lblOpcion2. Type 2 rows read their current state from txtEstado
                ' and are offered the other two of the states 6, 7 and 8. For example, a row in
                ' state 7 gets 6 in lblOpcion1 and 8 in lblOpcion2.
                Select Case ddTipoTransaccion.SelectedItem.Value
                    Case 1
                        CType(dgResultados.Rows(intrr).FindControl("btnOpcion1"), LinkButton).Text = "Imprimir Ticket"
                        CType(dgResultados.Rows(intrr).FindControl("lblOpcion1"), Label).Text = "5"
                        CType(dgResultados.Rows(intrr).FindControl("btnOpcion2"), LinkButton).Text = ""
                        CType(dgResultados.Rows(intrr).FindControl("lblOpcion2"), Label).Text = "0"

                    Case 2

                        ' A non-numeric txtEstado throws at CInt, which stops the loop and puts
                        ' the message in lblErrores. Rows in a state other than 6, 7 or 8 are left
                        ' unchanged.
                        Select Case CInt(CType(dgResultados.Rows(intrr).FindControl("txtEstado"), TextBox).Text)

                            Case 6
                                CType(dgResultados.Rows(intrr).FindControl("btnOpcion1"), LinkButton).Text = "Caduc y Aplicada"
                                CType(dgResultados.Rows(intrr).FindControl("lblOpcion1"), Label).Text = "7"

                                CType(dgResultados.Rows(intrr).FindControl("btnOpcion2"), LinkButton).Text = "Caduc y Cancelada"
                                CType(dgResultados.Rows(intrr).FindControl("lblOpcion2"), Label).Text = "8"

                            Case 7
                                CType(dgResultados.Rows(intrr).FindControl("btnOpcion1"), LinkButton).Text = "Caducada"
                                CType(dgResultados.Rows(intrr).FindControl("lblOpcion1"), Label).Text = "6"

                                CType(dgResultados.Rows(intrr).FindControl("btnOpcion2"), LinkButton).Text = "Caduc y Cancelada"
                                CType(dgResultados.Rows(intrr).FindControl("lblOpcion2"), Label).Text = "8"

                            Case 8
                                CType(dgResultados.Rows(intrr).FindControl("btnOpcion1"), LinkButton).Text = "Caducada"
                                CType(dgResultados.Rows(intrr).FindControl("lblOpcion1"), Label).Text = "6"

                                CType(dgResultados.Rows(intrr).FindControl("btnOpcion2"), LinkButton).Text = "Caduc y Aplicada"
                                CType(dgResultados.Rows(intrr).FindControl("lblOpcion2"), Label).Text = "7"

                        End Select

                End Select

            Next


        Catch ex As Exception
            lblErrores.Text = ex.Message
        End Try

        ' Closing the connection also ends the open reader. Reaching this line means the
        ' connection did open, since a failed Open redirects away above.
        CnBaseDatos.Close()
        CnBaseDatos = Nothing

    End Sub

    Protected Sub BtnCincoMinutos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCincoMinutos.Click

        UltimosMinutos(-5)

    End Sub

    Protected Sub BtnUltimaHora_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnUltimaHora.Click

        UltimosMinutos(-60)

    End Sub


    ''' <summary>
    ''' Sets the window from Now plus Minutos, negative to look back, up to Now, then rebinds. For
    ''' example, -60 at 10:15 gives a window from 09:15 to 10:15. Dates and hours are set
    ''' separately, so a window that crosses midnight spans two dates.
    ''' </summary>
    Protected Sub UltimosMinutos(ByVal Minutos As Integer)

        Dim FechaHoraActual As Date
        Dim FechaHoraDesde As Date

        FechaHoraDesde = DateAdd(DateInterval.Minute, Minutos, Now)
        FechaHoraActual = Now

        CFechaInicial.Value = FechaHoraDesde.ToShortDateString
        CFechaFinal.Value = FechaHoraActual.ToShortDateString
        ' The ShortTime format is "HH:mm", so taking its first two and last two characters turns
        ' "09:15" into "0915".
        CHoraInicial.Text = Left(FormatDateTime(FechaHoraDesde, DateFormat.ShortTime), 2) & Right(FormatDateTime(FechaHoraDesde, DateFormat.ShortTime), 2)
        CHoraFinal.Text = Left(FormatDateTime(FechaHoraActual, DateFormat.ShortTime), 2) & Right(FormatDateTime(FechaHoraActual, DateFormat.ShortTime), 2)

        DoDataBind()

    End Sub

    ''' <summary>
    ''' Rebinds with whatever dates, hours, type and state the controls hold now, without resetting
    ''' the window.
    ''' </summary>
    Protected Sub BtnTodas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTodas.Click

        DoDataBind()

    End Sub

    ''' <summary>
    ''' The grid's delete command drives the first option button. It reads the row's transaction
    ''' number and the target value that DoDataBind put in lblOpcion1.
    ''' </summary>
    Protected Sub dgResultados_RowDeleting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs) Handles dgResultados.RowDeleting
        Dim CnBaseDatos As SqlConnection
        Dim CmBaseDatos As SqlCommand

        Dim Conexion As String
        Dim CadenaSql As String

        Dim DtBaseDatos As SqlDataReader = Nothing

        Dim NumTransaccionPE As Integer
        Dim Estado As Integer

        ' Both texts are converted to Integer implicitly, and a non-numeric value throws here,
        ' before any connection is opened.
        NumTransaccionPE = CType(dgResultados.Rows(e.RowIndex).FindControl("txtNumTransaccionPE"), TextBox).Text
        Estado = CType(dgResultados.Rows(e.RowIndex).FindControl("lblOpcion1"), Label).Text

        CnBaseDatos = Nothing
        CmBaseDatos = New SqlCommand

        Conexion = Application("Conexion")
        CadenaSql = ""

        Try
            CnBaseDatos = New SqlConnection(Conexion)
            CnBaseDatos.Open()
            CmBaseDatos.Connection = CnBaseDatos
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try

            ' Target 5 (the ticket option) sets EstadoImp to 3 and leaves Estado unchanged. Any
            ' other target becomes the new Estado; for example, 7 runs Update ... Set Estado = 7
            ' for that transaction.
            If Estado = 5 Then
                CadenaSql = "Update TTransaccionesPagoElectronico Set EstadoImp = 3 " _
                & " Where NumTransaccionPE = " & NumTransaccionPE.ToString
            Else
                CadenaSql = "Update TTransaccionesPagoElectronico Set Estado = " & Estado.ToString _
                & " Where NumTransaccionPE = " & NumTransaccionPE.ToString
            End If

            CmBaseDatos.CommandTimeout = Variables.TimeOutCommand
            CmBaseDatos.CommandText = CadenaSql
            CmBaseDatos.ExecuteNonQuery()

        Catch ex As Exception
            lblErrores.Text = ex.Message
        End Try

        CnBaseDatos.Close()
        CnBaseDatos = Nothing

        ' Rebinding recomputes each row's options from its new state, so the buttons never offer
        ' the state a row already has.
        DoDataBind()

    End Sub

    ''' <summary>
    ''' The grid's update command drives the second option button and writes the value that
    ''' DoDataBind put in lblOpcion2 as the new Estado. For example, a row in state 6 shows 8 there
    ''' and moves to state 8.
    ''' </summary>
    Protected Sub dgResultados_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles dgResultados.RowUpdating
        Dim CnBaseDatos As SqlConnection
        Dim CmBaseDatos As SqlCommand

        Dim Conexion As String
        Dim CadenaSql As String

        Dim DtBaseDatos As SqlDataReader = Nothing

        Dim NumTransaccionPE As Integer
        Dim Estado As Integer

        NumTransaccionPE = CType(dgResultados.Rows(e.RowIndex).FindControl("txtNumTransaccionPE"), TextBox).Text
        ' For type 1 rows this label holds 0, so the update below writes Estado = 0.
        Estado = CType(dgResultados.Rows(e.RowIndex).FindControl("lblOpcion2"), Label).Text

        CnBaseDatos = Nothing
        CmBaseDatos = New SqlCommand

        Conexion = Application("Conexion")
        CadenaSql = ""

        Try
            CnBaseDatos = New SqlConnection(Conexion)
            CnBaseDatos.Open()
            CmBaseDatos.Connection = CnBaseDatos
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            CadenaSql = "Update TTransaccionesPagoElectronico Set Estado = " & Estado.ToString _
                & " Where NumTransaccionPE = " & NumTransaccionPE.ToString

            CmBaseDatos.CommandTimeout = Variables.TimeOutCommand
            CmBaseDatos.CommandText = CadenaSql
            CmBaseDatos.ExecuteNonQuery()

        Catch ex As Exception
            lblErrores.Text = ex.Message
        End Try

        CnBaseDatos.Close()
        CnBaseDatos = Nothing

        DoDataBind()

    End Sub

    ''' <summary>
    ''' Only adjusts the filter visibility; the grid keeps its earlier results until one of the
    ''' buttons rebinds it.
    ''' </summary>
    Protected Sub ddTipoTransaccion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddTipoTransaccion.SelectedIndexChanged

        CambioTipoTransaccion()

    End Sub

    ''' <summary>
    ''' Type 1 hides the state dropdown and its label because DoDataBind ignores ddEstado for that
    ''' type, and type 2 shows them. Any other type value leaves their visibility as it was.
    ''' </summary>
    Protected Sub CambioTipoTransaccion()
        Select Case ddTipoTransaccion.SelectedItem.Value
            Case 1
                ddEstado.Visible = False
                lblOperacionPuntoClave.Visible = False
            Case 2
                ddEstado.Visible = True
                lblOperacionPuntoClave.Visible = True
        End Select

    End Sub


End Class
