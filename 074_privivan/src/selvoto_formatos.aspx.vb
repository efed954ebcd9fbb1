' Lists the records of TTFormatoVale, sorted by Descripcion, in a paged grid, but only after the
' caller's validation identifier is resolved and permission 137 is checked. Page_Load stores the
' identifier in session and in the hidden field idenvalidar. It then redirects or shows the user's
' nickname, depending on the permission result. DoDataBind fills the grid on the first request and
' again after paging. The edit command and the add button redirect onward, carrying the hidden
' identifier so the next page can validate it.
Imports System.Data.SqlClient



Public Class formatos1
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return Context.Profile
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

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
            Session.Item("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))

            ' Combines the session value with the idenvalidar2 request value and replaces the
            ' session value with the result. The hidden field copy lets later postbacks and
            ' redirects reuse the same identifier.
            Session.Item("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            ' Any failure while resolving the identifier sends the user to the error page with
            ' code 1100.
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' Permiso's result picks the outcome: 0 is a database error, -1 means no privilege, 1
        ' means allowed, and 2 means the user is suspended. Any other value matches no case, so
        ' the page carries on without setting LUsuario.
        Select Case Selvoto.Permiso(Application.Item("Conexion"), Session.Item("idenvalidar"), 137)
            Case 0
                Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' These four session messages are read after the redirect, which passes mensaje=1
                ' to the configuration page.
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Formatos de Vales"
                Session.Item("mensaje3") = "Opcion: Administrar Vales"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
            Case 2
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        ' Binding only on the first request means postbacks rely on the grid's own handlers, such
        ' as paging, to rebind.
        If Not Page.IsPostBack Then
            DoDataBind()

            If Request("MostrarFactura") = "1" Then
                ' Writes a script that opens a popup on the previewed FacturaPrevia.txt.
                ' Backslashes in the physical path are turned into forward slashes so the path can
                ' sit in the URL.
                Response.Write("<script>" & _
                "window.open('/privivan/radecexe/wfm.dll/Archivo?archivo=" & Replace(Server.MapPath("/privivan/temporales/FacturaPrevia.txt"), "\", "/") & "','FacturaPrevia','resizable=no,width=1024,height=700,left=0,top=0');" & _
                             "</script>")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens a connection from the application's connection string and fills a DataSet with every
    ''' TTFormatoVale row. It then binds that table's default view to DatosFormatos.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim strConexion, strsql As String
        Dim MyAdap As System.Data.SqlClient.SqlDataAdapter
        Dim MyConnection As System.Data.SqlClient.SqlConnection = Nothing
        Dim Command As System.Data.SqlClient.SqlCommand = New SqlCommand
        MyAdap = Nothing
        Dim Myds As DataSet
        Dim dr As SqlDataReader = Nothing

        strConexion = Application.Item("Conexion")
        strsql = ""
        Try
            MyConnection = New SqlConnection(strConexion)
            MyConnection.Open()
            Command.Connection = MyConnection

        Catch
            ' A connection failure redirects to the error page before any query runs.
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            strsql = "Select * From TTFormatoVale Order by Descripcion"
            MyAdap = New SqlDataAdapter(strsql, MyConnection)
            Myds = New DataSet
            MyAdap.Fill(Myds, "TTFormatoVales")
            DatosFormatos.DataSource = Myds.Tables("TTFormatoVales").DefaultView
            DatosFormatos.DataBind()
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        Finally
            ' Runs whether the fill succeeded or failed, so the connection is closed after each
            ' bind.
            MyConnection.Close()
            MyConnection = Nothing
        End Try
    End Sub

    'Procedimiento para Cambiar el Indice de Paginas
    Private Sub DatosFormatos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFormatos.PageIndexChanged
        ' The new page index must be set before rebinding, or the grid would redraw the old page.
        DatosFormatos.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub DatosFormatos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFormatos.EditCommand
        ' Cell 0 holds the format number, compared as text with "0". Only when it sorts after "0",
        ' as "5" does, is the user sent to the edit page with it as NumFormatoVale.
        If e.Item.Cells.Item(0).Text > "0" Then
            Response.Redirect("/privivan/vales/formatos/formato_vales.aspx?NumFormatoVale=" & e.Item.Cells.Item(0).Text & "&idenvalidar=" & idenvalidar.Value)
        End If
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        ' Sends the user to the page for adding a format, passing the current identifier.
        Response.Redirect("/privivan/vales/formatos/alta_formato.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub
End Class
