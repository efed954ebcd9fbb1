' Lets a user pick a company, or find a single driver, as the first step of the driver operation
' chosen by the "opcion" query value (31, 32, 33, 34 or 93). Page_Load refreshes the session
' identifier, checks the user's permission for that option and sets the page title. On first load
' it also builds a parameterized company query, saves it in Session("Sql") and binds it through
' DoDataBind. BtnBuscar_Click rebuilds and saves the query, and paging replays the saved text,
' while DoDataBind always reads the search value from Session("CBusqueda"). Choosing a grid row,
' or a successful driver search in BuscarConductor, redirects to a driver page for the current
' option, carrying the identifier kept in the hidden idenvalidar field.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Partial Class listar_empresas_conductor
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'NOTA: el Diseñador de Web Forms requiere el siguiente método
    'No se debe modificar con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the identifier refresh and the permission
    ''' check happen before any button or grid handler runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is recomputed from the one already in session plus the posted
            ' idenvalidar2 value, then copied into the hidden idenvalidar field, which every later
            ' redirect appends to its URL.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            ' A failure in either identifier call sends the user to the configured error page with
            ' code 1100 and the error description passed through Codificar.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Permiso has four handled results: 0 goes to the error page, -1 (no privilege) and 2
        ' (suspended user) fill four session message lines and redirect to selvoto.asp with
        ' mensaje=1, and 1 shows the user's SobreNombre and an option-specific title.
        Dim ObjectSelvoto As New ClassSelvoto
        'Aqui verificamos que el usuario tenga permiso de accesar
        'esta pagina
        Select Case ObjectSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Request("opcion")))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje4") = ""
                Select Case Request("opcion")
                    Case 31
                        Session("mensaje2") = "Privilegio Denegado: Baja Conductor"
                        Session("mensaje3") = "Opcion: Eliminar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 34
                        Session("mensaje2") = "Privilegio Denegado: Consulta Conductor"
                        Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 32
                        Session("mensaje2") = "Privilegio Denegado: Modificar Conductor"
                        Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 93
                        Session("mensaje2") = "Privilegio Denegado:¨Presupuesto a Conductores"
                        Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 33
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Conductor"
                        Session("mensaje3") = "Opcion: Suspender Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select
            Case 1
                Me.LUsuario.Text = ObjectSelvoto.SobreNombre
                Select Case Request("opcion")
                    Case 31
                        Me.Titulo.Text = "Selección de Empresas para Baja de Conductores"
                    Case 34
                        Me.Titulo.Text = "Selección de Empresas para Consulta de Conductores"
                    Case 32
                        ' M=1 selects the mass-modification variant; DatosEmpresa_ItemCommand
                        ' checks the same flag to send the user to modifica_conductores.aspx
                        ' instead of listar_conductores.aspx.
                        If Request("M") = 1 Then
                            Me.Titulo.Text = "Selección de Empresas para Modificacion Masiva de Conductores"
                        Else
                            Me.Titulo.Text = "Selección de Empresas para Modificacion de Conductores"
                        End If
                    Case 93
                        Me.Titulo.Text = "Selección de Empresas para Presupuesto Disponible a Conductores"
                    Case 33
                        Me.Titulo.Text = "Selección de Empresas para Susp/Activar Conductores"
                End Select
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        If Not Page.IsPostBack Then

            Dim Sql As String = ""
            ' The default list covers TipoEmpresa 0, 1 and 2 only, and skips NumEmpresa 0 or below
            ' and rows whose RazonSocial is 'BORRADO.'. Because the search text arrives as
            ' @Busqueda, an empty value turns each pattern into '%%', which matches every row
            ' where at least one of the three columns is not null.
            Sql = "Select NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas Where TipoEmpresa in (0, 1, 2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & _
                    "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
                    "Order By RazonSocial"
            ' Saved so DatosEmpresa_PageIndexChanged can rebind the same query, including the type
            ' list chosen by BtnBuscar_Click.
            Session("Sql") = Sql

            DoDataBind(Sql)

            ' Puts the last saved company search back in the box so the box agrees with the filter
            ' DoDataBind just applied.
            If Session("CBusqueda") <> "" Then
                Me.CBusqueda.Text = Session("CBusqueda")
            End If

            ' Each search box triggers the client function submitbuscar with its own button, so
            ' pressing a key in a box targets that box's search.
            Me.CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
            Me.CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarConductor');")

            ' BtnLeer clears the hidden Avance field on the client before posting, so the focus
            ' step below is skipped for that postback.
            Me.BtnLeer.Attributes.Add("onclick", "document.forma.Avance.value=0")
        End If

        ' Focus moves to the company search box only when Avance holds exactly "1".
        If Avance.Value = "1" Then
            Call SetFocusControl("CBusqueda", Page)
        End If

    End Sub

    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Conn As SqlConnection = Nothing
        Dim adapter As SqlDataAdapter = Nothing
        Dim ds As DataSet = Nothing
        Dim ConString As String = Application("Conexion")

        Try
            Conn = New SqlConnection(ConString)
            Conn.Open()
        Catch
            ' A connection failure redirects with the database and server names from Application
            ' state in the ref value.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            adapter = New SqlDataAdapter(Sql, Conn)
            ' Convert.ToString turns a missing session value into an empty string rather than
            ' null, so the LIKE patterns still get a value.
            adapter.SelectCommand.Parameters.Add("@Busqueda", SqlDbType.VarChar).Value = Convert.ToString(Session("CBusqueda"))
            ds = New DataSet
            adapter.Fill(ds, "TEmpresas")
            DatosEmpresa.DataSource = ds.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()

            ' Row colors depend on the text of the second grid cell: "0" gives a red background
            ' with white text, "2" gives a white background with red text, and any other value
            ' keeps the grid's default style. Only rows on the current page are in Items, and the
            ' loop reruns on every bind.
            Dim w As Integer
            For w = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(w).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(w).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(w).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(w).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(w).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(w).ForeColor = Drawing.Color.Red
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' The new page index must be set before rebinding, otherwise the grid would show the old
        ' page again.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Dim Sql As String = ""
        Dim Tipo As String = "0, 1, 2"
        ' Saved before the query is built because DoDataBind takes the parameter from this session
        ' value, not from the text box.
        Session("CBusqueda") = CBusqueda.Text
        ' Checking Esporadicos adds type 3. Tipo is always one of two fixed literals, so the typed
        ' text reaches SQL only through @Busqueda.
        If Esporadicos.Checked Then
            Tipo = "0, 1, 2, 3"
        End If
        Sql = "Select NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas " & _
              "Where TipoEmpresa in (" & Tipo & ") and " & _
              "NumEmpresa > 0 and " & _
              "RazonSocial <> 'BORRADO.' and " & _
                    "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
                    "Order By RazonSocial"
        Session("Sql") = Sql
        ' Goes back to the first page, since a narrower result may have fewer pages than the
        ' current index.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub

    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        Dim Numempresa As String
        ' The comparison is between strings, not numbers: "12" > "0" is true, while "0" or an
        ' empty cell is false, and such rows do nothing.
        If e.Item.Cells(0).Text > "0" Then
            Numempresa = e.Item.Cells(0).Text
            ' Clears the saved driver search text before leaving for the company's driver list.
            Session("CBusqueda2") = ""
            ' Every branch passes opcion, the company number and the hidden identifier; only
            ' opcion 32 with M=1 leads to modifica_conductores.aspx.
            Select Case Request("opcion")
                'Listar
                Case 31
                    Response.Redirect("/privivan/conductores/listar_conductores.aspx?opcion=31&NumEmpresa=" & Numempresa & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                Case 34
                    Response.Redirect("/privivan/conductores/listar_conductores.aspx?opcion=34&NumEmpresa=" & Numempresa & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                Case 32
                    If Request("M") = 1 Then
                        Response.Redirect("/privivan/conductores/modifica_conductores.aspx?opcion=32&NumEmpresa=" & Numempresa & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                    Else
                        Response.Redirect("/privivan/conductores/listar_conductores.aspx?opcion=32&NumEmpresa=" & Numempresa & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                    End If
                Case 93
                    Response.Redirect("/privivan/conductores/listar_conductores.aspx?opcion=93&NumEmpresa=" & Numempresa & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                Case 33
                    'Suspender
                    Response.Redirect("/privivan/conductores/listar_conductores.aspx?opcion=33&NumEmpresa=" & Numempresa & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
            End Select
        End If
    End Sub

    Private Sub BtnBuscarConductor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarConductor.Click
        BuscarConductor()
    End Sub

    ''' <summary>
    ''' Fills the driver search box from ObtenerIdentificador in mode 2, using the posted
    ''' idenvalidar and idenvalidar2 values, then searches with that text the same way
    ''' BtnBuscarConductor does.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            Me.CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        BuscarConductor()
    End Sub

    ''' <summary>
    ''' Searches drivers in all companies by Identificador, SobreNombre or Nombre, skipping rows
    ''' whose Nombre is 'BORRADO.', and saves the search text to Session("CBusqueda2") before
    ''' querying.
    ''' </summary>
    Protected Sub BuscarConductor()
        Dim Conn As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim ConString As String = Application("Conexion")
        Dim sql As String = ""
        Session("CBusqueda2") = Me.CBusqueda2.Text

        Try
            Conn = New SqlConnection(ConString)
            Conn.Open()
            cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        sql = "Select NumConductor, NumEmpresa, EstadoOper, SobreNombre, Nombre, CreditoMax, " & _
              "Depto=(Select Descripcion From TDeptos Where NumDepto = TConductores.NumDepto), " & _
              "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TConductores.NumEmpresa) " & _
              "From TConductores Where Nombre <> 'BORRADO.' and " & _
                    "(Identificador Like '%' + @Busqueda + '%' or SobreNombre like '%' + @Busqueda + '%' or Nombre like '%' + @Busqueda + '%') Order by Nombre"

        Try
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = sql
            cmd.Parameters.Add("@Busqueda", SqlDbType.VarChar).Value = Convert.ToString(Session("CBusqueda2"))
            ' Each opcion branch sends the row's NumEmpresa and NumConductor to
            ' listar_solo_conductores.aspx; the target page is the same for all five options, and
            ' only opcion differs.
            dr = cmd.ExecuteReader()
            ' Only the first matching row, by Nombre, is used. When nothing matches, the
            ' "not found" alert is shown instead of
            ' redirecting.
            If dr.Read() Then
            'Listar
            Select Case Request("opcion")
                Case 31
                    Response.Redirect("/privivan/conductores/listar_solo_conductores.aspx?opcion=31&idenvalidar=" & Me.idenvalidar.Value.ToString & "&NumEmpresa=" & dr("NumEmpresa").ToString & "&NumConductor=" & dr("NumConductor").ToString)
                Case 34
                    Response.Redirect("/privivan/conductores/listar_solo_conductores.aspx?opcion=34&idenvalidar=" & Me.idenvalidar.Value.ToString & "&NumEmpresa=" & dr("NumEmpresa").ToString & "&NumConductor=" & dr("NumConductor").ToString)
                Case 32
                    Response.Redirect("/privivan/conductores/listar_solo_conductores.aspx?opcion=32&idenvalidar=" & Me.idenvalidar.Value.ToString & "&NumEmpresa=" & dr("NumEmpresa").ToString & "&NumConductor=" & dr("NumConductor").ToString)
                Case 93
                    Response.Redirect("/privivan/conductores/listar_solo_conductores.aspx?opcion=93&idenvalidar=" & Me.idenvalidar.Value.ToString & "&NumEmpresa=" & dr("NumEmpresa").ToString & "&NumConductor=" & dr("NumConductor").ToString)
                Case 33 'Suspender
                    Response.Redirect("/privivan/conductores/listar_solo_conductores.aspx?opcion=33&idenvalidar=" & Me.idenvalidar.Value.ToString & "&NumEmpresa=" & dr("NumEmpresa").ToString & "&NumConductor=" & dr("NumConductor").ToString)
            End Select
            Else
                Mensaje.alert("No se Encontro Ningun Conductor")
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            ' Finally blocks also run while a redirect aborts the thread, so the connection is
            ' closed on both the found and the not-found paths.
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

End Class
