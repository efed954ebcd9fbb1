' Lists the station's dispatchers so a user can take several of them off shift at once, then saves
' that change. Page_Load refreshes the session identifier and checks the shift-cut permission. On
' the first request only, it calls LlenarDespachadores, which fills three check lists from
' TDespachadores: resting dispatchers, active ones whose TipoVenta is 6, 7 or 8, and the other
' active ones. Active dispatchers with uncut sales are shown disabled. BtnSiguiente_ServerClick
' sets each checked active dispatcher to EstadoOper 2, the state the resting list reads, and then
' returns to the operations page.
Imports privivan.SistemOil.CS

' --------------------------------------- INICIO CLASE -------------------------------------------------
Partial Class gasolinera_administracion_corteturno_listar_despachadores_terminar_corte_masivo_sencillo
    Inherits System.Web.UI.Page
    ' ----------------------------------- INICIO LOAD PAGINA -------------------------------------------
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' --------------------------
        Try
            ' The identifier string is derived from the client's remote address and kept in
            ' session.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is resolved from the current session value and the posted
            ' idenvalidar2 field. It is then copied into the hidden idenvalidar field so the next
            ' postback sends it back.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure here sends the user to the configured error page with code 1100 and the
            ' error text without line breaks.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' -----------------------------
        Dim Permiso = New privivan.ClassSelvoto

        ' The result picks the path: 0 database failure, -1 no privilege, 1 allowed, 2 suspended.
        ' Any other value falls through with the user label left unset, and the page still loads.
        Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Sacar de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                ' The three session messages are meant for the operations page, which receives
                ' mensaje=1.
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Permiso.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' -----------------------------
        If Page.IsPostBack() = False Then
            ' Lists are filled only on the first request. On postbacks the check lists keep their
            ' items and selections from view state, which the button handler reads.
            LlenarDespachadores()
        End If
    End Sub
    ' ------------------------------
    Protected Sub LlenarDespachadores()
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""

        ' One connection and one command are shared by the three queries below, which run one
        ' after another.
        Dim MiConexion As String = Application("Conexion")
        ' -------------------------------
        Try
            Conn = New SqlClient.SqlConnection(MiConexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' -------------------------------
        ' El Estado == 2 son los despachadores descansando
        Try
            ' Only dispatchers with NumDesp above 0 whose name is not 'BORRADO.' are listed, here
            ' and in both later queries.
            Sql = "Select NumDesp, SobreNombre, EstadoOper From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and EstadoOper = 2 Order by SobreNombre"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader()

            ChkDespachadoresDescansando.DataValueField = "NumDesp"
            ChkDespachadoresDescansando.DataTextField = "SobreNombre"
            ChkDespachadoresDescansando.DataSource = Dr
            ' The reader is bound directly, so each row becomes a check item with NumDesp as value
            ' and SobreNombre as text.
            ChkDespachadoresDescansando.DataBind()
            ' The reader must be closed before the shared command opens the next one, because a
            ' connection holds one open reader at a time by default.
            Dr.Close()

        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        ' -------------------------------
        ' Aqui verificamos si hubo ventas en algun momento de lo que va de turno, esto no tiene nada que ver si ya se hizo el corte de turno
        Try
            ' NoVentas counts the dispatcher's TMovs rows dated after FechaUltCorte that still
            ' have NumCorteTurno 0, that is, sales not yet in a shift cut.
            Sql = "Select NumDesp, SobreNombre, EstadoOper, NoVentas = (Select Count(*) From TMovs Where	NumDespachador = TDespachadores.NumDesp and FechaFact > TDespachadores.FechaUltCorte and NumCorteTurno = 0)" & _
                "From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and TipoVenta in (6,7,8) and EstadoOper = 1 Order by SobreNombre desc"

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader()
            While Dr.Read()
                ' Rows arrive in descending name order and each is inserted at index 0, so the
                ' list ends up ascending: rows C, B, A become A, B, C.
                ChkDespachadoresJarreos.Items.Insert(0, New ListItem(Dr("SobreNombre"), Dr("NumDesp")))
                ' Item 0 is the row just inserted, so a dispatcher with uncut sales is listed but
                ' cannot be checked.
                If Dr("NoVentas") > 0 Then ChkDespachadoresJarreos.Items(0).Enabled = False
            End While
            Dr.Close()

        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        ' --------------------------------
        Try
            ' Same query as above, but for TipoVenta outside 6, 7 and 8.
            Sql = "Select NumDesp, SobreNombre, EstadoOper, NoVentas = (Select Count(*) From TMovs Where	NumDespachador = TDespachadores.NumDesp and FechaFact > TDespachadores.FechaUltCorte and NumCorteTurno = 0)" & _
                "From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and TipoVenta not in (6,7,8) and EstadoOper = 1 Order by SobreNombre desc"

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader()
            While Dr.Read()
                ChkDespachadoresSinVentas.Items.Insert(0, New ListItem(Dr("SobreNombre"), Dr("NumDesp")))
                If Dr("NoVentas") > 0 Then ChkDespachadoresSinVentas.Items(0).Enabled = False
            End While
            Dr.Close()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' The connection is closed here whether this last block succeeds or fails. The first
            ' two blocks close it only on failure, which leaves it open for the next query.
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub
    ' -------------------------------
    Private Sub BtnSiguiente_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSiguiente.ServerClick

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String = ""

        Dim MiConexion As String = Application("Conexion")
        ' -------------------------------
        Try
            Conn = New SqlClient.SqlConnection(MiConexion)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' -------------------------------
        For i As Integer = 0 To (ChkDespachadoresSinVentas.Items.Count - 1)
            If ChkDespachadoresSinVentas.Items(i).Selected = True Then
                Try
                    ' En la condicion WHERE estamos verificando que no existen transacciones ni peticiones pendientes antes de sacar al despachador del turno
                    Sql = "Update TDespachadores Set EstadoOper = 2, NumExhibidorProductos = 0 Where NumDesp = @NumDesp and (Select Count(*) From TPosCarga Where  NumDespachador = TDespachadores.NumDesp and EstadoActual = 7) = 0 and (Select Count(*) From TMovs Where	NumDespachador = TDespachadores.NumDesp and FechaFact > TDespachadores.FechaUltCorte and NumCorteTurno = 0) = 0 "
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Sql
                    ' The command is reused for every item, so the previous @NumDesp must be
                    ' cleared; otherwise the next AddWithValue would declare the parameter twice.
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumDesp", ChkDespachadoresSinVentas.Items(i).Value.ToString())
                    Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Conn.Close()
                    ' An error on one dispatcher stops both loops. Dispatchers updated before it
                    ' stay updated, since no transaction wraps the updates.
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & privivan.Codificar.QuitarCambioDeLinea(ex.Message, Sql))
                End Try
            End If
        Next

        ' Same guarded update for the TipoVenta 6, 7, 8 list, run after the other list is done.
        For i As Integer = 0 To (ChkDespachadoresJarreos.Items.Count - 1)
            If ChkDespachadoresJarreos.Items(i).Selected = True Then
                Try
                    ' En la condicion WHERE estamos verificando que no existen transacciones ni peticiones pendientes antes de sacar al despachador del turno
                    Sql = "Update TDespachadores Set EstadoOper = 2, NumExhibidorProductos = 0 Where NumDesp = @NumDesp and (Select Count(*) From TPosCarga Where  NumDespachador = TDespachadores.NumDesp and EstadoActual = 7) = 0 and (Select Count(*) From TMovs Where	NumDespachador = TDespachadores.NumDesp and FechaFact > TDespachadores.FechaUltCorte and NumCorteTurno = 0) = 0 "
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Sql
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumDesp", ChkDespachadoresJarreos.Items(i).Value.ToString())
                    Cmd.ExecuteNonQuery()
                Catch
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
        Next
        Conn.Close()
        Conn = Nothing
        ' The redirect happens only after both lists have been processed.
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
End Class
' --------------------------------------- FIN CLASE ----------------------------------------------------
