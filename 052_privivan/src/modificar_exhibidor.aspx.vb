Imports System.Data.SqlClient

Partial Public Class exhibidor_productos
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Runs during page Init and calls InitializeComponent, whose body is empty, so this step sets
    ''' up nothing on the page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modigique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' On every request this resolves the caller's identifier and checks permission 91 before
    ''' anything else runs. Only on the first GET does it load the exhibitor named by the query
    ''' string, the station list and the two product lists. On postback all of that is skipped, so
    ''' BtnAceptar_Click works with whatever the controls hold from the posted form.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Session("CadenaLID") is derived from the client's remote address and is stored
            ' before the identifier check on the next line.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            'Validando que la página no sea robada de otro Usuario
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copies the validated identifier into the idenvalidar control so it is written into
            ' the rendered page.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while identifying the session sends the user to the configured error
            ' page with code 1100. Response.Redirect ends the request, so the permission check
            ' below never runs.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Validando el Monitoreo
        Dim objSelvoto As New ClassSelvoto
        ' Permiso returns 0 on error, -1 when permission 91 is missing, 1 to continue and 2 when
        ' the user is suspended. Any other value matches no case, so the page carries on with
        ' LUsuario and CNumUsuario left unset.
        Select Case objSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91) 'Validación de monitoreo
            Case 0 'Hubo error
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' The mensaje1 to mensaje4 session values are shown by the configuration page that the
            ' mensaje=1 redirect leads to.
            Case -1 'No tiene Permiso
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Exhibidores de Productos"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1 'Puede Continuar Normalmente
                LUsuario.Text = objSelvoto.SobreNombre
                ' CNumUsuario is what BtnAceptar_Click writes into the TBitacora log row, so the
                ' log entry depends on this permission check having reached case 1.
                CNumUsuario.Text = objSelvoto.NumUsuario
            Case 2 'El Usuario está suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        If Not Page.IsPostBack Then
            ' The original keys are kept apart from the editable fields. The UPDATE in
            ' BtnAceptar_Click finds the row with them, which lets the user change the exhibitor
            ' number and the station themselves.
            CNumEsAnt.Text = Request("NumEs")
            CNumExhibidorProductosAnt.Text = Request("NumExhibidorProductos")
            Dim objConnection As SqlConnection = Nothing
            Dim objCommand As New SqlCommand
            Dim objDataReader As SqlDataReader = Nothing
            Dim strsql As String = ""
            Dim strConexion As String = Application("Conexion")

            'Se abre la conexión
            Try
                objConnection = New SqlConnection(strConexion)
                objConnection.Open()
                objCommand.Connection = objConnection
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            'Estaciones
            Try
                ' Stations with NumEs of zero or less are left out, and the list is sorted by
                ' Siglas. The selected station of the record is picked from this list further
                ' down.
                strsql = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.CommandText = strsql
                objDataReader = objCommand.ExecuteReader()
                CNumEs.DataSource = objDataReader
                CNumEs.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            Finally
                ' The reader must be closed before the shared objCommand runs its next query on
                ' this same connection, because a SqlConnection allows one open reader by default.
                If objDataReader IsNot Nothing Then objDataReader.Close()
            End Try
            'Exhibidores
            Try
                strsql = "Select NumExhibidorProductos, Descripcion, NumEs  From TExhibidoresProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs"
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.CommandText = strsql
                objCommand.Parameters.Clear()
                objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductosAnt.Text)
                objCommand.Parameters.AddWithValue("@NumEs", CNumEsAnt.Text)
                objDataReader = objCommand.ExecuteReader()
                ' The return value of Read is not checked. If no row matches the two keys, the
                ' Item access throws and the Catch sends the user to the error page.
                objDataReader.Read()
                CNumExhibidorProductos.Text = objDataReader.Item("NumExhibidorProductos")
                CDescripcion.Text = Trim(objDataReader.Item("Descripcion"))
                ' Selects the record's station in the dropdown. The two product queries below take
                ' their station from this selection rather than from CNumEsAnt.
                CNumEs.SelectedIndex = CNumEs.Items.IndexOf(CNumEs.Items.FindByValue(objDataReader.Item("NumEs")))
            Catch
                objConnection.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            Finally
                objDataReader.Close()
            End Try

            'Productos Asignadas
            Try
                ' Assigned products are those with a row in TExistenciasProductos for this
                ' exhibitor and station, and they are sorted by description.
                strsql = "Select Producto, Descripcion From TProductos Where Producto in (Select Producto From TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs) Order By Descripcion"
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.CommandText = strsql
                objCommand.Parameters.Clear()
                objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                objDataReader = objCommand.ExecuteReader()
                ProductosAut.DataValueField = "Producto"
                ProductosAut.DataTextField = "Descripcion"
                ProductosAut.DataSource = objDataReader
                ProductosAut.DataBind()
            Catch
                objConnection.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            Finally
                objDataReader.Close()
            End Try

            'Productos Disponibles
            Try
                ' Available products are limited to Tipo 0 with Producto > 0 and exclude those
                ' already assigned. So a product never appears in both ProductosAut and
                ' ProductosDisp.
                strsql = "Select Producto, Descripcion From TProductos Where Tipo = 0 and Producto > 0 and Producto not in (Select Producto From TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs) Order By Descripcion"
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.CommandText = strsql
                objCommand.Parameters.Clear()
                objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                objDataReader = objCommand.ExecuteReader()
                ProductosDisp.DataValueField = "Producto"
                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataSource = objDataReader
                ProductosDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            Finally
                objDataReader.Close()
                ' The connection is closed only in this last Finally. The earlier Catch blocks
                ' close it themselves before redirecting.
                objConnection.Close()
                objConnection = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the edit in one transaction on one connection. It updates the exhibitor row, re-keys
    ''' its product rows if the key changed, inserts newly selected products and deletes deselected
    ''' ones. It then writes a TBitacora entry and commits. Each failing step rolls back, closes the
    ''' connection and redirects to the error page, so nothing before the commit persists on
    ''' failure.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim objConnection As SqlConnection = Nothing
        Dim objCommand As New SqlCommand
        Dim i As Int32
        Dim arrProductSelec As Array
        Dim strAux As String
        Dim objDataReader As SqlDataReader = Nothing
        Dim strsql As String = ""
        Dim strCadena As String
        Dim strParametros As String
        Dim strConexion As String = Application("Conexion")
        Dim objTran As SqlTransaction = Nothing

        'Se abre la conexión
        Try
            objConnection = New SqlConnection(strConexion)
            objConnection.Open()
            objTran = objConnection.BeginTransaction()
            objCommand.Connection = objConnection
            objCommand.Transaction = objTran
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The SET may change the key columns themselves. The WHERE uses the original values
            ' saved by Page_Load on first load.
            strsql = "Update TExhibidoresProductos Set NumExhibidorProductos = @NumExhibidorProductos, Descripcion = @Descripcion, NumEs = @NumEs Where NumExhibidorProductos = @NumExhibidorProductosAnt and NumEs = @NumEsAnt"
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = strsql
            objCommand.Parameters.Clear()
            objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
            objCommand.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            objCommand.Parameters.AddWithValue("@NumExhibidorProductosAnt", CNumExhibidorProductosAnt.Text)
            objCommand.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
            objCommand.ExecuteNonQuery()
        Catch
            objTran.Rollback()
            objConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        End Try
        ' When either key changed, the product rows are moved to the new key before the sync
        ' below, which looks them up by the new key. For example, with old exhibitor 3 at station
        ' 5 and new exhibitor 4 at station 5, rows keyed (3,5) become (4,5).
        If CInt(CNumExhibidorProductosAnt.Text) <> CInt(CNumExhibidorProductos.Text) OrElse CInt(CNumEsAnt.Text) <> CInt(CNumEs.SelectedItem.Value) Then
            Try
                strsql = "Update TExistenciasProductos Set NumExhibidorProductos = @NumExhibidorProductos,NumEs = @NumEs Where NumExhibidorProductos = @NumExhibidorProductosAnt and NumEs = @NumEsAnt"
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.CommandText = strsql
                objCommand.Parameters.Clear()
                objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                objCommand.Parameters.AddWithValue("@NumExhibidorProductosAnt", CNumExhibidorProductosAnt.Text)
                objCommand.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                objCommand.ExecuteNonQuery()
            Catch
                objTran.Rollback()
                objConnection.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            End Try
        End If
        strCadena = ""
        strAux = ""
        ' A list posted with several selected entries arrives as one comma-joined string, for
        ' example "7,12", which Split turns into {"7","12"}. No selection yields a zero-length
        ' array, and that sends control to the delete-all branch below.
        If Request("ProductosAut") <> "" Then
            arrProductSelec = Split(Request("ProductosAut"), ",")
        Else
            arrProductSelec = Array.CreateInstance(GetType(System.Int32), 0)
        End If
        strsql = "Select Producto From TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs"
        objCommand.CommandTimeout = TimeOutCommand
        objCommand.CommandText = strsql
        objCommand.Parameters.Clear()
        objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
        objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
        ' Builds strAux as each currently stored product code followed by a comma, for example
        ' "7,9,". GetInt16 requires the Producto column to be a 16-bit integer.
        objDataReader = objCommand.ExecuteReader()
        While objDataReader.Read
            strAux = strAux & objDataReader.GetInt16(0).ToString & ","
        End While
        objDataReader.Close()

        If arrProductSelec.Length <> 0 Then
            For i = 0 To arrProductSelec.Length - 1
                ' Wrapping both sides in commas gives whole-code matches. With strAux "7,9,", the
                ' search text is ",7,9,", so ",9," is found and skipped, while ",12," and ",1,"
                ' are not found and get inserted.
                If InStr("," & strAux, "," & arrProductSelec.GetValue(i).ToString & ",") = 0 Then
                    Try
                        objCommand.CommandTimeout = TimeOutCommand
                        objCommand.CommandText = "Insert Into TExistenciasProductos (NumExhibidorProductos, Producto, NumEs) Values (@NumExhibidorProductos, @Producto, @NumEs)"
                        objCommand.Parameters.Clear()
                        objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                        objCommand.Parameters.AddWithValue("@Producto", arrProductSelec.GetValue(i).ToString)
                        objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                        objCommand.ExecuteNonQuery()
                    Catch
                        objTran.Rollback()
                        objConnection.Close()
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & arrProductSelec.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
                    End Try
                End If
                If strCadena <> "" Then
                    strCadena = strCadena & ","
                End If
                strCadena = strCadena & arrProductSelec.GetValue(i).ToString
            Next
        End If
        ' An empty selection removes every product row of this exhibitor at the selected station.
        If arrProductSelec.Length = 0 Then
            Try
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.CommandText = "Delete TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs"
                objCommand.Parameters.Clear()
                objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                objCommand.ExecuteNonQuery()
            Catch
                objTran.Rollback()
                objConnection.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            End Try
        Else
            Try
                objCommand.CommandTimeout = TimeOutCommand
                objCommand.Parameters.Clear()
                objCommand.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                objCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                strParametros = ""
                ' Adds one parameter per selected product, so a selection of 7 and 12 gives
                ' "Producto Not In (@Producto0,@Producto1)". This deletes only the rows the user
                ' deselected, and the codes are never placed in the SQL text.
                For i = 0 To arrProductSelec.Length - 1
                    If strParametros <> "" Then
                        strParametros = strParametros & ","
                    End If
                    strParametros = strParametros & "@Producto" & i
                    objCommand.Parameters.AddWithValue("@Producto" & i, arrProductSelec.GetValue(i).ToString)
                Next
                objCommand.CommandText = "Delete TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and Producto Not In (" & strParametros & ") and NumEs = @NumEs"
                objCommand.ExecuteNonQuery()
            Catch
                objTran.Rollback()
                objConnection.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & strCadena & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
            End Try
        End If
        objDataReader.Close()

        Try
            ' Logs the change under the user number taken from the permission check. A failure
            ' here rolls back the exhibitor changes as well.
            strsql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            objCommand.CommandTimeout = TimeOutCommand
            objCommand.CommandText = strsql
            objCommand.Parameters.Clear()
            objCommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            objCommand.Parameters.AddWithValue("@Descripcion", "Modif de Exhibidor: " & CNumExhibidorProductos.Text)
            objCommand.ExecuteNonQuery()
        Catch
            objTran.Rollback()
            objConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Modificar Exhibidor: " & CNumExhibidorProductos.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        End Try

        Try
            ' The commit is the only point where the writes above become permanent. The Finally
            ' closes the connection whether the commit succeeds or not.
            objTran.Commit()
        Catch
            objTran.Rollback()
            Response.Redirect(Application("PaginaError") & "?err=145&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        Finally
            objConnection.Close()
            objConnection = Nothing
        End Try
        ' Runs only after a successful commit and returns the user to the exhibitor list.
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx")

    End Sub

    ''' <summary>
    ''' Returns to the exhibitor list without opening a connection, so the edited values are
    ''' discarded.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx")
    End Sub


End Class
