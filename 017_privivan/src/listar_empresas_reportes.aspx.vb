Imports System.Data.SqlClient

' Empresa de la que se hacen los reportes (menu Reportes > Empresa, opcion 57): se buscan las empresas por razon
' social, siglas o RFC y "Reportes" abre la seleccion de sus reportes (reportes_empresa.aspx?NumEmpresa=).
Partial Public Class reportes_listar_empresas
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CBusqueda As System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnBuscar As System.Web.UI.WebControls.Button
    Protected WithEvents DatosEmpresa As System.Web.UI.WebControls.DataGrid

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verificación de identidad
        Try
            ' The LID chain is built from the client address. The identifier is then requested
            ' with type 1, TipoIdentificador.DeUsoUnico, using the session id, the previous
            ' identifier and the posted idenvalidar2.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The new identifier and the session id are written to hidden fields, so the next
            ' postback sends them back as idenvalidar2 and adaptador.
            idenvalidar.Value = Session("idenvalidar")
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            ' Any failure while getting the identity sends the user to the error page with code
            ' 1100 and the error text without line breaks.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' Privilege 57 is checked. The results follow ESTADO_USR: 0 is a database error, -1 is no
        ' privilege, 1 is allowed and 2 is suspended. Only 1 lets the page continue; the others
        ' redirect.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 57)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes de Empresa"
                Session("mensaje3") = "Opcion: Reportes"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Identificador es correcto y tiene privilegios
                ' For an allowed user, the page shows the name that the permission check loaded.
                LUsuario.Text = mClassSelvoto.SobreNombre
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Only the first load queries with the empty search. After that the grid is rebound only
        ' by a search or a page change.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If
    End Sub

    Protected Sub DoDataBind()
        Dim Conexion As SqlConnection = Nothing
        ' At most 100 companies, ordered by name, with company 0 and those named 'BORRADO.'
        ' excluded. The company name matches anywhere, but siglas and RFC match only as a prefix:
        ' "GAS" finds "SUPER GAS" by name, yet finds siglas only when they start with "GAS". An
        ' empty search turns the name pattern into '%%', so the first load lists the first 100
        ' companies by name.
        Dim Sql As String = "Select top 100 NumEmpresa, Siglas, RazonSocial, RFC From TEmpresas " & _
            "Where NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and (RazonSocial Like '%' + @Busqueda + '%' or Siglas Like @Busqueda + '%' or RFC Like @Busqueda + '%') " & _
            "Order By RazonSocial"
        Try
            Conexion = New SqlConnection(Application("Conexion"))
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Dim Adaptador As New SqlDataAdapter(Sql, Conexion)
            Adaptador.SelectCommand.CommandTimeout = Variables.TimeOutCommand
            ' The trimmed search text goes in as a parameter rather than being joined into the SQL
            ' text.
            Adaptador.SelectCommand.Parameters.AddWithValue("@Busqueda", CBusqueda.Text.Trim)
            Dim Datos As New DataSet
            Adaptador.Fill(Datos, "TEmpresas")
            DatosEmpresa.DataSource = Datos.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
        Catch
            ' A query failure uses error code -1 and passes the SQL text to QuitarCambioDeLinea
            ' along with the message.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
        End Try
        ' This is checked after every bind, so a search or page change that returns nothing also
        ' shows the alert.
        If DatosEmpresa.Items.Count = 0 Then
            Mensaje.alert("No se encontraron empresas")
        End If
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' A new search restarts at the first page; the old page index could point past the last
        ' page of the new result.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind()
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' Changing page runs the query again with the current search text, then binds the
        ' requested page.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        If e.CommandName = "Reportes" Then
            ' The company number is taken from the first cell, so the grid's first column must
            ' show NumEmpresa.
            Response.Redirect("/privivan/reportes/repempresas/reportes_empresa.aspx?NumEmpresa=" & e.Item.Cells(0).Text)
        End If
    End Sub

End Class
