' Shows a pageable product grid in a popup; a row's delete command copies that row's text into a
' field of the opening window and closes the popup. Page_Load binds only on the first request, and
' paging rebinds through the same DoDataBind, which queries, binds and then sets each visible
' row's image. Connection and error-page settings come from Application state; NumEs comes from
' the request and TiposProductos from Session.
Option Explicit On

Imports System.Web.UI.WebControls

Partial Public Class listar_productos_pv
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        If Not Page.IsPostBack Then
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Any failure redirects to the error page, so callers never get an exception back.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim objConexion As SqlClient.SqlConnection = Nothing
        Dim Adaptador As SqlClient.SqlDataAdapter = Nothing
        Dim objDS As DataSet
        Dim strComando As String = ""
        Dim strConexion As String = CStr(Application("Conexion"))
        Dim intCont As Integer

        Try
            ''CONECTAR A LA BASE DE DATOS
            objConexion = New SqlClient.SqlConnection(strConexion)
            objConexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' If NumEs or the session value is missing, ToString throws and the Catch below
            ' redirects to the error page.
            Dim strNumEs As String = Request("NumEs").ToString()
            Dim strTiposProductos As String = Session("TiposProductos").ToString()
            ' Every row gets Disponibles fixed at 99; only products with Producto above 0 and Tipo
            ' other than 1 come back, sorted by Descripcion.
            strComando = "Select Producto, Codigo, Descripcion, PrecioFact, ImageName, " & _
                         "Disponibles=99 /*Disponibles = isnull((" & vbTab & "Select Existencia From TExistenciasProductos Where Producto = TProductos.Producto and NumEs = @NumEs and NumExhibidorProductos = 1), 0)*/ " & _
                         "From TProductos " & _
                         "Where Producto > 0 and Tipo <> 1 /*and Tipo in (@TiposProductos)*/ " & _
                         "Order By Descripcion"
            Adaptador = New SqlClient.SqlDataAdapter(strComando, objConexion)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEs", strNumEs)
            Adaptador.SelectCommand.Parameters.AddWithValue("@TiposProductos", strTiposProductos)

            objDS = New DataSet
            ' This table name must match the one read back when binding.
            Adaptador.Fill(objDS, "TProductos")

            DatosProductos.DataSource = objDS.Tables("TProductos").DefaultView
            DatosProductos.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strComando))

        Finally
            objConexion.Close()
            objConexion = Nothing
        End Try

        ' Items holds only the current page's rows, so only those get an image.
        For intCont = 0 To DatosProductos.Items.Count - 1
            ' A DataGrid cell whose value was null or empty renders as "&nbsp;", so that text
            ' means no image. Cell 7 must stay the ImageName column.
            If DatosProductos.Items(intCont).Cells(7).Text = "&nbsp;" Then
                CType(DatosProductos.Items(intCont).FindControl("LImage"), Label).Text = "<img height='70' src='/privivan/gasolinera/administracion/productos/imagenesproductos/nodisponible.gif'>"
            Else
                CType(DatosProductos.Items(intCont).FindControl("LImage"), Label).Text = "<img height='70' src='/privivan/gasolinera/administracion/productos/imagenesproductos/" & DatosProductos.Items(intCont).Cells(7).Text & "'>"
            End If
        Next
    End Sub


    Private Sub DatosProductos_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosProductos.DeleteCommand
        ' This compares text, not numbers: "15" > "0" is true, but an empty cell or "&nbsp;" is
        ' false because '&' sorts before '0'.
        If e.Item.Cells(1).Text > "0" Then
            ' Appends the third cell's text, HTML-decoded, trimmed and JavaScript-encoded, to the
            ' opener's CBuscarProducto field, then closes the popup.
            Response.Write("<script>" & _
                           "if (window.opener.open) { " & _
                           "   window.opener.forma.CBuscarProducto.value = window.opener.forma.CBuscarProducto.value + '" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(Server.HtmlDecode(e.Item.Cells(2).Text))) & "'; " & _
                           " }" & _
                           "window.close();" & _
                           "</script>")
        End If
    End Sub

    Private Sub DatosProductos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosProductos.PageIndexChanged
        ' Set before rebinding, because DataBind shows the page CurrentPageIndex points at.
        DatosProductos.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

End Class
