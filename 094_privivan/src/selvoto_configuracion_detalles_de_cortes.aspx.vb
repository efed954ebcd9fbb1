Imports System.Data.sqlClient

Partial Public Class detalles_cortes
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

    ''' <summary>
    ''' Runs on every request, postbacks included: it refreshes the session identifiers, checks
    ''' privilege 91 through ClassSelvoto, and binds the grid only on the first request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any exception from either Identificador call is caught below and redirects to the
            ' error page. Response.Redirect ends the response, so the permission check after this
            ' block does not run in that case.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The identifier kept in session is also written to the hidden field idenvalidar, so
            ' it goes out with the page.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Permiso returns one of four codes. Only code 1 lets the page continue, and it also loads
        ' the user's nickname and number into labels. Codes 0, -1 and 2 redirect away.
        Dim validacion As New ClassSelvoto
        Select Case validacion.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0 'Sin privilegios
                ' The error reference names the database and server from Application state.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1  ' Usuario no tiene privilegios
                ' The four session messages are set before the redirect with mensaje=1, so the
                ' configuration page has text to display.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Detalles de Cortes"
                Session("mensaje3") = "Opcion: Configuracion Estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1  ' Usuario tiene privilegios para tareas de ADM
                LUsuario.Text = validacion.SobreNombre
                ' CNumUsuario keeps the user number that every later TBitacora insert records as
                ' NumUsuario.
                CNumUsuario.Text = validacion.NumUsuario
            Case 2 ' Usuario suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        ' Colocar aquí el código de usuario para inicializar la página
        If Not Page.IsPostBack Then
            ' Postbacks are not rebound here; each grid or button handler calls DoDataBind itself
            ' after changing EditItemIndex, the page index or the data.
            DoDataBind(False, 0)
        End If

    End Sub

    ''' <summary>
    ''' Loads the detail rows into DatosDetallesCortes on a new connection. It then disables one
    ''' cell in each row already referenced by cut records. Which row shows as editable comes from
    ''' EditItemIndex, which each caller sets before calling.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Editar As Boolean, ByVal NumItemEditar As Integer)
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter
        Dim Icommand As New SqlClient.SqlCommand
        Dim Ds As DataSet
        Dim i As Integer
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim Cad As String
        Dim Conexion As String = Application("Conexion")
        Dim Sql As String
        Sql = ""

        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Icommand.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The Movimientos subquery returns the row's own number when TCortesTurnoDetalles has
            ' at least one row with it, and NULL otherwise. For example, detail 5 used in a cut
            ' gives Movimientos = 5, and an unused detail 7 gives NULL. Rows numbered 0 and 1 are
            ' excluded by the > 1 filter.
            Sql = "Select NumDetalleCorteTurno, Descripcion = LTrim(RTrim(Descripcion)), Movimientos=(Select Top 1 NumDetalleCorteTurno From TCortesTurnoDetalles Where NumDetalleCorteTurno = TDetallesCortesTurno.NumDetalleCorteTurno) From TDetallesCortesTurno Where NumDetalleCorteTurno > 1 " & _
                " Order by Descripcion"
            AdaptadorDatos = New SqlClient.SqlDataAdapter(Sql, Conn)
            Ds = New DataSet()
            AdaptadorDatos.Fill(Ds, "TDetallesCortesTurno")
            ' The grid binds to the table's DefaultView, so paging through CurrentPageIndex works
            ' over this freshly filled DataSet.
            DatosDetallesCortes.DataSource = Ds.Tables("TDetallesCortesTurno").DefaultView
            DatosDetallesCortes.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
        ' Cells(4) is read as a number, and a positive value disables Cells(3) for that row. A
        ' NULL Movimientos renders as non-numeric text, so CInt throws, the empty Catch passes it
        ' over, and that row stays enabled.
        For i = 0 To DatosDetallesCortes.Items.Count - 1
            Try
                If CInt(DatosDetallesCortes.Items(i).Cells(4).Text) > 0 Then
                    DatosDetallesCortes.Items(i).Cells(3).Enabled = False
                End If
            Catch
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Paging keeps the grid out of edit mode by rebinding with the new page index.
    ''' </summary>
    Private Sub DatosDetallesCortes_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosDetallesCortes.PageIndexChanged
        DatosDetallesCortes.CurrentPageIndex = e.NewPageIndex
        Call DoDataBind(False, 0)
    End Sub
    Private Sub DatosDetallesCortes_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDetallesCortes.EditCommand
        ' EditItemIndex uses the item's index within the current page, which is what the DataGrid
        ' expects.
        DatosDetallesCortes.EditItemIndex = e.Item.ItemIndex
        DoDataBind(True, e.Item.ItemIndex)
    End Sub
    Private Sub DatosDetallesCortes_CancelCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDetallesCortes.CancelCommand
        ' Setting EditItemIndex to -1 leaves edit mode and discards the typed text, since nothing
        ' is saved.
        DatosDetallesCortes.EditItemIndex = -1
        Call DoDataBind(False, 0)
    End Sub
    ''' <summary>
    ''' Saves the edited description, then writes a TBitacora entry, then leaves edit mode and
    ''' rebinds. These steps share one connection and one command, and the parameters are cleared
    ''' before each statement.
    ''' </summary>
    Private Sub DatosDetallesCortes_UpdateCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDetallesCortes.UpdateCommand
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Sql As String
        Dim Icommand As New SqlClient.SqlCommand
        Dim Conexion As String = Application("Conexion")
        Sql = ""
        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Icommand.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Update TDetallesCortesTurno Set Descripcion = @Descripcion Where NumDetalleCorteTurno = @NumDetalleCorteTurno"
            Icommand.CommandTimeout = TimeOutCommand
            Icommand.CommandText = Sql
            Icommand.Parameters.Clear()
            ' The description is trimmed before saving, which matches the trimming applied in the
            ' display query.
            Icommand.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcionUpdate"), TextBox).Text))
            ' The key comes from the text of Cells(0), the first grid column, which holds
            ' NumDetalleCorteTurno for the row.
            Icommand.Parameters.AddWithValue("@NumDetalleCorteTurno", e.Item.Cells(0).Text)
            Icommand.ExecuteNonQuery()
        Catch
            ' The connection is closed here because Response.Redirect ends the request, so neither
            ' the log insert nor the Finally of the next block runs after a failed update.
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Icommand.CommandTimeout = TimeOutCommand
            Icommand.CommandText = Sql
            Icommand.Parameters.Clear()
            Icommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log line combines the key and the untrimmed text box value, for example
            ' "Actualizacion de Detalle Corte: 5-Efectivo".
            Icommand.Parameters.AddWithValue("@Descripcion", "Actualizacion de Detalle Corte: " & e.Item.Cells(0).Text & "-" & CType(e.Item.FindControl("CDescripcionUpdate"), TextBox).Text)
            Icommand.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
        DatosDetallesCortes.EditItemIndex = -1
        Call DoDataBind(False, 0)
    End Sub
    Private Sub DatosDetallesCortes_DeleteCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDetallesCortes.DeleteCommand
        Try
            ' The row's description is put in CNumDetalleCorteTurno, because EliminarDetalleCorte
            ' receives only the key and reads the description back from that control for its log
            ' entry.
            CNumDetalleCorteTurno.Text = CType(e.Item.FindControl("LDescripcion"), Label).Text
            EliminarDetalleCorte(CInt(e.Item.Cells(0).Text))
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Deletes one detail by number, logs the deletion with the description left in
    ''' CNumDetalleCorteTurno, then rebinds. The flow is the same as in the update handler: a failed
    ''' delete closes the connection and redirects before any log entry is written.
    ''' </summary>
    Protected Sub EliminarDetalleCorte(ByVal key As Integer)
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Sql As String
        Dim Icommand As New SqlClient.SqlCommand
        Dim Conexion As String = Application("Conexion")
        Sql = ""

        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Icommand.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The key is an Integer, so only its digits are appended to the statement.
            Sql = "Delete TDetallesCortesTurno Where NumDetalleCorteTurno = " & key.ToString
            Icommand.CommandTimeout = TimeOutCommand
            Icommand.CommandText = Sql
            Icommand.ExecuteNonQuery()
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=116&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        ' Parameters.Clear has no effect on the delete, which used none, but it keeps this block
        ' the same as the other log inserts.
        Try
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Icommand.CommandTimeout = TimeOutCommand
            Icommand.CommandText = Sql
            Icommand.Parameters.Clear()
            Icommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Icommand.Parameters.AddWithValue("@Descripcion", "Eliminacion de Detalle Corte: " & key.ToString & "-" & CNumDetalleCorteTurno.Text)
            Icommand.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
        DatosDetallesCortes.EditItemIndex = -1
        Call DoDataBind(False, 0)
    End Sub
    ''' <summary>
    ''' Adds a detail with the text of CDescripcion and logs it under the current user. It then
    ''' rebinds the grid so the new row appears in description order.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Sql As String
        Dim Icommand As New SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim Conexion As String = Application("Conexion")
        Sql = ""

        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
            Icommand.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Insert Into TDetallesCortesTurno (Descripcion) Values (@Descripcion)"
            Icommand.CommandTimeout = TimeOutCommand
            Icommand.CommandText = Sql
            Icommand.Parameters.Clear()
            ' The description is stored exactly as typed, without the Trim used on update.
            Icommand.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Icommand.ExecuteNonQuery()
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=116&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,@Descripcion)"
            Icommand.CommandTimeout = TimeOutCommand
            Icommand.CommandText = Sql
            Icommand.Parameters.Clear()
            Icommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Icommand.Parameters.AddWithValue("@Descripcion", "Alta de Detalle Corte: " & CDescripcion.Text)
            Icommand.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' Rebinding after the insert is what makes the new row visible. EditItemIndex is reset
        ' first so no row stays in edit mode.
        DatosDetallesCortes.EditItemIndex = -1
        Call DoDataBind(False, 0)
        ' The input box is cleared only after a successful insert, because a failure redirects
        ' before reaching this line.
        CDescripcion.Text = ""
    End Sub

    ''' <summary>
    ''' Returns to the configuration page without saving anything.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

End Class
