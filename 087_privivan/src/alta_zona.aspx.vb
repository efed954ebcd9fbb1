Imports System.Data.SqlClient
Partial Class alta_zona_gasolinera
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Page_Init only calls the designer hook, and InitializeComponent is empty, so no setup
    ''' happens at this stage.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Page_Load runs on every request, postbacks included, so the identifier refresh and the
    ''' permission check run before any button or dropdown handler; only the filling of the lists is
    ''' limited to the first visit.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Try
            ' The identifier held in session is passed to ObtenerIdentificador together with the
            ' posted idenvalidar2 value, and the result replaces it; copying it into the hidden
            ' field idenvalidar lets the next post send it back.
            Session.Item("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            ' A failure in either identifier call sends the user to the configured error page with
            ' code 1100; Response.Redirect ends the request here, so the permission check is not
            ' reached.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim objPerm As New ClassSelvoto
        ' Permission 91 is checked on every request. A result of 0 goes to the error page with the
        ' database and server names in ref, -1 means denied, 1 means allowed and 2 means
        ' suspended; any other value redirects nowhere and leaves the user labels empty.
        Select Case objPerm.Permiso(Application("Conexion"), Session.Item("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The four session messages are shown by the configuration page when it is called
                ' with mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Zonas de Gasolinera"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' Only the allowed case fills these labels; CNumUsuario later supplies the user
                ' number written to TBitacora when the form is saved.
                LUsuario.Text = objPerm.SobreNombre
                CNumUsuario.Text = objPerm.NumUsuario
            Case 2
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select


        'Verificar si la p?gina es llamada por primera vez
        If Not (Page.IsPostBack) Then


            ' On the first visit, one connection serves three readers in turn; each reader has to
            ' be closed before the next ExecuteReader on the same connection, which is why each
            ' block closes Dr in Finally.
            Dim Cmd As New SqlCommand
            Dim Cn As SqlConnection = Nothing
            Dim Dr As SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim Conexion As String = Application("Conexion")

            Try
                Cn = New SqlConnection(Conexion)
                Cn.Open()
                Cmd.Connection = Cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Only stations with NumEs above 0 are listed, ordered by Siglas; the next two
                ' queries read CNumEs.SelectedItem, so they use whichever station is selected
                ' after this binding.
                Sql = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                CNumEs.DataSource = Dr
                CNumEs.DataBind()
            Catch
                Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                If Dr IsNot Nothing Then Dr.Close()
            End Try
            Try
                ' Displays of station 0 or of the selected station are offered unless a zone
                ' already uses them. The inner select ignores numbers 1 and below, so display 1
                ' stays available even when several zones already use it.
                Sql = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos Where NumExhibidorProductos not in (Select NumExhibidorProductos From TZonasGasolinera Where NumExhibidorProductos > 1)" & " and NumEs in (0, @NumEs)"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                CNumExhibidorProductos.DataSource = Dr
                CNumExhibidorProductos.DataBind()
            Catch
                Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Dr.Close()
            End Try

            Try
                ' Only positions of the selected station that are not yet in any zone
                ' (NumZonaGasolinera = 0) are listed as available, and position 0 is excluded.
                Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEs and NumZonaGasolinera = 0"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                ' The position number becomes the item value; the save handler later reads these
                ' numbers back from the posted PosicionesAut field.
                PosicionesDisp.DataValueField = "NumPosCarga"
                PosicionesDisp.DataTextField = "Descripcion"
                PosicionesDisp.DataSource = Dr
                PosicionesDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' This is the last query of the first visit, so the connection is closed here as
                ' well as the reader.
                Dr.Close()
                Cn.Close()
                Cn = Nothing
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Saving runs the zone insert, the position update and the log insert in one transaction on
    ''' one connection. If a step fails, its handler rolls back, closes the connection and
    ''' redirects, so later steps do not run and no partial change is committed.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Cmd As New SqlCommand
        Dim Cn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Conexion As String = Application("Conexion")
        Dim Trans As SqlTransaction = Nothing

        Try
            Cn = New SqlConnection(Conexion)
            Cn.Open()
            Trans = Cn.BeginTransaction()
            Cmd.Connection = Cn
            Cmd.Transaction = Trans
        Catch
            If Cn IsNot Nothing Then Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Insertar el registro en la tabla
        Try
            ' The zone number is taken as typed in CNumZonaGasolinera; the station and display
            ' come from the selected list items.
            Sql = "Insert Into TZonasGasolinera" & " (NumZonaGasolinera, NumEs, Descripcion, NumExhibidorProductos)" & " Values (@NumZonaGasolinera, @NumEs, @Descripcion, @NumExhibidorProductos) "
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumZonaGasolinera", CNumZonaGasolinera.Text)
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Cmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.SelectedItem.Value)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' PosicionesAut arrives as a single comma-separated string of the submitted values,
            ' for example "3,7,12" for three positions.
            Dim Select_PosImp As String = Request.Item("PosicionesAut")
            If Select_PosImp <> "" Then
                ' Each value gets its own named parameter: "3,7,12" produces in (@Pos0, @Pos1,
                ' @Pos2) bound to 3, 7 and 12 after trimming. An empty field skips the update, and
                ' the zone is saved without positions.
                Dim Posiciones() As String = Select_PosImp.Split(","c)
                Dim Nombres(Posiciones.Length - 1) As String
                Cmd.Parameters.Clear()
                For k As Integer = 0 To Posiciones.Length - 1
                    Nombres(k) = "@Pos" & k
                    Cmd.Parameters.AddWithValue(Nombres(k), Posiciones(k).Trim())
                Next
                Cmd.Parameters.AddWithValue("@NumZonaGasolinera", CNumZonaGasolinera.Text)
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
                ' The NumEs condition restricts the update to positions of the selected station,
                ' so a number from another station is not changed.
                Sql = "Update TPosCarga Set NumZonaGasolinera = @NumZonaGasolinera Where NumPosCarga in (" & String.Join(", ", Nombres) & ") and NumEs = @NumEs"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
            End If
        Catch
            Trans.Rollback()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        'Insertar el movimiento en la bitacora
        Try
            ' SQL builds the log text by joining the fixed prefix to the zone number, so zone 15
            ' is logged as 'Alta Zona de Gas: 15'.
            Sql = "Insert Into TBitacora" & " (NumUsuario, Descripcion)" & " Values (@NumUsuario, 'Alta Zona de Gas: ' + @NumZonaGasolinera)"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@NumZonaGasolinera", CNumZonaGasolinera.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Cn.Close()
            ' A failure of the log insert reports code 118 and puts the zone number in ref.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118" + "&ref=Alta Zona de Gasolinera: " + CNumZonaGasolinera.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The commit makes all three writes visible together; if it fails, the error page gets
            ' code 145 without a back parameter, and Finally still closes the connection.
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Cn.Close()
            Cn = Nothing
        End Try

        ' This line runs only after a successful commit and returns to the zone list.
        Response.Redirect("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx")

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Cancel leaves the page without touching the database.
        Response.Redirect("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx")
    End Sub

    ''' <summary>
    ''' Changing the station reloads the display list and the available positions for the new NumEs
    ''' with the same two queries used on the first visit; the station list itself is not reloaded.
    ''' </summary>
    Private Sub CNumEs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumEs.SelectedIndexChanged
        Dim Cmd As New SqlCommand
        Dim Cn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Conexion As String = Application("Conexion")

        Try
            Cn = New SqlConnection(Conexion)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos Where NumExhibidorProductos not in (Select NumExhibidorProductos From TZonasGasolinera Where NumExhibidorProductos > 1)" & " and NumEs in (0, @NumEs)"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader
            CNumExhibidorProductos.DataSource = Dr
            CNumExhibidorProductos.DataBind()
        Catch
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            If Dr IsNot Nothing Then Dr.Close()
        End Try

        Try
            Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEs and NumZonaGasolinera = 0"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString())
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader
            PosicionesDisp.DataValueField = "NumPosCarga"
            PosicionesDisp.DataTextField = "Descripcion"
            PosicionesDisp.DataSource = Dr
            PosicionesDisp.DataBind()
            ' The authorized list is emptied because positions picked for the old station belong
            ' to it, and the save update's NumEs condition would skip them anyway.
            PosicionesAut.Items.Clear()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Dr.Close()
            Cn.Close()
            Cn = Nothing
        End Try

    End Sub

End Class
