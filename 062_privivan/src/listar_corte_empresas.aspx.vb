' Lists companies, matched by search text, that can be chosen for a balance cut. Page_Load checks
' the identifier and permission, builds a fixed query with an @Busqueda parameter and keeps it in
' Session("Sql"). DoDataBind runs that query with the search text from Session("CBusqueda"), fills
' the grid and colors rows by status. Searching and paging both rebind through DoDataBind, and the
' edit command opens corte_empresas.aspx for the chosen company.
Imports System.Data.SqlClient
Partial Class listar_corte_empresas
    Inherits System.Web.UI.Page

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        '
        'Identificador 
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' This uses the same identifier handshake as the cut page: the result is stored in
            ' Session and in the hidden field.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '
        'Permiso 
        Dim unClass As New ClassSelvoto
        ' This makes the same permission check as the cut page, but a result of 1 only fills in
        ' the user's name.
        Select Case unClass.Permiso(Application("Conexion"), Session("idenvalidar"), 107)
            Case 0 : Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 : Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Corte de Saldo a Empresas" : Session("mensaje3") = "Opcion: Ajustar Saldo por Facturar" : Session("mensaje4") = "" : Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1 : LUsuario.Text = unClass.SobreNombre
            Case 2 : Session("mensaje1") = "Usuario Suspendido" : Session("mensaje2") = "Pongase en Contacto con" : Session("mensaje3") = "el Administrador del Sistema" : Session("mensaje4") = "" : Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        '
        'Cargar Datos
        If Not Page.IsPostBack Then

            Dim Sql As String = ""
            ' The query returns at most 100 rows of TipoEmpresa 2, with NumEmpresa above 0 and not
            ' marked 'BORRADO.', where the search text appears anywhere in the name, Siglas or
            ' RFC. An empty search makes every pattern '%%', so it matches all non-null values.
            Sql = "Set DateFormat dmy " & _
                    "Select top 100 " & _
                    "NumEmpresa, " & _
                    "Siglas, " & _
                    "RazonSocial, " & _
                    "RFC, " & _
                    "Direccion=Left(Direccion,12), " & _
                    "EstadoOper, " & _
                    "TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) " & _
                    "From TEmpresas " & _
                    "Where TipoEmpresa in (2) and " & _
                    "NumEmpresa > 0 and " & _
                    "RazonSocial <> 'BORRADO.' and " & _
                    "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
                    "Order By RazonSocial"
            ' The query is stored so that paging rebinds the same text without rebuilding it.
            Session("Sql") = Sql
            'Consultar y Desplegar
            DoDataBind(Sql)
            ' The search box is restored from the session so it matches the filter that DoDataBind
            ' applies.
            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If
            ' Each keypress in the search box calls the client function submitbuscar with the
            ' search button's id.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If
    End Sub

    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Cn As SqlConnection = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet, i As Integer
        Dim Conx As String = Application("Conexion")

        'Conectar a la Base de Datos
        Try
            Cn = New SqlConnection(Conx)
            Cn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Consulta SQL
        Try
            'Objeto que ejecuta la consulta
            Da = New SqlDataAdapter(Sql, Cn)
            ' CStr of a missing session value yields Nothing, and If then substitutes "", so the
            ' parameter is never null.
            Da.SelectCommand.Parameters.Add("@Busqueda", System.Data.SqlDbType.VarChar).Value = If(CStr(Session("CBusqueda")), "")
            Ds = New DataSet
            'Llena el dataset con los datos
            Da.Fill(Ds, "TEmpresas")
            'Enlaza el datagrid con los datos
            DatosEmpresa.DataSource = Ds.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            'Títrulo y linea para indicar Defuncionaó Deshabilitado
            For i = 0 To DatosEmpresa.Items.Count - 1
                ' The second column decides the row style: "0" gets a red background with white
                ' text, "2" gets red text on white, and any other value keeps the default.
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then 'Es 0 y Suspendido 1
                    DatosEmpresa.Items(i).BackColor = System.Drawing.Color.Red
                    DatosEmpresa.Items(i).ForeColor = System.Drawing.Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then 'Sospechado
                    DatosEmpresa.Items(i).BackColor = System.Drawing.Color.White
                    DatosEmpresa.Items(i).ForeColor = System.Drawing.Color.Red
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            'Destruir el objeto
            Cn.Close()
            Cn = Nothing
        End Try
    End Sub


    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' The new page index is set before rebinding; the query is run again and the grid shows
        ' that page of the result.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Dim Sql As String = ""
        Session("CBusqueda") = CBusqueda.Text
        Sql = "Set DateFormat dmy " & _
    "Select top 100 " & _
    "NumEmpresa, " & _
    "Siglas, " & _
    "RazonSocial, " & _
    "RFC, " & _
    "Direccion=Left(Direccion,12), " & _
    "EstadoOper, " & _
    "TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) " & _
    "From TEmpresas " & _
    "Where TipoEmpresa in ( 2) and " & _
    "NumEmpresa > 0 and " & _
    "RazonSocial <> 'BORRADO.' and " & _
    "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
    "Order By RazonSocial"
        Session("Sql") = Sql
        ' A new search starts at the first page, since the new result may have fewer pages than
        ' the current index.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub

    Private Sub DatosEmpresa_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        ' This is a string comparison, so any first-cell text that sorts after "0", e.g. "15",
        ' opens the cut page for that company.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/facturacion/marcar_desmarcar/corte_empresas.aspx?NumEmpresa=" & e.Item.Cells(0).Text)
        End If
    End Sub
End Class
