' Registers a new terminal row in TTerminales and writes a matching TBitacora log entry. Every
' request, Page_Load first refreshes the session identifier and checks permission 91 through
' privivan.ClassSelvoto, then redirects on denial, suspension or database error. Otherwise it
' fills in the user fields. The first load also shows a preview of the next terminal number.
' BtnAceptar_Click depends on those fields, since it runs after Page_Load on postback. Inside one
' transaction it recomputes the number under locks, inserts the terminal and the log row, and
' commits. Each failed step rolls back and redirects to Application("PaginaError") with its own
' err code.
Imports System.Data.SqlClient

Public Class gasolinera_configuracion_vf_alta_vf
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Receives the identifier that Page_Load keeps in Session("idenvalidar"), rewritten on every
    ''' load.
    ''' </summary>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Filled from the permission check on every load, and read back as the NumUsuario of the
    ''' TBitacora row.
    ''' </summary>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds only a preview on first load; BtnAceptar_Click overwrites it with the number computed
    ''' under lock, and that value is the one stored.
    ''' </summary>
    Protected WithEvents CNumTerminal As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CPrograma As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VDescripcion As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REDescripcion As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CVersion As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CDireccionIP As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumSerie As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VDescripcion0 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REDescripcion0 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    ''' <summary>
    ''' Its selected item's Value, not its text, becomes EstadoConexion.
    ''' </summary>
    Protected WithEvents CEstadoConexion As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' First of twenty option boxes, COpcion1 through COpcion20, that are joined in order into the
    ''' single Opciones column.
    ''' </summary>
    Protected WithEvents COpcion1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion3 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion4 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion5 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion6 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion7 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion8 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion9 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion10 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion11 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion12 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion13 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion14 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion15 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion16 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion17 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion18 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion19 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpcion20 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shadows the base Profile to return the context profile as the typed DefaultProfile.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base ApplicationInstance to return it cast to the site's global_asax type.
    ''' </summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    ''' <summary>
    ''' Runs on every request, postbacks included, so the permission check always comes before any
    ''' button handler.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Both identifier calls and the hidden-field copy share one Try, so a failure in any
            ' of them redirects with err=1100 before the permission check runs.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The result is stored back into the session and then copied into the hidden
            ' idenvalidar field.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=1100" + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '1)---------- Verificar si usuario Existe en el sistema ------------------
        Dim wUsuario As New privivan.ClassSelvoto '//llamar la clase
        ' Cases 0, -1 and 2 redirect away. Case 1 fills the user label and number. Any other
        ' return value matches no Case, so the page goes on loading with those fields empty.
        Select Case wUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0                          ' error en base de datos
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1                         ' no tiene privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Terminales VF"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1                          ' si tiene privilegios
                LUsuario.Text = wUsuario.SobreNombre
                CNumUsuario.Text = wUsuario.NumUsuario
            Case 2                          ' usuario Suspendido o Baja
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select


        ' The preview number is read only on first load, not when a button posts back.
        If Not Page.IsPostBack Then
            '' ----------------Codigo que se ejecuta solo la primera vez que se carga la página
            Dim wconexion As SqlConnection = Nothing            '' conexion a la base de datos
            Dim wcomando As New SqlCommand                      '' Comando para ejecutar transacciones a la base de datos
            Dim wDR As SqlDataReader = Nothing                  '' DataReader regresa un conjunto activo de datos
            Dim wsql As String = ""                             '' Variable usada para almacenar la transaccion que se va a ejecutar
            Dim wconexionstr As String = Application("Conexion")    '' Cadena que indica la ruta y tipo de conexion para conectarse a la BD

            Try
                wconexion = New SqlConnection(wconexionstr)                 '' conexion a la base de datos
                wconexion.Open()                                            '' abrir conexion
                wcomando.Connection = wconexion                             '' comando hace la conexion con el query
            Catch
                ' A connection failure redirects with err=0 and the database and server names from
                ' Application state.
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Example: with rows numbered 1, 2 and 5 this yields 6. With no row above 0, Max
                ' is NULL and isnull yields 1.
                wsql = "Select isnull(Max(NumTerminal)+1, 1) as NumTerminal From TTerminales Where NumTerminal > 0 "
                wcomando.CommandTimeout = Variables.TimeOutCommand
                wcomando.CommandText = wsql
                wDR = wcomando.ExecuteReader
                ' An aggregate query with no GROUP BY always returns exactly one row, so Read
                ' needs no check.
                wDR.Read()
                CNumTerminal.Text = wDR("NumTerminal")
                wDR.Close()
            Catch
                wconexion.Close()
                ' On a query failure err=-1 is sent, and the failing SQL text goes to
                ' QuitarCambioDeLinea together with the error description.
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=-1" + "&ref=" + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, wsql))
            End Try

            wconexion.Close()
            wconexion = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Saves the terminal and log entry atomically. CNumUsuario has already been refreshed by
    ''' Page_Load in this same request.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim wconexion As SqlConnection = Nothing                            '' conexion a la base de datos
        Dim wconexionstr As String                                          '' Cadena que indica la ruta y tipo de conexion para conectarse a la BD
        Dim wDR As SqlDataReader = Nothing                                  '' DataReader regresa un conjunto activo de datos
        Dim wsql As String                                                  '' Variable usada para almacenar la transaccion que se va a ejecutar
        Dim wtransaccion As SqlTransaction = Nothing                        '' transaccion para ejecutar insert, delete, update en la BD
        Dim wcomando As New SqlCommand                                      '' Comando para ejecutar transacciones a la base de datos
        wsql = ""                                                           '' inicializar la transaccion
        wconexionstr = Application("Conexion")                              '' inicializar la conexion con la BD

        '' -------- Bloque de codigo para generar las opciones -----------------

        Dim wAuxOpciones As String() = {COpcion1.Text, COpcion2.Text, COpcion3.Text, COpcion4.Text, COpcion5.Text, COpcion6.Text, COpcion7.Text, COpcion8.Text, COpcion9.Text, COpcion10.Text, COpcion11.Text, COpcion12.Text, COpcion13.Text, COpcion14.Text, COpcion15.Text, COpcion16.Text, COpcion17.Text, COpcion18.Text, COpcion19.Text, COpcion20.Text}
        ' Joined with no separator, so boxes "A", "" and "BC" give "ABC", and empty boxes add
        ' nothing.
        Dim wOpciones As String = String.Concat(wAuxOpciones)

        '' ---------------------- Codigo que se ejecuta para almacenar la informacion en la BD -----------------------------
        Try
            wconexion = New SqlConnection(wconexionstr)     ' conexion a la base de datos
            wconexion.Open()                                ' abrir la conexion
            ' All three statements run on this one transaction, so the terminal row and its log
            ' row are committed together or not at all.
            wtransaccion = wconexion.BeginTransaction       ' inicializar transaccion
            wcomando.Connection = wconexion                 ' identificar la conexion del comando
            wcomando.Transaction = wtransaccion             ' identificar la transaccion del comando
        Catch
            ' The connection may be Nothing if the constructor failed, so it is only closed when
            ' it exists.
            If wconexion IsNot Nothing Then wconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' UPDLOCK with HOLDLOCK keeps the range locked until commit or rollback. A second
            ' concurrent save waits here instead of reading the same maximum, so each saved
            ' terminal gets a distinct number.
            wsql = "Select isnull(Max(NumTerminal)+1, 1) as NumTerminal From TTerminales WITH (UPDLOCK, HOLDLOCK) Where NumTerminal > 0 "
            wcomando.CommandTimeout = Variables.TimeOutCommand
            wcomando.CommandText = wsql
            wDR = wcomando.ExecuteReader
            wDR.Read()
            ' Overwrites the first-load preview, so the number saved and logged is the one read
            ' under lock.
            CNumTerminal.Text = wDR("NumTerminal")
            wDR.Close()
        Catch
            ' The reader is closed first because a connection stays busy while a reader on it is
            ' open, and the rollback needs the connection.
            If wDR IsNot Nothing Then wDR.Close()
            wtransaccion.Rollback()
            wconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=-1" + "&ref=" + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, wsql))
        End Try
        Try
            wsql = "Insert Into TTerminales (NumTerminal, Descripcion, DireccionIP, NumSerie, EstadoConexion, Opciones) Values (" + _
                   "@NumTerminal, " + _
                   "@Descripcion, " + _
                   "@DireccionIP, " + _
                   "@NumSerie, " + _
                   "@EstadoConexion, " + _
                   "@Opciones) "
            ' The same command object is reused for every statement, so earlier parameters are
            ' cleared first.
            wcomando.Parameters.Clear()
            ' Values are passed as strings and converted by the server to the column types; a
            ' non-numeric or out-of-range value fails here and the whole transaction rolls back.
            wcomando.Parameters.AddWithValue("@NumTerminal", CNumTerminal.Text)
            wcomando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            wcomando.Parameters.AddWithValue("@DireccionIP", CDireccionIP.Text)
            wcomando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            wcomando.Parameters.AddWithValue("@EstadoConexion", CEstadoConexion.SelectedItem.Value.ToString)
            wcomando.Parameters.AddWithValue("@Opciones", wOpciones)
            wcomando.CommandTimeout = Variables.TimeOutCommand
            wcomando.CommandText = wsql
            wcomando.ExecuteNonQuery()
        Catch
            wtransaccion.Rollback()
            wconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=-1" + "&ref=" + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, wsql))
        End Try
        Try
            wsql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @DescripcionBitacora)"
            ' Drops the six terminal parameters before binding the two log parameters.
            wcomando.Parameters.Clear()
            wcomando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' Example: terminal "6" with description "Pista 1" logs "Alta Terminal VF 6-Pista 1".
            wcomando.Parameters.AddWithValue("@DescripcionBitacora", "Alta Terminal VF " + CNumTerminal.Text + "-" + CDescripcion.Text)
            wcomando.CommandTimeout = Variables.TimeOutCommand
            wcomando.CommandText = wsql
            wcomando.ExecuteNonQuery()
        Catch
            wtransaccion.Rollback()
            wconexion.Close()
            ' A logging failure also undoes the terminal insert, and reports err=118 instead of
            ' -1.
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=118" + "&ref=Alta de Posicion de Carga" + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, wsql))
        End Try

        Try
            ' Only after Commit succeeds does execution reach the redirect to the listing page.
            wtransaccion.Commit()

        Catch
            wtransaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=" + "-1" + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, wsql))
        Finally
            ' Runs whether the commit succeeds or the error redirect ends the response, so the
            ' connection is always closed.
            wconexion.Close()
            wconexion = Nothing
        End Try

        '' -----------------------------  hasta este punto el registro se ha guardado correctamente
        Response.Redirect("/privivan/gasolinera/configuracion/vf/listar_vf.aspx")

    End Sub

    ''' <summary>
    ''' Returns to the listing page without opening a connection, so nothing entered is saved.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/gasolinera/configuracion/vf/listar_vf.aspx")
    End Sub

End Class
