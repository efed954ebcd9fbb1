Imports System.Data
Imports System.Data.SqlClient
Public Class listar_despachadores_iniciar_corte
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumDespachador As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBusqueda2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnLeer As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnBuscarDespachador As Global.System.Web.UI.WebControls.Button
    Protected WithEvents DatosDespachador As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Wrapper fuertemente tipado para Profile.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Wrapper fuertemente tipado para ApplicationInstance.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Every request, postbacks included, first refreshes the session identifier and checks the
    ''' permission. Only the first load reads the station setting and fills the grid. A
    ''' Response.Redirect here stops the rest of the method, because it ends the response by raising
    ''' ThreadAbortException.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Session("CadenaLID") is rebuilt from the client address on each request.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Mode 1 takes the previous Session("idenvalidar") and the posted idenvalidar2 value
            ' and stores the result back in session. Copying it into the hidden field lets the
            ' next postback and the EditCommand redirect carry the current value.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' The error text goes through Codificar.QuitarCambioDeLinea before it is appended to
            ' the error page query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The hidden adaptador field mirrors Session("IDSession"). Its value is later the
            ' @Identificador used to find this workstation's station.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Permiso As New ClassSelvoto
        ' The result picks the path: 0 goes to the error page, -1 shows a missing-privilege
        ' message, 1 shows the user's nickname and 2 shows a suspension message. Any other value
        ' matches no case, so the page just continues.
        Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0   'el tipo no tiene los permisos
                'si se le manda 0 la funcion de permisos ya hace el proceso de error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' The three session messages are set before redirecting with mensaje=1, so the target
            ' page has them when it loads.
            Case -1 ' se tiene que checar la base
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Iniciar Turno Despachador"
                Session("mensaje3") = "Opcion: Corte Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                'aqui si tienes todos los permisos
                LUsuario.Text = Permiso.SobreNombre

            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' The station lookup and the initial grid bind happen only on the first request. Postbacks
        ' rely on the event handlers below.
        If Not Page.IsPostBack Then
            Dim Cmd As New SqlCommand
            Dim Conn As SqlConnection = Nothing
            Dim Rdr As SqlDataReader = Nothing
            Dim sConn As String = Application("Conexion")
            Dim Sql As String = ""
            Try
                Conn = New SqlConnection(sConn)
                Conn.Open()
                Cmd.Connection = Conn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0")
            End Try
            Try
                ' The subquery maps the workstation identifier to its station number. The
                ' station's DespachoPorZonas flag decides whether this listing or the bulk listing
                ' applies.
                Sql = "Select DespachoPorZonas From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
                Cmd.Parameters.AddWithValue("@Identificador", adaptador.Value.ToString())
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Rdr = Cmd.ExecuteReader
                Rdr.Read()
                Dim DespachoPorZonas As Integer = Rdr("DespachoPorZonas")
                Rdr.Close()
                ' A station with DespachoPorZonas = 0 is sent to the bulk cut page. The connection
                ' is closed first because the redirect aborts the thread.
                If DespachoPorZonas = 0 Then
                    Conn.Close()
                    Conn = Nothing
                    Response.Redirect("listar_despachadores_iniciar_corte_masivo.aspx")
                End If
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' The Finally closes the connection on every exit path, including the redirects.
                If Conn IsNot Nothing Then Conn.Close()
                Conn = Nothing
            End Try
            ' Deleted rows (Nombre 'BORRADO.') and NumDesp <= 0 are excluded. The search text may
            ' match anywhere in Identificador, SobreNombre or Nombre, with single quotes doubled.
            ' With no stored search text the pattern becomes '%%', which matches any non-null
            ' value. The available amount is CreditoMax plus Saldo, e.g. CreditoMax 1000 and Saldo
            ' -250 give 750.
            Sql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Nombre, CreditoMax=(CreditoMax-(-Saldo)) From TDespachadores Where Nombre <> 'BORRADO.' and " & _
                    "(Identificador Like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or SobreNombre like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or Nombre like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%') and NumDesp > 0 " & "Order by Nombre"
            ' The query text is kept in session so paging can rebind the same filtered query.
            Session("Sql") = Sql

            DoDataBind(Sql)

            ' The search box is restored from session so the visible filter matches the rows
            ' shown.
            If Session("CBusqueda2") <> "" Then
                CBusqueda2.Text = Session("CBusqueda2")
            End If
            ' Each keypress in the search box calls the client function submitbuscar with the
            ' search button's id.
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarDespachador');")
        End If


    End Sub

    ''' <summary>
    ''' Opens its own connection, fills a dataset table named TDespachadores from the given SQL and
    ''' binds it to the grid. It then colors each row on the current page by the state code in its
    ''' second cell.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Conn As SqlConnection = Nothing
        Dim Adp As SqlDataAdapter = Nothing
        Dim Ds As DataSet
        Dim sConn As String = Application("Conexion")
        Try
            Conn = New SqlConnection(sConn)
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try

            Adp = New SqlDataAdapter(Sql, Conn)
            Ds = New DataSet

            Adp.Fill(Ds, "TDespachadores")

            DatosDespachador.DataSource = Ds.Tables("TDespachadores").DefaultView
            DatosDespachador.DataBind()
            DatosDespachador.VirtualItemCount = 500

            ' Only the items on the current page are colored. State "0" turns red and state "2"
            ' turns blue, both with white text. Any other value keeps the default colors.
            For i As Integer = 0 To DatosDespachador.Items.Count - 1
                If DatosDespachador.Items(i).Cells(1).Text = "0" Then 'el estado del despachador es 0 suspendido 
                    DatosDespachador.Items(i).BackColor = System.Drawing.Color.Red
                    DatosDespachador.Items(i).ForeColor = System.Drawing.Color.White
                End If
                If DatosDespachador.Items(i).Cells(1).Text = "2" Then
                    DatosDespachador.Items(i).BackColor = System.Drawing.Color.Blue
                    DatosDespachador.Items(i).ForeColor = System.Drawing.Color.White
                End If
            Next
        Catch
            ' This error redirect uses back=-2, unlike the back=-1 used elsewhere in this page.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Exit Sub
        Finally
            ' This closes the connection opened above whether the bind succeeded or redirected.
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Paging rebinds with Session("Sql") instead of rebuilding the query, so the last search
    ''' filter stays in effect across pages.
    ''' </summary>
    Private Sub DatosDespachador_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosDespachador.PageIndexChanged
        DatosDespachador.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnBuscarDespachador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarDespachador.Click
        BuscarDespachador()
    End Sub

    ''' <summary>
    ''' Fills the search box with the identifier read in mode 2 from the posted idenvalidar and
    ''' idenvalidar2 values, then runs the same search as the search button.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        BuscarDespachador()
    End Sub

    ''' <summary>
    ''' Stores the search text in session, rebuilds the same query used on first load and saves it
    ''' for paging. The page index goes back to 0 because the new result may have fewer pages than
    ''' the current index.
    ''' </summary>
    Protected Sub BuscarDespachador()
        Dim Sql As String = ""
        Session("CBusqueda2") = CBusqueda2.Text
        Sql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Nombre, CreditoMax=(CreditoMax-(-Saldo)) From TDespachadores Where Nombre <> 'BORRADO.' and " & _
              "(Identificador like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or SobreNombre Like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or Nombre Like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%') and NumDesp > 0 " & "Order by Nombre"
        Session("Sql") = Sql
        DatosDespachador.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub

    Private Sub DatosDespachador_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDespachador.EditCommand
        ' The cell text is compared as a string against "0", so an empty cell fails this test and
        ' nothing happens.
        If e.Item.Cells(0).Text > "0" Then
            ' Only a dispatcher in state "2" (the blue rows) is sent to iniciar_turno, with its
            ' number and the current idenvalidar value. Any other state shows an alert instead.
            If e.Item.Cells(1).Text = "2" Then
                Response.Redirect("/privivan/gasolinera/administracion/corteturno/iniciar_turno.aspx?NumDespachador=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString())
            Else
                Mensaje.alert("Este Despachador no puede Iniciar Turno, ya que esta Suspendido o ya Inicio Turno")
            End If
        End If
    End Sub

    Private Sub BtnSiguiente_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
