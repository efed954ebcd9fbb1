Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic

Partial Public Class alta_usuario_centro2
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included. It first refreshes the identifier kept in
    ''' session. On the first request only, it then fills the user and centre fields from the
    ''' database. Any failure ends in a redirect to the error page or the operations page.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' One command is reused for all three queries below, so parameters added for earlier
        ' queries stay attached to later ones.
        Dim comm As New SqlCommand

        'obtener el Identificador
        Try
            ' The session value from the previous request and the posted hidden field idenvalidar2
            ' both go into ObtenerIdentificador. Its result is written back to session and to the
            ' hidden field, so the next postback carries it.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Response.Redirect with only a URL ends the current response, so none of the code
            ' below runs after this.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The lookups run only on the first request. Postbacks skip them and go on to the event
        ' handlers.
        If Not Page.IsPostBack Then

            ' The user number comes from the query string and is shown in CNumUsuario. The third
            ' query reads it back from there.
            CNumUsuario.Text = Request("NumUsuario")
            'Buscar Sobrenombre del Identificador Actual
            Dim conn As SqlConnection = Nothing
            Dim dtrReader As SqlDataReader = Nothing
            Dim sCadenaSQL As String = ""
            Dim cConexion As String

            cConexion = Application("Conexion")
            'conectar Base de Datos
            Try
                conn = New SqlConnection(cConexion)
                conn.Open()
                comm.Connection = conn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Sobrenombre del Identificador Actual
            Try
                sCadenaSQL = "Select SobreNombre From TUsuarios Where Identificador=@Identificador"
                comm.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("idenvalidar")))
                comm.CommandTimeout = Variables.TimeOutCommand
                comm.CommandText = sCadenaSQL
                dtrReader = comm.ExecuteReader
                ' The result of Read is not checked. If no row matches, reading the field throws,
                ' and the Catch sends the user to the operations page.
                dtrReader.Read()
                LUsuario.Text = dtrReader("SobreNombre")
                dtrReader.Close()
            Catch
                Session("mensaje1") = "Usuario no Encontrado"
                Session("mensaje2") = "Conecte su Identificador"
                conn.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            End Try

            'Centros
            Try
                ' Centre 0 and centres described 'BORRADO.' are left out. This keeps value 0 free
                ' for the placeholder item added below.
                sCadenaSQL = "Select NumCentro, Descripcion From TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.' Order By Prioridad "

                comm.CommandTimeout = Variables.TimeOutCommand
                comm.CommandText = sCadenaSQL
                dtrReader = comm.ExecuteReader

                CNumCentro.DataValueField = ("NumCentro")
                CNumCentro.DataTextField = ("Descripcion")
                CNumCentro.DataSource = dtrReader
                CNumCentro.DataBind()
                dtrReader.Close()

                ' The placeholder is inserted after DataBind, so binding does not replace it. It
                ' is the only item whose value is 0.
                CNumCentro.Items.Insert(0, New ListItem("Seleccione un Centro", "0"))

            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCadenaSQL))
            End Try

            Try
                ' The subquery swaps the numeric EstadoOper for its description from TTEstadoOper,
                ' so CEstadoOper shows text. The tab after Select is just whitespace inside the
                ' SQL.
                sCadenaSQL = "Select" & vbTab & "Identificador, Nombre, SobreNombre, TiposProductos, FechaCadMovs, EstadoOper=(Select Descripcion From TTEstadoOper Where EstadoOper = TUsuarios.EstadoOper) From TUsuarios Where NumUsuario = @NumUsuario"
                comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                comm.CommandTimeout = Variables.TimeOutCommand
                comm.CommandText = sCadenaSQL
                dtrReader = comm.ExecuteReader
                dtrReader.Read()

                CIdentificador.Text = dtrReader("Identificador")
                CNombre.Text = dtrReader("Nombre")
                CSobreNombre.Text = dtrReader("SobreNombre")
                CEstadoOper.Text = dtrReader("EstadoOper")
                dtrReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=164&ref=" + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCadenaSQL))
            Finally
                ' The Finally block closes the connection whether the last query succeeds or
                ' fails. The connection stays open after the two earlier queries succeed.
                conn.Close()
                conn = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Choosing the placeholder (value 0) does nothing and leaves the message, checkboxes and
    ''' button as they were. Any other centre clears the checkboxes, reads the centre's IPClientes,
    ''' and asks that host whether the current identifier can be registered there.
    ''' </summary>
    Private Sub CNumCentro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumCentro.SelectedIndexChanged
        If CNumCentro.SelectedItem.Value = 0 Then
        Else
            'Desmarcar todas las Opciones de Acciones Permitidas en el Centro Selvoto
            Dim i As Integer
            ' The ten checkboxes are addressed by index 0 to 9, so chkOpcionesRemoto must hold at
            ' least ten items.
            For i = 1 To 10
                chkOpcionesRemoto.Items(i - 1).Selected = False
            Next
            Dim conn As SqlConnection = Nothing
            Dim comm As New SqlCommand
            Dim dtrReader As SqlDataReader = Nothing
            Dim sCadenaSQL As String = ""
            Dim cConexion As String
            Dim strURL As String

            cConexion = Application("Conexion")
            'conectar Base de Datos
            Try
                conn = New SqlConnection(cConexion)
                conn.Open()
                comm.Connection = conn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Obtener el IP de los parámetros del NumCentro
            Try
                sCadenaSQL = "Select IPClientes From TCentrosSelvoto Where NumCentro = @NumCentro"
                comm.Parameters.AddWithValue("@NumCentro", CNumCentro.SelectedItem.Value.ToString)
                comm.CommandTimeout = Variables.TimeOutCommand
                comm.CommandText = sCadenaSQL
                dtrReader = comm.ExecuteReader
                dtrReader.Read()
                ' The IP is kept in CIPClientes because the remote URL below is built from it.
                CIPClientes.Text = dtrReader("IPClientes")
                dtrReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCadenaSQL))
            Finally
                conn.Close()
                conn = Nothing
            End Try


            'Verificar que NO ESTÉ dado de Alta
            'Mostrar sus Opciones de Acciones Permitidas
            strURL = "http://" & CIPClientes.Text.Trim() & "/centro/usuarios/usuarioscentro/verificar_usuario_selvoto.aspx?identificador=" & Session("idenvalidar").ToString
            Dim result As String
            Dim strResultado As String
            Dim permisos As String
            ' The reply's first character picks the case: 1 means allowed, 2 means not allowed, 3
            ' means not found, 4 means lookup error. Any other reply is shown as is, and only case
            ' 1 enables BtnAsignarlo.
            result = Codificar.StringGetWebPage(strURL, 3000)
            strResultado = Left(UCase(result), 1)
            If strResultado = "1" Then
                'No Encontrado en el Centro Selvoto, Mostrar Acciones Permitidas
                LMensaje.ForeColor = Color.Black
                LMensaje.Text = "Usuario puede dar de Alta a otros Usuarios en este Centro Selvoto"
                BtnAsignarlo.Enabled = True
                ' Characters 3 to 12 of the reply are the ten permission flags. Character 2 is
                ' skipped. For example, "1|1010000011" gives "1010000011", which checks items 0,
                ' 2, 8 and 9.
                permisos = Mid(result, 3, 10)
                'MostrarlAs en el chkOpcionesRemoto
                For i = 1 To 10
                    ' If the reply is shorter than 12 characters, Mid returns "" for the missing
                    ' positions, so those boxes stay unchecked.
                    If Mid(permisos, i, 1) = "1" Then
                        chkOpcionesRemoto.Items(i - 1).Selected = True
                    Else
                        chkOpcionesRemoto.Items(i - 1).Selected = False
                    End If
                Next
            ElseIf strResultado = "2" Then
                'No Base Selvoto
                LMensaje.ForeColor = Color.Red
                LMensaje.Text = "Usuario NO puede dar de Alta a otros Usuarios en este Centro Selvoto"
                BtnAsignarlo.Enabled = False
            ElseIf strResultado = "3" Then
                'No Base Selvoto
                LMensaje.ForeColor = Color.Red
                LMensaje.Text = "Usuario NO Encontrado en este Centro Selvoto"
                BtnAsignarlo.Enabled = False
            ElseIf strResultado = "4" Then
                'No Base Selvoto
                LMensaje.ForeColor = Color.Red
                LMensaje.Text = "Error buscando el usuario en el Centro Selvoto"
                BtnAsignarlo.Enabled = False
            Else
                LMensaje.ForeColor = Color.Red
                LMensaje.Text = result
                BtnAsignarlo.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the permission flags from the checkboxes and sends them to the selected centre's
    ''' host, together with the current identifier and the loaded user's identifier, name and
    ''' nickname. The reply text is then shown in LMensaje.
    ''' </summary>
    Private Sub BtnAsignarlo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAsignarlo.Click
        Dim permisos As String = ""
        Dim i As Integer 'contador para barrer los checkbox chkOpcionesRemoto
        Dim strURL As String
        Dim result As String
        Dim strResultado As String

        'Obtener el IP de los parámetros del NumCentro seleccionado
        Try
            ' The IP is looked up again for the centre selected now, so the URL does not depend on
            ' what the label held from an earlier selection.
            CIPClientes.Text = ObtenerIPClientes(CNumCentro.SelectedItem.Value.ToString)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' Return stops the handler if the redirect does not end the request.
            Return
        End Try

        For i = 0 To chkOpcionesRemoto.Items.Count() - 1
            If chkOpcionesRemoto.Items(i).Selected = True Then
                permisos &= "1"
            Else
                permisos &= "0"
            End If
        Next
        strURL = "http://" & CIPClientes.Text.Trim() & "/centro/usuarios/usuarioscentro/alta_usuario_remoto.aspx?identificadorANT=" & Session("idenvalidar").ToString & _
            "&identificador=" & CIdentificador.Text & _
            "&OpcionesRemoto=" & permisos & _
            "&Nombre=" & CNombre.Text & _
            "&SobreNombre=" & CSobreNombre.Text

        result = Codificar.StringGetWebPage(strURL, 3000)
        LMensaje.Text = result
        strResultado = Left(LMensaje.Text, 1)
        ' A reply starting with "0" is shown in black. Anything else, including an empty reply, is
        ' shown in red.
        If strResultado = "0" Then
            LMensaje.ForeColor = Color.Black
        Else
            LMensaje.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Returns the IPClientes value for one centre number. The Using blocks dispose the command and
    ''' connection on return or exception. ExecuteScalar gives Nothing when no row matches, and
    ''' Convert.ToString turns that, or DBNull, into an empty string.
    ''' </summary>
    Private Function ObtenerIPClientes(ByVal numCentro As String) As String
        Dim sCadenaSQL As String = "Select IPClientes From TCentrosSelvoto Where NumCentro = @NumCentro"
        Using conn As New SqlConnection(Convert.ToString(Application("Conexion")))
            Using comm As New SqlCommand(sCadenaSQL, conn)
                comm.Parameters.AddWithValue("@NumCentro", numCentro)
                comm.CommandTimeout = Variables.TimeOutCommand
                conn.Open()
                Return Convert.ToString(comm.ExecuteScalar())
            End Using
        End Using
    End Function

End Class
