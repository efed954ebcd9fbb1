' Lists up to 100 companies of types 1 and 2 whose name, acronym or RFC contains a search text,
' for a user who passes permission check 107. Each request first refreshes the session identifier
' and checks permission, then on first load builds the query and binds the grid. Session("Sql")
' keeps the query and Session("CBusqueda") keeps the search text between postbacks. DoDataBind
' reads the search text from the session, so the search button must store it before binding.
' Choosing a row's edit command opens the marking page for that company number.
Partial Public Class listar_marcar_desmarcar
    Inherits System.Web.UI.Page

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
        Try
            ' A failure to resolve the identifier sends the user to the error page, with line
            ' breaks removed from the error description so it fits in the query string.
            Session("CadenaLID")   = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador( _
                Application("Conexion"), Session("IDSession"), _
                Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim ObjSelvoto As New ClassSelvoto
        ' Permiso result codes: 0 leads to the error page with the database and server names, -1
        ' means no privilege, 1 shows the user's nickname, and 2 means the user is suspended. Any
        ' other value matches no case, so the page keeps loading.
        Select Case  ObjSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 107)
        Case 0
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        Case -1
            Session("mensaje1") = "Usuario no tiene Privilegios"
            Session("mensaje2") = "Privilegio Denegado: Ajustar Saldo por Facturar"
            Session("mensaje3") = "Opcion: Ajustar Saldo por Facturar"
            Session("mensaje4") = ""
            Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        Case 1
            LUsuario.Text = ObjSelvoto.SobreNombre
        Case 2
            Session("mensaje1") = "Usuario Suspendido"
            Session("mensaje2") = "Pongase en Contacto con"
            Session("mensaje3") = "el Administrador del Sistema"
            Session("mensaje4") = ""
            Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' Postbacks skip this block, because the paging and search handlers rebind from
        ' Session("Sql").
        If Not Me.Page.IsPostBack Then
            Dim Sql As String = ""

            ' Rows with NumEmpresa of 0 or less and rows whose name is 'BORRADO.' are excluded.
            ' @Busqueda is sent as a parameter rather than joined into the SQL text. An empty
            ' search gives the pattern '%%', which matches every non-null value.
            Sql = "Set DateFormat dmy " + _
                "Select top 100 NumEmpresa, Siglas, RazonSocial, RFC, Direccion=Left(Direccion,12), EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas " + _
                "Where " + _
                "TipoEmpresa in (1, 2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & _
                "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
                "Order By RazonSocial"

            Session("Sql") = Sql
            DoDataBind(Sql)
            ' Restores the last search text so the box shows the filter the query is using.
            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If

    End Sub

    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Conexion As System.Data.SqlClient.SqlConnection = Nothing
        Dim Adaptador As System.Data.SqlClient.SqlDataAdapter = Nothing
        Dim CadenaConexion As String
        
        CadenaConexion = Application("Conexion")

        Try
            Conexion = new System.Data.SqlClient.SqlConnection(CadenaConexion)
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Adaptador = new System.Data.SqlClient.SqlDataAdapter(Sql, Conexion)
            ' Joining with "" turns a missing session value into an empty string, so the parameter
            ' always has a value.
            Adaptador.SelectCommand.Parameters.AddWithValue("@Busqueda", "" & Session("CBusqueda"))
            Dim Dataset As New Data.Dataset
            Adaptador.Fill(Dataset, "TEmpresas")

            DatosEmpresa.DataSource = Dataset.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            ' A cell 1 text of "0" gives white text on red, and "2" gives red text on white. Any
            ' other value keeps the grid's default colours.
            For i As Integer = 0 To DatosEmpresa.Items.Count-1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.items(i).backcolor=system.drawing.color.red
                    DatosEmpresa.items(i).forecolor=system.drawing.color.white
                else
                    if DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                        DatosEmpresa.items(i).backcolor=system.drawing.color.white
                        DatosEmpresa.items(i).forecolor=system.drawing.color.red
                    End If
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close
            Conexion = Nothing
        End Try
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' The new page index must be set before rebinding so that the grid shows that page of the
        ' stored query.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub
   
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Dim Sql As String = ""

        ' Stored before binding because DoDataBind reads the search text from the session, not
        ' from the text box.
        Session("CBusqueda") = CBusqueda.Text
        Sql = "Set DateFormat dmy " + _
                "Select top 100 NumEmpresa, Siglas, RazonSocial, RFC, Direccion=Left(Direccion,12), EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas " + _
                "Where " + _
                "TipoEmpresa in (1, 2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & _
                "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
                "Order By RazonSocial"

        Session("Sql") = Sql
        ' Reset to the first page because the new result may have fewer pages than the current
        ' index.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub

    Private Sub DatosEmpresa_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        ' This is a text comparison, not a number comparison. For example, "15" > "0" is true
        ' because '1' sorts after '0', while an empty cell is not greater than "0", so no redirect
        ' happens.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/facturacion/marcar_desmarcar/marcar_desmarcar.aspx?NumEmpresa=" + e.Item.Cells(0).Text)
        end if
    End Sub
End Class
