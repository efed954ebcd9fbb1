Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Lists users from TUsuarios in a paged DataGrid, filtered by a search term kept in
''' Session("CBusqueda2"), and lets the operator act on a row according to the "opcion" request
''' value (41, 42, 43 or 44). Page_Load checks permission through ClassSelvoto.Permiso and sets the
''' title and hidden action; on the first request it builds the search SQL, saves it in
''' Session("Sql") and binds the grid. Paging, searching and both row actions rebind through
''' DoDataBind with the SQL saved in session, so that value must exist before any postback event
''' runs. The grid's edit command either deletes the user (BajaUsuario), toggles its state
''' (SuspenderActivar), or redirects to the consult or modify pages. Database failures redirect to
''' Application("PaginaError"), passing error text through QuitarCambioDeLinea.
''' </summary>
Public Class listar_usuarios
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
    ''' Runs on every request, postbacks included, so the permission check below is repeated before
    ''' any grid event handler runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sql As String

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The value returned is kept in session and copied into the hidden field idenvalidar,
            ' whose value is later appended to the redirect URLs for the consult, modify and
            ' new-user pages.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while getting either value sends the user to the error page with
            ' err=1100.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Aqui se validan los permisos del usaurio a esta pagina
        Dim ObjSelvoto As New ClassSelvoto
        ' Permiso results handled here: 0 goes to the error page, -1 means no privilege, 1 means
        ' allowed, and 2 means the user is suspended. Any other value falls through with no title
        ' or labels set.
        Select Case ObjSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), Request("opcion"))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                ' For -1 the three session messages are filled for the denied option, then the
                ' page redirects to selvoto.asp with mensaje=1; an unknown option redirects
                ' without setting mensaje2 or mensaje3.
                Select Case Request("opcion")
                    Case 41
                        Session("mensaje2") = "Privilegio Denegado: Baja Usuario"
                        Session("mensaje3") = "Opcion: Eliminar Usuario"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 44
                        Session("mensaje2") = "Privilegio Denegado: Consulta Usuario"
                        Session("mensaje3") = "Opcion: Consultar Usuario"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 42
                        Session("mensaje2") = "Privilegio Denegado: Modificar Usuario"
                        Session("mensaje3") = "Opcion: Editar Usuario"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 43
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Usuario"
                        Session("mensaje3") = "Opcion: Suspender Usuario"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case Else
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select
            ' Only when allowed are the operator's nickname and number shown; CNumUsuarioMaster is
            ' later written to TBitacora as the user performing the action. hdnAccion is set only
            ' for options 41 and 43.
            Case 1
                LUsuario.Text = ObjSelvoto.SobreNombre
                CNumUsuarioMaster.Text = ObjSelvoto.NumUsuario
                Select Case Request("opcion")
                    Case 41
                        Titulo.Text = "Baja de Usuarios"
                        hdnAccion.Value = "BAJA"
                    Case 44
                        Titulo.Text = "Consulta de Usuarios"
                    Case 42
                        Titulo.Text = "Modificacion de Usuarios"
                    Case 43
                        Titulo.Text = "Suspender o Activar Usuarios"
                        hdnAccion.Value = "SUSPENDERACTIVAR"
                End Select
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        Sql = ""
        ' Postbacks skip this block, so paging and row actions depend on the SQL saved in
        ' Session("Sql") by an earlier request.
        If Not Page.IsPostBack Then
            ' Single quotes in the term are doubled, so O'Neil becomes '%O''Neil%'. An empty term
            ' gives '%%', which matches every non-null value. Rows named 'BORRADO.' and rows with
            ' NumUsuario 0 or below are always excluded.
            Sql = "Select NumUsuario, Identificador, EstadoOper, SobreNombre, Nombre  From TUsuarios Where Nombre <> 'BORRADO.' and " & _
                  "(Identificador Like '%" + Replace(Session("CBusqueda2"), "'", "''") + "%' or " + _
                   "SobreNombre like '%" + Replace(Session("CBusqueda2"), "'", "''") + "%' or " + _
                   "Nombre like '%" + Replace(Session("CBusqueda2"), "'", "''") + "%') and " + _
                   "NumUsuario > 0 " & _
                  "Order by Nombre"
            Session("Sql") = Sql
            DoDataBind(Sql)

            ' Restores the last search term into the text box so that it matches the SQL being
            ' shown.
            If Session("CBusqueda2") <> "" Then
                CBusqueda2.Text = Session("CBusqueda2")
            End If
            ' Each key press in the search box calls the client function submitbuscar with the
            ' search button's id.
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarUsuario');")
        End If

        ' Avance holds "1" after a delete or suspend/activate, so the next load returns focus to
        ' the search box.
        If Avance.Value = "1" Then
            Javascript.SetFocusControl("CBusqueda2", Page)
        End If


    End Sub

    ''' <summary>
    ''' Opens a connection, fills the table "TUsuarios" with the given SQL, binds it to the grid,
    ''' then adds per-row client script and highlighting. Cell indexes refer to the grid's column
    ''' layout, not to the column order in the query.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        Dim AdaptadorDatos As SqlDataAdapter = Nothing
        Dim ds As DataSet = Nothing
        Dim objconexion As SqlConnection = Nothing
        Dim CadenaConexion As String = Application("Conexion")

        Try
            objconexion = New SqlConnection(CadenaConexion)
            objconexion.Open()
        Catch
            ' If the connection cannot be opened, Response.Redirect ends the request here, so the
            ' fill below is not reached.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            'IMPORTANT - Always use a try-catch when doing database cobmmands
            AdaptadorDatos = New SqlDataAdapter(Sql, objconexion)
            ds = New DataSet()
            AdaptadorDatos.Fill(ds, "TUsuarios")

            'bind the dataset to the right widget for display.
            DatosUsuario.DataSource = ds.Tables("TUsuarios").DefaultView
            DatosUsuario.DataBind()

            Dim j As Integer
            ' Items holds only the rows on the grid's current page, so attributes are added to
            ' those rows alone.
            For j = 0 To DatosUsuario.Items.Count - 1
                If Request("opcion") = 41 Then
                    ' For deletion, clicking cell 4 resets Avance to 0 and calls
                    ' cambio_identificador with the text of cell 5 and the CLocalizacion field,
                    ' whose value BajaUsuario later reads.
                    DatosUsuario.Items(j).Cells(4).Attributes("onclick") = "document.forma.Avance.value=0;cambio_identificador('','" & DatosUsuario.Items(j).Cells(5).Text & "',document.forma.CLocalizacion);"
                End If
                If Request("opcion") = 43 Then
                    DatosUsuario.Items(j).Cells(4).Attributes("onclick") = "document.forma.Avance.value=0"
                End If
                ' Rows whose second cell reads exactly "0" are painted red with white text.
                If DatosUsuario.Items(j).Cells(1).Text = "0" Then
                    DatosUsuario.Items(j).BackColor = Drawing.Color.Red
                    DatosUsuario.Items(j).ForeColor = Drawing.Color.White
                End If
            Next

        Catch
            ' Query or binding errors pass the SQL text along with the error description to the
            ' error page.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Runs whether the fill succeeded or not, so the connection is closed before the
            ' redirect completes.
            objconexion.Close()
            objconexion = Nothing
        End Try
    End Sub

    Private Sub DatosUsuario_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosUsuario.PageIndexChanged
        ' The new page index must be set before rebinding, because DataBind renders whichever page
        ' CurrentPageIndex names.
        DatosUsuario.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub DatosUsuario_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosUsuario.EditCommand

        ' This is a string comparison, not a numeric one: "15" passes, while "0" and an empty cell
        ' do not, so neither row number reaches an action.
        If e.Item.Cells(0).Text > "0" Then
            Select Case Request("opcion")
                Case 41
                    ' The row's number and name are copied into CNumUsuario and CNombre because
                    ' BajaUsuario and SuspenderActivar read those controls rather than taking
                    ' parameters.
                    CNumUsuario.Text = e.Item.Cells(0).Text
                    CNombre.Text = e.Item.Cells(3).Text
                    BajaUsuario()
                Case 44
                    Response.Redirect("/privivan/usuarios/consulta_usuario.aspx?NumUsuario=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case 42
                    Response.Redirect("/privivan/usuarios/modifica_usuario.aspx?NumUsuario=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case 43
                    CNumUsuario.Text = e.Item.Cells(0).Text
                    CNombre.Text = e.Item.Cells(3).Text
                    SuspenderActivar()
            End Select
        End If
    End Sub

    Private Sub BtnBuscarUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarUsuario.Click
        BuscarUsuario()
    End Sub

    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            ' Mode 2 of ObtenerIdentificador supplies the search term, which is then used by the
            ' same search as a typed entry.
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=0&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        BuscarUsuario()
    End Sub

    ''' <summary>
    ''' Stores the term in session, rebuilds the same filter used in Page_Load, saves it as
    ''' Session("Sql") and rebinds.
    ''' </summary>
    Protected Sub BuscarUsuario()
        Dim Sql As String = ""
        Session("CBusqueda2") = CBusqueda2.Text

        Sql = "Select NumUsuario, Identificador, EstadoOper, SobreNombre, Nombre From TUsuarios Where Nombre <> 'BORRADO.' and " & _
              "(Identificador like '%" + Replace(Session("CBusqueda2"), "'", "''") + "%' or " + _
               "SobreNombre Like '%" + Replace(Session("CBusqueda2"), "'", "''") + "%' or " + _
               "Nombre Like '%" + Replace(Session("CBusqueda2"), "'", "''") + "%') and " + _
               "NumUsuario > 0 " & _
              "Order by Nombre"
        Session("Sql") = Sql

        ' Resets to the first page so a smaller result set never leaves the grid on a page index
        ' past its last page.
        DatosUsuario.CurrentPageIndex = 0

        DoDataBind(Sql)
    End Sub

    ''' <summary>
    ''' Deletes a user inside one transaction using one SqlCommand, so parameters accumulate across
    ''' steps. It reads the name, deletes the TUsuarios row, moves the user's TIdentificadores rows
    ''' with TLocalizacionId 7 to the CLocalizacion value with NumProp 0, and writes a TBitacora
    ''' entry. Each failing step rolls back, closes the connection and redirects with its own err
    ''' code.
    ''' </summary>
    Protected Sub BajaUsuario()
        Dim Sql As String = ""
        Dim objconexion As SqlConnection = Nothing
        Dim objCommand As New SqlCommand()
        Dim Drdr As SqlDataReader = Nothing
        Dim AppTrans As SqlTransaction = Nothing
        Dim CadenaConexion As String = Application("Conexion")
        Dim nombre As String = ""
        Dim SobreNombre As String = ""
        Try
            objconexion = New SqlConnection(CadenaConexion)
            objconexion.Open()

            AppTrans = objconexion.BeginTransaction("BajaUsuario")
            objCommand.Connection = objconexion
            objCommand.Transaction = AppTrans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obtenemos el sobrenombre
        Try
            Sql = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @NumUsuario"
            ' Added once and kept on the command, @NumUsuario is reused by the delete, update and
            ' insert below.
            objCommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = Sql
            Drdr = objCommand.ExecuteReader()
            ' If no row exists, Read returns False and reading the field throws, which rolls back
            ' and reports err=164.
            Drdr.Read()
            nombre = Drdr("Nombre")
            SobreNombre = Drdr("SobreNombre")
            ' The reader must be closed before the same connection runs the next command.
            Drdr.Close()
        Catch
            If Not Drdr Is Nothing Then Drdr.Close()
            AppTrans.Rollback()
            objconexion.Close()
            Response.Redirect(Application("PaginaError") + "?err=164&ref=" + CNumUsuario.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        'Borramos el Registro de Usuarios
        Try
            Sql = "Delete From TUsuarios Where NumUsuario = @NumUsuario"
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = Sql
            objCommand.ExecuteNonQuery()
        Catch
            AppTrans.Rollback()
            objconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=201&ref=" + CNumUsuario.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        'BORRAR LAS ASIGNACIONES DE ESTE USUARIO
        Try
            Sql = "Update TIdentificadores set TLocalizacionId = @TLocalizacionId, NumProp = 0 Where NumProp = @NumUsuario and TLocalizacionId = 7"
            objCommand.Parameters.AddWithValue("@TLocalizacionId", CLocalizacion.Value)
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = Sql
            objCommand.ExecuteNonQuery()
        Catch
            AppTrans.Rollback()
            objconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=374&ref2=" + CLocalizacion.Value + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        'Insertamos la bitacora
        Try
            ' The name is cut to 43 characters before its quotes are doubled; with the
            ' 17-character "Baja de Usuario: " prefix, the text is at most 60 characters before
            ' doubling.
            Sql = "Insert Into TBitacora (NumUsuario, NumUsu, Descripcion) Values (@NumUsuarioMaster, @NumUsuario, 'Baja de Usuario: " & Replace(Left(nombre, 43), "'", "''") & "')"
            objCommand.Parameters.AddWithValue("@NumUsuarioMaster", CNumUsuarioMaster.Text)
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = Sql
            objCommand.ExecuteNonQuery()
        Catch
            AppTrans.Rollback()
            objconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=Baja de Usuario: " + nombre + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Only this commit makes the delete, reassignment and log entry permanent together;
            ' the Finally block then rebinds the grid from the saved SQL.
            AppTrans.Commit()
        Catch
            AppTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=224&ref=" + CNumUsuario.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            objconexion.Close()
            objconexion = Nothing
            DoDataBind(Session("sql"))
        End Try
        ' The hidden value is rendered as "1", and Page_Load checks it on the next request.
        Avance.Value = "1"
    End Sub

    ''' <summary>
    ''' Toggles a user's EstadoOper and logs the change in one batch within a transaction. The batch
    ''' reads the old state first, so the log text reflects the state before the update.
    ''' </summary>
    Protected Sub SuspenderActivar()
        Dim Sql As String = ""
        Dim objconexion As SqlConnection = Nothing
        Dim objCommand As New SqlCommand()
        Dim Drdr As SqlDataReader = Nothing
        Dim AppTrans As SqlTransaction = Nothing
        Dim CadenaConexion As String = Application("Conexion")
        Dim EstadoOper As String = ""
        Dim SobreNombre As String = ""
        Dim Codigo As Integer

        Try
            objconexion = New SqlConnection(CadenaConexion)
            objconexion.Open()

            AppTrans = objconexion.BeginTransaction("suspenderUsuario")
            objCommand.Connection = objconexion
            objCommand.Transaction = AppTrans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Any non-zero state becomes 0 and 0 becomes 1. For example, an old state of 1 is updated
        ' to 0 and logged with the suspension text, while an old state of 0 becomes 1 and is
        ' logged as an activation.
        Sql = "Declare @NumUsuario int, @EstadoOper int " & _
              "Set @NumUsuario = @pNumUsuario " & _
              "Select @EstadoOper = EstadoOper From TUsuarios Where NumUsuario = @NumUsuario " & _
              "Update TUsuarios Set EstadoOper = CASE WHEN EstadoOper = 0 THEN 1 ELSE 0 END Where NumUsuario = @NumUsuario " & _
              "Insert Into TBitacora (NumUsuario, NumUsu, Descripcion) Values (@NumUsuarioMaster, @NumUsuario, CASE WHEN @EstadoOper = 1 THEN 'Susp de usaurio:' ELSE 'Activar de Usuario:' END + '" & Replace(Left(CNombre.Text, 41), "'", "''") & "')"

        Try
            ' @pNumUsuario feeds the batch's local @NumUsuario; @NumUsuarioMaster is the operator
            ' number shown on the page.
            objCommand.Parameters.AddWithValue("@pNumUsuario", CNumUsuario.Text)
            objCommand.Parameters.AddWithValue("@NumUsuarioMaster", CNumUsuarioMaster.Text)
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = Sql
            objCommand.ExecuteNonQuery()
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            AppTrans.Rollback()
            objconexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + Codigo.ToString + "&ref=" + CNumUsuario.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Commits the toggle and log together; the Finally block closes the connection and
            ' rebinds the grid so the new state is shown.
            AppTrans.Commit()
        Catch
            AppTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + (Codigo + 2).ToString + "&ref=" + QuitarCambioDeLinea(Err.Description, ""))
        Finally
            objconexion.Close()
            objconexion = Nothing
            DoDataBind(Session("Sql"))
        End Try
        Avance.Value = "1"
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
            ' Passes idenvalidar on to the new-user page.
            Response.Redirect("/privivan/usuarios/alta_usuario.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

End Class
