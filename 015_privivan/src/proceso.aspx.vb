' An ASP.NET Web Forms page that shows one row of TProcesos, picked by the NumProceso request
' value, and lets the user edit it, switch it between cancelled and pending, or return to the
' process list. Page_Load first refreshes the session validation identifier and asks ClassSelvoto
' for permission 91, redirecting when access is refused. Only on the first request does DoDataBind
' fill the controls. The save and suspend handlers each open a connection, start a transaction,
' run an update and a TBitacora insert through one command, then commit and redirect to the list.
' Failures are reported by redirecting to the application's error page with the error text passed
' through Codificar.QuitarCambioDeLinea.
Imports BunnyBear
''' <summary>
''' Implementing IRequiresSessionState gives the page read and write access to Session, which the
''' validation block and the permission messages depend on.
''' </summary>
Public Class proceso
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        '------------ INICIO DE ESPACIO RESERVADO PARA VALIDACION DE SESIONES  ------------
        Try
            ' The client's remote address is handed to Identificador.ObtenerCadenaLID, and the
            ' result is kept in session.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' ObtenerIdentificador receives the stored session identifier, the posted idenvalidar2
            ' value and the constant 1. Its result replaces Session("idenvalidar"), so each
            ' request refreshes the identifier.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The hidden field carries the identifier into postbacks, and the button handlers
            ' append it to the list URL so the next page can validate it.
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any exception in validation sends the user to the error page with code 1100, so the
            ' rest of the page never runs.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + _
            Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-------------  FIN DE ESPACIO RESERVADO PARA VALIDACION DE SESIONES   ------------

        Me.CNumProceso.Text = Request("NumProceso")

        ' Permiso is checked against option 91. Its return codes are handled as follows: 0 goes to
        ' the error page, -1 means no privilege, 1 grants access and fills the user fields, and 2
        ' means the user is suspended. Any other value matches no case, and the page carries on.
        Dim MiSelvoto As ClassSelvoto = New ClassSelvoto()
        Select Case MiSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                ' The error URL names the database and server taken from application state.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
            "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The three message lines are left in session for selvoto_configuracion.aspx,
                ' which is opened with mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Datos de Estacion de Servicio"
                Session("mensaje3") = "Opcion: Procesos Selvoto"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                Me.LUsuario.Text = MiSelvoto.SobreNombre
                ' CNumUsuario is later written as NumUsuario in every TBitacora row this page
                ' inserts.
                Me.CNumUsuario.Text = MiSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' On postback the controls keep the user's edits through view state. Binding again would
        ' overwrite them before the button handlers read them.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Opens a connection, runs one parameterized SELECT for the current NumProceso, and copies the
    ''' first row into the form's controls.
    ''' </summary>
    Protected Sub DoDataBind()

        Dim cnProceso As SqlClient.SqlConnection = Nothing
        Dim cmdProceso As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Adaptador As SqlClient.SqlDataAdapter = Nothing
        Dim Leer As SqlClient.SqlDataReader = Nothing
        Dim ConString As String
        Dim Consulta As String
        ConString = Application("Conexion")
        Consulta = ""
        Try
            cnProceso = New SqlClient.SqlConnection(ConString)
            cnProceso.Open()
            cmdProceso.Connection = cnProceso
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
                "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The query formats dates with style 21 cut to 16 characters, giving the form yyyy-mm-dd
        ' hh:mi. It also maps codes to text: Programa 0–3, Repeticion 0–4 and ResultadoUP 0–5,
        ' with any other number shown through Str(). For example, ResultadoUP 5 becomes
        ' 'Cancelado'.
        Try


            '--------------------  LLENAR CONTROLES DE LISTAS DE LA PAGINA  ------------------

            Consulta = "Select 	NumProceso, IntervaloRep, Proceso, Descripcion, ResultadoUP, FechaCreacion = Convert(Char(16), FechaCreacion, 21), Fecha=Convert(Char(16), Fecha, 21), Repeticion, FechaUP = Convert(Char(16), FechaUP, 21), DescripcionUP, Programa, " & _
                "DescPrograma = Case When Programa = 0 Then 'Autorizaciones' Else Case When Programa = 1 Then 'Impresiones'	Else Case When Programa = 2 Then 'Control Volumetrico' Else Case When Programa = 3 Then 'Tanques' Else Str(Programa) End	End End End, " & _
                "DescRepeticion = Case When Repeticion = 0 Then 'Una Vez' Else Case When Repeticion = 1 Then 'Hora' Else Case When Repeticion = 2 Then 'Diaria' Else Case When Repeticion = 3 Then 'Semanal' Else Case When Repeticion = 4 Then 'Mensual' Else Str(Repeticion) End End End End End, " & _
                " DescResultadoUP =Case When ResultadoUP = 0 Then 'Pendiente' Else Case When ResultadoUP = 1 Then	'Ok Repetir' Else Case When ResultadoUP = 2 Then 'Error Repetir'	Else Case When ResultadoUP = 3 Then	'Ok Fin' Else Case When ResultadoUP = 4 Then	'Error Fin' Else Case When ResultadoUP = 5 Then	'Cancelado' Else Str(ResultadoUP) End End End End End End " & _
                "From TProcesos Where NumProceso = @NumProceso"

            ' NumProceso comes straight from the request text and is bound as a string parameter.
            cmdProceso.Parameters.AddWithValue("@NumProceso", Me.CNumProceso.Text)
            cmdProceso.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdProceso.CommandText = Consulta
            Leer = cmdProceso.ExecuteReader()
            ' The result of Read is not checked. When no row matches, the first column access
            ' throws, and the Catch redirects to the error page.
            Leer.Read()
            Me.CProceso.Text = Trim(Leer("Proceso"))
            Me.CDescripcion.Text = Trim(Leer("Descripcion"))
            Me.CIntervaloRep.Text = Leer("IntervaloRep")
            Me.CFechaCreacion.Text = Leer("FechaCreacion")
            Me.LResultadoUP.Text = Leer("DescResultadoUP")
            Me.LFechaUP.Text = Leer("FechaUP")
            Me.LDescripcionUP.Text = Leer("DescripcionUP")


            ' FindByValue returns Nothing when no item has the stored value, and IndexOf then
            ' yields -1, which leaves the list with no selection.
            Me.CRepeticion.SelectedIndex = Me.CRepeticion.Items.IndexOf(Me.CRepeticion.Items.FindByValue(Leer("Repeticion")))
            Me.CPrograma.SelectedIndex = Me.CPrograma.Items.IndexOf(Me.CPrograma.Items.FindByValue(Leer("Programa")))
            Leer.Close()

            ' The decision rests on the translated label text. BtnSuspender_Click tests the same
            ' label to choose whether to cancel or reactivate.
            If (Me.LResultadoUP.Text = "Cancelado") Then
                Me.BtnSuspender.Text = "Reactivar Proceso"

            End If


        Catch
            ' This error redirect uses back=-2 and passes the failed query text to
            ' QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + _
            Codificar.QuitarCambioDeLinea(Err.Description, Consulta))

        Finally

            ' Response.Redirect ends the request by aborting the thread, so this Finally still
            ' runs after a redirect raised inside the Try.
            cnProceso.Close()
            cnProceso = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Saves the edited fields and a log entry in one transaction, then returns to the process
    ''' list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim cnProceso As SqlClient.SqlConnection = Nothing
        Dim Leer As SqlClient.SqlDataReader = Nothing
        Dim cmdProceso As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Consulta As String
        Dim ConString As String
        Dim tran As SqlClient.SqlTransaction = Nothing

        Consulta = ""
        ConString = Application("Conexion")

        Try
            cnProceso = New SqlClient.SqlConnection(ConString)
            cnProceso.Open()
            ' The update and the log insert share this transaction, so either both take effect or
            ' neither does.
            tran = cnProceso.BeginTransaction()
            cmdProceso.Connection = cnProceso
            cmdProceso.Transaction = tran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
                "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' A repetition of 0 ("Una Vez") forces the interval to 0. For example, choosing Una Vez
        ' with an interval of 15 stores 0.
        If (Me.CRepeticion.SelectedItem.Value = 0) Then
            Me.CIntervaloRep.Text = "0"
        End If

        Try

            ' Only Descripcion, Proceso, Repeticion, Programa and IntervaloRep are written here;
            ' ResultadoUP is changed only by BtnSuspender_Click.
            Consulta = "Update TProcesos Set  " & _
                       " Descripcion = @Descripcion, " & _
                       "Proceso = @Proceso, " & _
                       "Repeticion  = @Repeticion, " & _
                       "Programa = @Programa, " & _
                       "IntervaloRep = @IntervaloRep " & _
                      " Where NumProceso = @NumProceso"

            cmdProceso.Parameters.Clear()
            cmdProceso.Parameters.AddWithValue("@Descripcion", Me.CDescripcion.Text)
            ' Proceso is cut to 250 characters for the table, and to 100 characters in the log
            ' text further down.
            cmdProceso.Parameters.AddWithValue("@Proceso", Left(Me.CProceso.Text, 250))
            cmdProceso.Parameters.AddWithValue("@Repeticion", Me.CRepeticion.SelectedItem.Value.ToString)
            cmdProceso.Parameters.AddWithValue("@Programa", Me.CPrograma.SelectedItem.Value.ToString)
            cmdProceso.Parameters.AddWithValue("@IntervaloRep", Me.CIntervaloRep.Text)
            cmdProceso.Parameters.AddWithValue("@NumProceso", Me.CNumProceso.Text)
            cmdProceso.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdProceso.CommandText = Consulta
            cmdProceso.ExecuteNonQuery()
        Catch
            ' On failure the work is rolled back and the connection closed before the redirect,
            ' which ends the request so the log and commit blocks never run.
            tran.Rollback()
            cnProceso.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=130&error=" + _
            Codificar.QuitarCambioDeLinea(Err.Description, Consulta))

        End Try

        '**********************  DATOS DE LA BITACORA  *********************
        Try
            ' The same command object is reused; clearing its parameters stops the update's values
            ' from leaking into the insert.
            Consulta = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            cmdProceso.Parameters.Clear()
            cmdProceso.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            cmdProceso.Parameters.AddWithValue("@Descripcion", "Modif Proceso: " & Left(Me.CProceso.Text, 100))
            cmdProceso.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdProceso.CommandText = Consulta
            cmdProceso.ExecuteNonQuery()

        Catch Exc As Exception
            tran.Rollback()
            cnProceso.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Try
            ' The commit comes only after both statements succeed. On failure it is rolled back,
            ' and the Finally closes the connection either way.
            tran.Commit()
        Catch Exc As Exception
            tran.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + _
        Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            cnProceso.Close()
            cnProceso = Nothing
        End Try


        ' The list URL carries the refreshed validation identifier from the hidden field.
        Response.Redirect("/privivan/gasolinera/configuracion/procesos/listar_procesos.aspx?idenvalidar=" + Me.idenvalidar.Value)

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Cancelling discards any edits without touching the database.
        Response.Redirect("/privivan/gasolinera/configuracion/procesos/listar_procesos.aspx?idenvalidar=" + Me.idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' Switches ResultadoUP between 5 (Cancelado) and 0 (Pendiente), depending on the status label,
    ''' and logs the action in the same transaction.
    ''' </summary>
    Private Sub BtnSuspender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSuspender.Click

        Dim cnProceso As SqlClient.SqlConnection = Nothing
        Dim Leer As SqlClient.SqlDataReader = Nothing
        Dim cmdProceso As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Consulta As String
        Dim ConString As String
        Dim tran As SqlClient.SqlTransaction = Nothing

        Consulta = ""
        ConString = Application("Conexion")

        Try
            cnProceso = New SqlClient.SqlConnection(ConString)
            cnProceso.Open()
            tran = cnProceso.BeginTransaction()
            cmdProceso.Connection = cnProceso
            cmdProceso.Transaction = tran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
                "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' The label was set by DoDataBind on the first load and kept through view state, so it
            ' reflects the status when the page was shown, not the current row.
            If Me.LResultadoUP.Text = "Cancelado" Then
                Consulta = "Update TProcesos Set  " & _
                        "  ResultadoUP = 0 " & _
                        " Where NumProceso = @NumProceso"

            Else
                Consulta = "Update TProcesos Set  " & _
                            "  ResultadoUP = 5 " & _
                            " Where NumProceso = @NumProceso"

            End If

            cmdProceso.Parameters.Clear()
            cmdProceso.Parameters.AddWithValue("@NumProceso", Me.CNumProceso.Text)
            cmdProceso.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdProceso.CommandText = Consulta
            cmdProceso.ExecuteNonQuery()
        Catch
            tran.Rollback()
            cnProceso.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=130&error=" + _
            Codificar.QuitarCambioDeLinea(Err.Description, Consulta))

        End Try

        '**********************  DATOS DE LA BITACORA  *********************
        Try
            Consulta = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            cmdProceso.Parameters.Clear()
            cmdProceso.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            ' The same "Canc. Proceso" text is logged whether the process is being cancelled or
            ' reactivated.
            cmdProceso.Parameters.AddWithValue("@Descripcion", "Canc. Proceso: " & Left(Me.CProceso.Text, 100))
            cmdProceso.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdProceso.CommandText = Consulta
            cmdProceso.ExecuteNonQuery()

        Catch Exc As Exception
            tran.Rollback()
            cnProceso.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Try
            ' Committing here makes the status change and its log row permanent together.
            tran.Commit()
        Catch Exc As Exception
            tran.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + _
        Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            cnProceso.Close()
            cnProceso = Nothing
        End Try


        ' After a successful commit the user goes back to the list, where the changed status can
        ' be seen.
        Response.Redirect("/privivan/gasolinera/configuracion/procesos/listar_procesos.aspx?idenvalidar=" + Me.idenvalidar.Value)

    End Sub
End Class
