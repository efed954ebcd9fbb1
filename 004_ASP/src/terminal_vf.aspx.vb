Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI

Partial Class gasolinera_configuracion_vf_terminal_vf
    Inherits System.Web.UI.Page


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '** Validar identificador
        Try
            ' Stores a value derived from the client's remote address in session under CadenaLID.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR")) '** Identificador para Liga
            ' Rebuilds the identifier from the connection, the session ID, the previous session
            ' value and the posted idenvalidar2 field, then writes it back to session. The next
            ' line copies it into the hidden field so that the following postback sends it again.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch objError As Exception
            ' Any failure while getting the identifier sends the user to the error page with code
            ' 1100. QuitarCambioDeLinea strips line breaks from the exception text before it goes
            ' into the URL.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '** Ver si usuario tiene permiso en esta pagina
        Dim objValidacion As New privivan.ClassSelvoto()

        ' The result of Permiso for option 91 decides the branch. A result of 0 redirects to the
        ' error page, naming the database and the server. A result of -1 means no privilege and 2
        ' means a suspended user; both go to the shared message page. Only 1 lets the page
        ' continue with the user's nickname and number filled in.
        Select Case objValidacion.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The four session message lines are set before the redirect to the shared
                ' configuration message page, which receives mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Terminales VF"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = objValidacion.SobreNombre
                ' CNumUsuario must be filled here, because BtnAceptar_Click later writes it as
                ' NumUsuario in the TBitacora entry.
                CNumUsuario.Text = objValidacion.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        '** Validar Entrada
        If Not Page.IsPostBack Then
            ' One command object serves all three queries on one connection. Its parameters are
            ' cleared before the parameterized terminal query.
            Dim Tcmd As New SqlCommand
            Dim Tcon As SqlConnection = Nothing
            Dim Trec As SqlDataReader = Nothing
            Dim Tcad As String
            Dim Tsql As String = ""
            Tcad = Application("Conexion")
            '** Conectar a la base de Datos
            Try
                Tcon = New SqlConnection(Tcad)
                Tcon.Open()
                Tcmd.Connection = Tcon
            Catch objError As Exception
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            '***** Leer tipos de Terminal 
            Try
                ' Terminal types are bound before the terminal row is read, because the selection
                ' lookup for TipoTerminal searches these items.
                Tsql = "Select * From TTipoTerminal Order by Descripcion"
                Tcmd.CommandTimeout = Variables.TimeOutCommand
                Tcmd.CommandText = Tsql
                Trec = Tcmd.ExecuteReader
                CTipoTerminal.DataSource = Trec
                CTipoTerminal.DataBind()
                ' The reader has to be closed before the next ExecuteReader on the same
                ' connection, since a SqlConnection allows only one open reader by default.
                Trec.Close()
            Catch objError As Exception
                Tcon.close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Tsql))
            End Try
            '***** Leer tipos de Transaccion 
            Try
                ' Transaction types are bound before the terminal row, for the same reason: the
                ' TipoTransaccion selection searches these items.
                Tsql = "Select * From TTipoTransaccionPagoElectronico Order by Descripcion"
                Tcmd.CommandTimeout = Variables.TimeOutCommand
                Tcmd.CommandText = Tsql
                Trec = Tcmd.ExecuteReader
                CTipoTransaccion.DataSource = Trec
                CTipoTransaccion.DataBind()
                Trec.Close()
            Catch objError As Exception
                Tcon.close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Tsql))
            End Try
            '****Leer Terminal
            Try
                Tsql = "Select * From TTerminales Where NumTerminal = @NumTerminal"
                Tcmd.Parameters.Clear()
                ' Request.Item searches the query string, the form, the cookies and the server
                ' variables for NumTerminal. If it is absent, calling ToString on Nothing throws,
                ' and the catch sends the user to the error page.
                Tcmd.Parameters.AddWithValue("@NumTerminal", Request.Item("NumTerminal").ToString)
                Tcmd.CommandTimeout = Variables.TimeOutCommand
                Tcmd.CommandText = Tsql
                Trec = Tcmd.ExecuteReader
                ' The result of Read is not checked. When no terminal matches, the first Item
                ' access throws and the catch redirects to the error page.
                Trec.Read()
                CNumTerminal.Text = Trec.Item("NumTerminal")
                CDescripcion.Text = Trec.Item("Descripcion").ToString.Trim
                CDireccionIP.Text = Trec.Item("DireccionIP").ToString.Trim
                CNumSerie.Text = Trec.Item("NumSerie").ToString.Trim
                ' FindByValue returns Nothing when no item has the stored value, and
                ' IndexOf(Nothing) gives -1, which clears the selection. For example, a stored
                ' EstadoConexion that is missing from the list leaves nothing selected.
                CEstadoConexion.SelectedIndex = CEstadoConexion.Items.IndexOf(CEstadoConexion.Items.FindByValue(Trec.Item("EstadoConexion")))
                CTipoTerminal.SelectedIndex = CTipoTerminal.Items.IndexOf(CTipoTerminal.Items.FindByValue(Trec.Item("TipoTerminal")))
                CTipoTransaccion.SelectedIndex = CTipoTransaccion.Items.IndexOf(CTipoTransaccion.Items.FindByValue(Trec.Item("TipoTransaccion")))
                CAutorizacion.Text = Trec.Item("Autorizacion").ToString.Trim
                CPrograma.Text = Trec.Item("Programa")
                CVersion.Text = Trec.Item("Version")
                ' The Opciones string is split one character per text box, in order. For "10110",
                ' COpcion1 to COpcion5 get 1, 0, 1, 1, 0, and boxes 6 to 20 keep their markup
                ' defaults.
                For k As Integer = 1 To Trec.Item("Opciones").ToString.Length
                    Select Case k
                        Case = 1
                            COpcion1.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 2
                            COpcion2.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 3
                            COpcion3.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 4
                            COpcion4.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 5
                            COpcion5.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 6
                            COpcion6.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 7
                            COpcion7.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 8
                            COpcion8.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 9
                            COpcion9.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 10
                            COpcion10.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 11
                            COpcion11.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 12
                            COpcion12.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 13
                            COpcion13.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 14
                            COpcion14.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 15
                            COpcion15.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 16
                            COpcion16.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 17
                            COpcion17.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 18
                            COpcion18.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 19
                            COpcion19.Text = Mid(Trec.Item("Opciones"), k, 1)
                        Case = 20
                            COpcion20.Text = Mid(Trec.Item("Opciones"), k, 1)
                        ' Any characters past the 20th have no box and are dropped.
                        Case Else
                            '*** Descartar opciones
                    End Select
                Next
                Trec.Close()
            Catch objError As Exception
                Tcon.close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Tsql))
            End Try
            ' The connection is released only after all three reads. Each failing read closes it
            ' in its own catch before redirecting.
            Tcon.close()
            Tcon = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited terminal. The TTerminales update and its TBitacora entry run in one
    ''' transaction; the method then commits and returns to the list page.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Tcon As SqlConnection = Nothing
        Dim Tcmd As New SqlCommand
        Dim Trec As SqlDataReader = Nothing
        Dim Tcad As String
        Dim Tsql As String = ""
        Dim Ttrn As SqlTransaction = Nothing
        '** Cadena de Conexion 
        Tcad = Application("Conexion")
        ' Rebuilds Opciones by joining the 20 boxes in order, the reverse of the split in
        ' Page_Load. An empty box shifts every later character left: boxes "1", "", "0" give "10".
        Dim Opts As String = COpcion1.Text & COpcion2.Text & COpcion3.Text & COpcion4.Text & COpcion5.Text & COpcion6.Text & COpcion7.Text & COpcion8.Text & COpcion9.Text & COpcion10.Text & _
                            COpcion11.Text & COpcion12.Text & COpcion13.Text & COpcion14.Text & COpcion15.Text & COpcion16.Text & COpcion17.Text & COpcion18.Text & COpcion19.Text & COpcion20.Text
        Try
            '** Conectar a la base de Datos
            Tcon = New SqlConnection(Tcad)
            Tcon.Open()
            '*** Inicia Transaccion
            Ttrn = Tcon.BeginTransaction()
            Tcmd.Connection = Tcon
            Tcmd.Transaction = Ttrn
        Catch objError As Exception
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '****Actualizar Terminal
        Try
            ' The update is keyed on CNumTerminal.Text, the number loaded into the form on the
            ' first request, not on the request value.
            Tsql = "Update TTerminales Set Descripcion = @Descripcion" & _
                    ", DireccionIP = @DireccionIP" & _
                    ", NumSerie = @NumSerie" & _
                    ", EstadoConexion = @EstadoConexion" & _
                    ", Opciones = @Opciones" & _
                    " , TipoTerminal = @TipoTerminal" & _
                    ", TipoTransaccion = @TipoTransaccion" & _
                    ", Autorizacion = @Autorizacion" & _
                    " Where NumTerminal = @NumTerminal"
            Tcmd.Parameters.Clear()
            Tcmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Tcmd.Parameters.AddWithValue("@DireccionIP", CDireccionIP.Text)
            Tcmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            ' SelectedItem is Nothing when no item is selected. Reading its Value then throws, and
            ' the catch rolls back and redirects to the error page.
            Tcmd.Parameters.AddWithValue("@EstadoConexion", CEstadoConexion.SelectedItem.Value.ToString)
            Tcmd.Parameters.AddWithValue("@Opciones", Opts)
            Tcmd.Parameters.AddWithValue("@TipoTerminal", CTipoTerminal.SelectedItem.Value.ToString)
            Tcmd.Parameters.AddWithValue("@TipoTransaccion", CTipoTransaccion.SelectedItem.Value.ToString)
            ' Only Autorizacion is trimmed before saving; the other text fields are saved exactly
            ' as typed.
            Tcmd.Parameters.AddWithValue("@Autorizacion", CAutorizacion.Text.Trim)
            Tcmd.Parameters.AddWithValue("@NumTerminal", CNumTerminal.Text)
            Tcmd.CommandTimeout = Variables.TimeOutCommand
            Tcmd.CommandText = Tsql
            Tcmd.ExecuteNonQuery()
        Catch objError As Exception
            ' Rolling back before closing discards the pending update on any failure.
            Ttrn.Rollback()
            Tcon.close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Tsql))
        End Try
        '***** Insertar en bitacora
        Try
            Tsql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Tcmd.Parameters.Clear()
            Tcmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log text joins the terminal number and description; terminal 5 "Isla 2" gives
            ' "Modif Terminal VF 5-Isla 2".
            Tcmd.Parameters.AddWithValue("@Descripcion", "Modif Terminal VF " & CNumTerminal.Text & "-" & CDescripcion.Text)
            Tcmd.CommandTimeout = Variables.TimeOutCommand
            Tcmd.CommandText = Tsql
            Tcmd.ExecuteNonQuery()
        Catch objError As Exception
            ' A failed log insert also undoes the terminal update, because both belong to the same
            ' transaction.
            Ttrn.Rollback()
            Tcon.close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Alta de Posicion de Carga&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Tsql))
        End Try
        Try
            ' If the commit fails, the catch rolls back and redirects, and Finally still closes
            ' the connection.
            Ttrn.Commit()
        Catch objError As Exception
            Ttrn.Rollback()
            Response.Redirect(Application("PaginaError") & "?err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Tsql))
        Finally
            Tcon.close()
            Tcon = Nothing
        End Try
        ' This is reached only after a successful commit, because every failure path above
        ' redirects first.
        Response.Redirect("/privivan/gasolinera/configuracion/vf/listar_vf.aspx")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Cancel returns to the terminal list without touching the database, discarding any edits.
        Response.Redirect("/privivan/gasolinera/configuracion/vf/listar_vf.aspx")
    End Sub

End Class
