Imports System.Data.SqlClient

' Seleccion de la empresa del vehiculo nuevo (/privivan/vehiculos/listar_alta_vehiculo.aspx, menu Vehiculos - Alta
' y boton Alta de listar_solo_vehiculos), como listar_empresas_vehiculo; Elegir abre alta_vehiculo.aspx.
Partial Class listar_alta_vehiculo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Lists only company types 0, 1 and 2 with NumEmpresa above 0 whose name is not 'BORRADO.'.
    ''' The search text is wrapped in % in SQL and matched against name, acronym and RFC, so an
    ''' empty search lists them all. TipoEmpresa shows the first two letters of the type's
    ''' description.
    ''' </summary>
    Private Const Consulta As String = "Select NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa) From TEmpresas " & _
        "Where TipoEmpresa in (0, 1, 2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and (RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') Order By RazonSocial"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 32)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Vehiculo"
                Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                Titulo.Text = "Selección de Empresas para Alta de Vehiculos"
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        If Not Page.IsPostBack Then
            ' On the first request only, restores the last search into the box and, through
            ' DoDataBind, into the results.
            If Session("CBusqueda") <> "" Then CBusqueda.Text = Session("CBusqueda")
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Filters by Session("CBusqueda"), not by the text box, so a new search must be stored in
    ''' session before this is called. A Nothing session value becomes an empty string and matches
    ''' every company.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim Conn As SqlConnection = Nothing, Ds As New DataSet
        Try
            Conn = New SqlConnection(Application("Conexion"))
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Dim Da As New SqlDataAdapter(Consulta, Conn)
            Da.SelectCommand.Parameters.AddWithValue("@Busqueda", Convert.ToString(Session("CBusqueda")))
            Da.Fill(Ds, "TEmpresas")
            DatosEmpresa.DataSource = Ds.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            ' Cell 1 is the second grid column; rows whose text there is exactly "0" are painted
            ' white on red. This must run after every DataBind, because the colors are set on the
            ' items just created.
            For Fila As Integer = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(Fila).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(Fila).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(Fila).ForeColor = Drawing.Color.White
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' Paging only moves the index and rebinds with the stored search.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Session("CBusqueda") = CBusqueda.Text
        ' Goes back to the first page so a smaller result never points past its last page.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind()
    End Sub

    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        ' This is a string comparison: "15" sorts after "0" and redirects, while "0" or an empty
        ' cell does nothing.
        If e.Item.Cells(0).Text > "0" Then
            ' Passes the company number from the first cell and the current identifier to the
            ' new-vehicle form.
            Response.Redirect("/privivan/vehiculos/alta_vehiculo.aspx?NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value)
        End If
    End Sub
End Class
