''' <summary>
''' Lists vouchers that have been in transit for more than a given number of days and lets the user
''' mark selected ones as expired. On load, the page stores the caller's identifier in Session and
''' checks permission 137. It then either shows the user's name or redirects. The search button
''' binds the grid from a stored procedure. The expire button updates each checked row in TVales,
''' then rebinds the grid with the same day count.
''' </summary>
Public Class vales_caducar_vales
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Load runs before the button click handlers, so clearing lblError here leaves any message a
    ''' handler sets during the same request visible.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblError.Text = ""

        Try
            'Configuracion de la Cadena LID
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            '-----------------------> identificador
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Line breaks are stripped from the error text so it fits in the redirect's query
            ' string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim SelvotoLocal As New ClassSelvoto
        ' Runs after the identifier is stored in Session, which this check reads.
        ' Any value other than 0, -1, 1 or 2 falls through and the page loads without user data.
        Select Case SelvotoLocal.Permiso(Application("Conexion"), Session("idenvalidar"), 137)
            Case 0
                ' A result of 0 is treated as a database failure, and the redirect reports the
                ' configured database and server names.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'el usuario no esta autorizado a entrar a esta opcion del Sistema
                ' The four session message lines are read by the operation page that the redirect
                ' opens.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Caducar Vales"
                Session("mensaje3") = "Opcion: Administrar Vales"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = SelvotoLocal.SobreNombre
                CNumUsuario.Text = CStr(SelvotoLocal.NumUsuario)
            Case 2 'el usuario esta suspendido temporalmente
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
    End Sub

    Protected Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        DoDataBind()
    End Sub

    ''' <summary>
    ''' The grid and the expire button are shown only when the procedure returns rows. Any error
    ''' hides both and puts the message in lblError.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim Conn As System.Data.SqlClient.SqlConnection = Nothing
        Dim dr As System.Data.SqlClient.SqlDataReader = Nothing
        Dim Cmd As New System.Data.SqlClient.SqlCommand
        Dim Consulta As String = ""
        Dim Conexion As String
        Conexion = Application("Conexion")
        Try
            Conn = New System.Data.SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Consulta = "Exec dbo.RPValesCaducadosR @Dias"
            ' The day count is passed as the raw text box string. Input the procedure cannot
            ' accept raises an exception, which the Catch below shows as the error text.
            Cmd.Parameters.AddWithValue("@Dias", txtDiasCaducidad.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Consulta
            dr = Cmd.ExecuteReader
            ' DataBind reads the open reader to the end, so the connection is closed only after
            ' binding.
            DatosVales.DataSource = dr
            DatosVales.DataBind()
        Catch ex As System.Exception
            Conn.Close()
            lblError.Text = ex.Message
            DatosVales.Visible = False
            btnCaducar.Visible = False
            Exit Sub
        End Try
        Conn.Close()
        ' A failed query returns before this point, so only an empty result shows the
        ' not-found text.
        If DatosVales.Items.Count > 0 Then
            DatosVales.Visible = True
            btnCaducar.Visible = True
        Else
            ' The user's own input is echoed back, so it is HTML-encoded first.
            lblError.Text = "NO SE ENCONTRO NINGUN VALE CON MAS DE " & Server.HtmlEncode(txtDiasCaducidad.Text) & " DIAS EN TRANSITO"
            DatosVales.Visible = False
            btnCaducar.Visible = False
        End If
    End Sub

    Protected Sub btnCaducar_Click(sender As Object, e As EventArgs) Handles btnCaducar.Click

        Dim Conn As System.Data.SqlClient.SqlConnection = Nothing
        Dim dr As System.Data.SqlClient.SqlDataReader = Nothing
        Dim Cmd As New System.Data.SqlClient.SqlCommand
        Dim Consulta As String = ""
        Dim Conexion As String
        Conexion = Application("Conexion")
        Try
            Conn = New System.Data.SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim i As Integer = 0

        For i = 0 To DatosVales.Items.Count - 1
            ' Only rows whose checkbox is ticked are updated. All updates reuse one command and
            ' connection.
            If CType(DatosVales.Items(i).FindControl("chkMarcado"), CheckBox).Checked = True Then
                Try
                    ' Cells 7 and 8 are converted implicitly to Integer, so a non-numeric cell
                    ' throws and ends the loop through the Catch.
                    Dim IntegerNumFactura As Integer = DatosVales.Items(i).Cells(7).Text
                    Dim IntegerNumSerie As Integer = DatosVales.Items(i).Cells(8).Text
                    ' The EstadoVale = 4 condition leaves any row that is no longer in that state
                    ' unchanged, even if it is still checked in the grid.
                    Consulta = "Update TVales Set FechaCaducado = GETDATE(), EstadoVale = 8 Where NumFactura = " & IntegerNumFactura.ToString & " and NumSerie = " & IntegerNumSerie.ToString & " and EstadoVale = 4 "
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = Consulta
                    Cmd.ExecuteNonQuery()
                Catch ex As System.Exception
                    lblError.Text = ex.Message
                    ' Jumping to Salir skips the success alert. Rows updated before the failure
                    ' keep their new state.
                    GoTo Salir
                End Try
            End If
        Next
        Mensaje.alert("PROCESO REALIZADO CORRECTAMENTE")
Salir:
        Conn.Close()

        ' Rebinding refreshes the grid with the current day count. If rows remain, an update error
        ' set above stays on screen, but an empty result replaces it with the not-found text.
        DoDataBind()

    End Sub

End Class
