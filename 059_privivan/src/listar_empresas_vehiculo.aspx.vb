' Lists companies for a chosen vehicle operation and sends the user to the vehicle page for the
' company picked, or straight to the first vehicle found by a search. Page_Load checks the
' validation identifier and the permission for the "opcion" query value, then on first load binds
' the company grid. The SELECT text is kept in Session("Sql") and the search texts in
' Session("CBusqueda") and Session("CBusqueda2"), so paging reuses the last search. Every redirect
' carries "opcion" and the identifier held in the idenvalidar hidden field.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Web
Imports BunnyBear
Partial Public Class listar_empresas_vehiculo
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Page_Load and only calls the empty InitializeComponent.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Page_Load runs on every request, postbacks included, so the identifier and permission checks
    ''' repeat before any button or grid handler.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Session("CadenaLID") is filled from the client's REMOTE_ADDR on each request.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is rebuilt from the stored session value and the posted idenvalidar2
            ' field with mode 1. Any failure here or on the next line sends the user to the error
            ' page with code 1100.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copying the identifier into the hidden field lets the grid and search handlers add
            ' it to the URLs they redirect to.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' CInt turns a missing "opcion" into 0, and that value is passed to Permiso. The four
        ' result codes handled are 0 (error page with database and server names), -1 (no
        ' privileges), 1 (allowed) and 2 (suspended).
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Request("opcion")))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                ' The query value is a string, but it is compared numerically, so "31" matches
                ' Case 31. Every branch sets the session messages and redirects to the same page
                ' with mensaje=1.
                Select Case Request("opcion")
                    Case 31
                        Session("mensaje2") = "Privilegio Denegado: Baja Vehiculo"
                        Session("mensaje3") = "Opcion: Eliminar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 34
                        Session("mensaje2") = "Privilegio Denegado: Consulta Vehiculo"
                        Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 32
                        Session("mensaje2") = "Privilegio Denegado: Modificar Vehiculo"
                        Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 93
                        Session("mensaje2") = "Privilegio Denegado: Presupuesto Vehiculo"
                        Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 33
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Vehiculo"
                        Session("mensaje3") = "Opcion: Suspender Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case Else
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select
            Case 1
                ' Only result 1 lets the page render; it shows the user's SobreNombre and a title
                ' for the operation.
                LUsuario.Text = Selvoto.SobreNombre
                Select Case Request("opcion")
                    Case 31
                        Titulo.Text = "Selección de Empresas para Baja de Vehiculos"
                    Case 34
                        Titulo.Text = "Selección de Empresas para Consulta de Vehiculos"
                    Case 32
                        ' M=1 selects the mass-modification title. A missing M converts to 0 and
                        ' gives the normal title, and a non-numeric M makes CDbl throw.
                        If CDbl(Request("M")) = 1 Then
                            Titulo.Text = "Selección de Empresas para Modificacion Masiva de Vehiculos"
                        Else
                            Titulo.Text = "Selección de Empresas para Modificacion de Vehiculos"
                        End If
                    Case 93
                        Titulo.Text = "Selección de Empresas para Presupuesto Disponible de Vehiculos"
                    Case 33
                        Titulo.Text = "Selección de Empresas para Susp/Activar Vehiculos"
                End Select
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        If Not Me.Page.IsPostBack Then
            Dim Sql As String = ""
            ' Only company types 0, 1 and 2 are listed, and NumEmpresa 0 and rows whose
            ' RazonSocial is 'BORRADO.' are left out. The search text reaches SQL only through
            ' @Busqueda. An empty value gives '%%', which matches any row with a non-null
            ' RazonSocial, Siglas or RFC. TipoEmpresa is replaced by the first two characters of
            ' its TTipoEmpresa description.
            Sql = "Select NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas Where TipoEmpresa in (0, 1, 2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & "Order By RazonSocial"
            ' Saved so DatosEmpresa_PageIndexChanged can rebind the same query on later postbacks.
            Session("Sql") = Sql
            DoDataBind(Sql)
            ' A Nothing session value compares equal to "" in VB, so the box is filled only after
            ' an earlier search.
            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If
            ' Each search box passes the name of its own button to the client-side submitbuscar
            ' function.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarVehiculo');")
            ' Clicking BtnLeer sets the Avance field to 0. The focus step below runs only when
            ' Avance is "1".
            BtnLeer.Attributes.Add("onclick", "document.forma.Avance.value=0")
        End If

        If Avance.Value = "1" Then
            Javascript.SetFocusControl("CBusqueda", Page)
        End If

    End Sub

    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Conn As SqlConnection = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet
        Dim Conexion As String = Application("Conexion")
        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
        Catch
            ' If the connection cannot open, the user goes to the error page with the database and
            ' server names.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Da = New SqlDataAdapter(Sql, Conn)
            ' Convert.ToString turns a missing session value into "", so the first load lists
            ' every company that passes the other filters.
            Da.SelectCommand.Parameters.AddWithValue("@Busqueda", Convert.ToString(Session("CBusqueda")))
            Ds = New DataSet
            Da.Fill(Ds, "TEmpresas")
            DatosEmpresa.DataSource = Ds.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()

            'Colorear los datagrids
            Dim Fila As Integer

            ' Rows are colored by the text of their second cell: "0" gives white text on red, "2"
            ' gives red text on white, and any other value keeps the grid's default colors.
            For Fila = 0 To (DatosEmpresa.Items.Count - 1)
                If DatosEmpresa.Items(Fila).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(Fila).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(Fila).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(Fila).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(Fila).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(Fila).ForeColor = Drawing.Color.Red
                End If
            Next Fila

        Catch
            ' On a fill or bind error, the SQL text is passed to Codificar.QuitarCambioDeLinea
            ' together with the error text.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged

        ' The new index must be set before rebinding, so the grid renders the requested page of
        ' the stored query.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind(CStr(Session("Sql")))

    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click

        Dim Sql As String = ""
        ' The company types go into the SQL by concatenation, but they only ever come from these
        ' two fixed strings. The search text stays in the parameter.
        Dim TiposEmpresa As String = "0, 1, 2"
        ' Stored first because DoDataBind reads the search text from the session.
        Session("CBusqueda") = CBusqueda.Text

        If Esporadicos.Checked = True Then
            TiposEmpresa = "0, 1, 2, 3"
        End If

        Sql = "Select NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas " & "Where TipoEmpresa in (" & TiposEmpresa & ") and " & "NumEmpresa > 0 and " & "RazonSocial <> 'BORRADO.' and " & "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & "Order By RazonSocial"
        Session("Sql") = Sql
        ' Resetting to page 0 keeps the grid valid when the new result has fewer pages than the
        ' page being viewed.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind(Sql)

    End Sub

    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand

        ' This is a string comparison, so "15" passes, while an empty cell or "&nbsp;" sorts below
        ' "0" and the click does nothing.
        If e.Item.Cells(0).Text > "0" Then 'Es Empresa
            ' Clears the vehicle search text before leaving for the vehicle pages.
            Session("CBusqueda2") = ""
            Select Case Request("opcion")
                Case 31
                    ' The first cell holds NumEmpresa, and it is passed with the same opcion and
                    ' identifier.
                    Response.Redirect("/privivan/vehiculos/listar_vehiculos.aspx?opcion=" & "31" & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case 34
                    Response.Redirect("/privivan/vehiculos/listar_vehiculos.aspx?opcion=" & "34" & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case 32
                    ' With M=1, option 32 goes to modifica_vehiculos.aspx instead of
                    ' listar_vehiculos.aspx. An "opcion" outside the five cases causes no
                    ' redirect.
                    If Request("M") = 1 Then
                        Response.Redirect("/privivan/vehiculos/modifica_vehiculos.aspx?opcion=" & "32" & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                    Else
                        Response.Redirect("/privivan/vehiculos/listar_vehiculos.aspx?opcion=" & "32" & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                    End If
                Case 93
                    Response.Redirect("/privivan/vehiculos/listar_vehiculos.aspx?opcion=" & "93" & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case 33
                    Response.Redirect("/privivan/vehiculos/listar_vehiculos.aspx?opcion=" & "33" & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
            End Select
        End If

    End Sub

    Private Sub BtnBuscarVehiculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarVehiculo.Click

        BuscarVehiculo()

    End Sub

    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click

        Try
            ' Mode 2 of ObtenerIdentificador returns the text for the vehicle search box. It uses
            ' the posted idenvalidar hidden field rather than the session value. The search then
            ' runs exactly as if BtnBuscarVehiculo had been clicked.
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        BuscarVehiculo()

    End Sub

    ''' <summary>
    ''' BuscarVehiculo searches all non-deleted vehicles, across every company, by Identificador,
    ''' Placas or Descripcion. It redirects to listar_solo_vehiculos.aspx for the first match in
    ''' Descripcion order, and any further matches are ignored.
    ''' </summary>
    Protected Sub BuscarVehiculo()

        Dim Conn As SqlConnection = Nothing
        Dim comm As SqlCommand = New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        ' The text is saved in the session and then read back as the @Busqueda parameter.
        Session("CBusqueda2") = CBusqueda2.Text
        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Sql = "Select NumVehiculo, NumEmpresa, EstadoOper, Placas, Descripcion, CreditoMax, Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto), Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa) From TVehiculos " & "Where Descripcion <> 'BORRADO.' and " & "(Identificador Like '%' + @Busqueda + '%' or Placas like '%' + @Busqueda + '%' or Descripcion like '%' + @Busqueda + '%') " & "Order by Descripcion"
        Try
            ' The timeout comes from Variables.TimeOutCommand, not from the default for
            ' SqlCommand.
            comm.CommandTimeout = Variables.TimeOutCommand
            comm.CommandText = Sql
            comm.Parameters.AddWithValue("@Busqueda", Convert.ToString(Session("CBusqueda2")))
            Dr = comm.ExecuteReader()
            ' The result of Read is not checked. With no rows, reading a column throws an
            ' InvalidOperationException rather than a SqlException, so the general Catch shows "No
            ' se Encontro Ningun Vehiculo".
            Dr.Read()
            Sql = Dr("NumVehiculo")
            Select Case Request("opcion")
                Case 31
                    Response.Redirect("/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=" & "31" & "&idenvalidar=" & idenvalidar.Value.ToString & "&NumEmpresa=" & Dr("NumEmpresa").ToString & "&NumVehiculo=" & Dr("NumVehiculo").ToString)
                Case 34
                    Response.Redirect("/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=" & "34" & "&idenvalidar=" & idenvalidar.Value.ToString & "&NumEmpresa=" & Dr("NumEmpresa").ToString & "&NumVehiculo=" & Dr("NumVehiculo").ToString)
                Case 32
                    Response.Redirect("/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=" & "32" & "&idenvalidar=" & idenvalidar.Value.ToString & "&NumEmpresa=" & Dr("NumEmpresa").ToString & "&NumVehiculo=" & Dr("NumVehiculo").ToString)
                Case 93
                    Response.Redirect("/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=" & "93" & "&idenvalidar=" & idenvalidar.Value.ToString & "&NumEmpresa=" & Dr("NumEmpresa").ToString & "&NumVehiculo=" & Dr("NumVehiculo").ToString)
                Case 33
                    Response.Redirect("/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=" & "33" & "&idenvalidar=" & idenvalidar.Value.ToString & "&NumEmpresa=" & Dr("NumEmpresa").ToString & "&NumVehiculo=" & Dr("NumVehiculo").ToString)
            End Select
        Catch ex As SqlException
            ' Only database errors go to the error page. Any other failure is reported as "no
            ' vehicle found".
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(ex.Message, Sql))
        Catch
            Mensaje.alert("No se Encontro Ningun Vehiculo")
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

End Class
