Imports System.Web.UI.WebControls

Partial Class entradas_salidas
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page_Init only calls InitializeComponent, which is empty, so it sets nothing up.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


#End Region

    ''' <summary>
    ''' Page_Load runs on every request, postbacks included. It refreshes the session identifiers
    ''' and checks the product-handling privilege each time. Only on the first load does it fill the
    ''' product labels, the station number and the first display list.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' ObtenerIdentificador receives the current session id, the previous idenvalidar and
            ' the idenvalidar2 value from the request. Its result is stored back into session, so
            ' the next request starts from the updated value.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            ' The hidden field carries the identifier to the browser, and BtnGuardar_Click appends
            ' it to the redirect back to the product list.
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            ' A failure while building the identifiers goes to the error page with code 1100. Line
            ' breaks are stripped from the message so it fits in the query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' adaptador is a copy of IDSession; the workstation query below matches it against
            ' TEstacionesTrabajo.Identificador.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The product key is read from the request on every load, so the save and list handlers
        ' use the value passed to the page.
        CProducto.Text = Request("Producto")
        Dim Permiso As New ClassSelvoto
        Dim TipoPer As Integer
        ' Permiso returns a code for the ManejoProductos privilege. Only code 1 lets the page go
        ' on, and in that case SobreNombre and NumUsuario are read from the same object.
        TipoPer = Permiso.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), Enumeraciones.Privilegio.ManejoProductos)
        Select Case TipoPer
            Case 0
                'No Definido
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' Codes -1 and 2 leave three message lines in session and redirect to selvoto.aspx
            ' with mensaje=1.
            Case -1
                'Ningun Privilegio
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Manejo de Productos"
                Session("mensaje3") = "Opcion: Manejo de Productos"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
            Case 1
                'Administrador
                LUsuario.Text = Permiso.SobreNombre
                ' CNumUsuario holds the user number that BtnGuardar_Click writes into
                ' TEntradasSalidas.
                CNumUsuario.Text = CStr(Permiso.NumUsuario)
            Case 2
                'Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
        End Select
        ' The database reads are skipped on postback, so labels, CNumEs and the first list keep
        ' the values set on the first load.
        If Not Page.IsPostBack Then
            Dim Cmd As SqlClient.SqlCommand
            Dim Cnn As SqlClient.SqlConnection = Nothing
            Cmd = New SqlClient.SqlCommand
            Dim RdSql As SqlClient.SqlDataReader = Nothing
            Dim Sqlst As String = ""
            Dim CadenaConexion As String = CStr(Application("Conexion"))

            Try
                Cnn = New SqlClient.SqlConnection(CadenaConexion)
                Cnn.Open()
                ' One connection and one command serve all three queries below; parameters are
                ' cleared before each one.
                Cmd.Connection = Cnn
            Catch
                ' If the connection cannot be opened, the error page receives the database and
                ' server names from Application.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Obteniendo Informacion del Producto
            Try
                Sqlst = "Select Producto, Codigo, Descripcion, Precio, PrecioFact, Disponibles From TProductos Where Producto= @Producto"
                Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Cmd.CommandText = Sqlst
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Producto", CProducto.Text)
                RdSql = Cmd.ExecuteReader
                ' The result of Read is not checked. If no product matches, reading Codigo throws,
                ' and the catch reports error 171 saying the product was probably deleted.
                RdSql.Read()
                LCodigo.Text = Trim(CStr(RdSql("Codigo")))
                LDescripcion.Text = Trim(CStr(RdSql("Descripcion")))
                LPrecio.Text = Trim(CStr(RdSql("Precio")))
                LPrecioFact.Text = Trim(CStr(RdSql("PrecioFact")))
                LDisponibles.Text = Trim(CStr(RdSql("Disponibles")))
                RdSql.Close()
            Catch
                Cnn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=171&ref=Producto: " + CProducto.Text + "&ref2=Probablemente haya sido Borrado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
            End Try

            'Obteniendo Estacion de trabajo
            Try
                ' The station is found through the workstation whose Identificador equals
                ' adaptador. The nested select compares with =, so it must return at most one
                ' NumEs.
                Sqlst = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Cmd.CommandText = Sqlst
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                RdSql = Cmd.ExecuteReader
                RdSql.Read()
                CNumEs.Text = CStr(RdSql("NumEs"))
                RdSql.Close()
            Catch
                Cnn.Close()
                ' If no station row is found, reading NumEs throws and the user is sent to
                ' register the workstation.
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            End Try

            'Buscando Items
            Try
                Dim Item As ListItem
                ' The "Almacen Gral" item, value -1, is inserted after DataBind because binding
                ' replaces the list items. The selection handler treats a value of 0 or less as
                ' this general store.
                Item = New ListItem("Almacen Gral", "-1")
                ' Only displays of this station that have a stock row for this product are listed,
                ' joining on both display number and station.
                Sqlst = "Select TExhibidoresProductos.NumExhibidorProductos, TExhibidoresProductos.Descripcion From TExhibidoresProductos, TExistenciasProductos " & _
                        "Where 	TExhibidoresProductos.NumExhibidorProductos = TExistenciasProductos.NumExhibidorProductos " & _
                        "and TExhibidoresProductos.NumEs = TExistenciasProductos.NumEs " & _
                        "and TExhibidoresProductos.NumEs = @NumEs and TExistenciasProductos.Producto = @Producto"
                Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Cmd.CommandText = Sqlst
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Cmd.Parameters.AddWithValue("@Producto", CProducto.Text)
                RdSql = Cmd.ExecuteReader
                CNumExhibidorProductos1.DataSource = RdSql
                CNumExhibidorProductos1.DataBind()
                CNumExhibidorProductos1.Items.Insert(0, Item)
                RdSql.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Producto: " + CProducto.Text + "&ref2=Probablemente haya sido Borrado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
            Finally
                ' The Finally closes the connection used by all three queries, whether or not they
                ' succeeded.
                Cnn.Close()
                Cnn = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' BtnGuardar_Click records one stock movement inside a single transaction. It locks and reads
    ''' Disponibles, validates the quantity, inserts the movement with stock before and after,
    ''' writes the new stock and commits. It then returns to the product list.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        Dim CadenaConexion As String = CStr(Application("Conexion"))
        Dim Cmd As SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = Nothing
        Dim Sqlst As String
        Dim Rdsql As SqlClient.SqlDataReader = Nothing
        Dim InventarioActual, InventarioNuevo As Double
        Dim Tr As SqlClient.SqlTransaction = Nothing

        Cmd = New SqlClient.SqlCommand
        Sqlst = ""

        Try
            Cnn = New SqlClient.SqlConnection(CadenaConexion)
            Cnn.Open()
            ' The transaction is attached to the command, so the locked read, the insert and the
            ' update all run inside it and take effect together at commit.
            Tr = Cnn.BeginTransaction
            Cmd.Connection = Cnn
            Cmd.Transaction = Tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obteniendo Informacion del Producto
        Try
            ' UPDLOCK holds the product row until the transaction ends, so a concurrent save
            ' cannot read the same Disponibles before this one writes.
            Sqlst = "Select Disponibles From TProductos WITH (UPDLOCK) Where Producto = @Producto"
            Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Cmd.CommandText = Sqlst
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Producto", CProducto.Text)
            Rdsql = Cmd.ExecuteReader
            Rdsql.Read()
            InventarioActual = CDbl(Rdsql("Disponibles"))
            Rdsql.Close()
        Catch
            Tr.Rollback()
            Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
        End Try

        'Calculando
        Dim RBTipoMov As String = RadioTipoMov.SelectedItem.Value.ToString
        Dim Cantidad As Double
        ' The quantity must parse as a Double, and an exit may not exceed the locked stock. On
        ' failure the transaction is rolled back and the validator is marked invalid, so the page
        ' redisplays. Example: with Disponibles 10, an exit of 12 is rejected and an exit of 10
        ' leaves 0.
        If Not Double.TryParse(CCantidad.Text, Cantidad) OrElse (RBTipoMov = "2" AndAlso Cantidad > InventarioActual) Then
            Tr.Rollback()
            Cnn.Close()
            VCantidad.IsValid = False
            Exit Sub
        End If
        ' Example: with stock 10, an entry of 5 gives 15 and an exit of 4 gives 6. Any other type
        ' value leaves InventarioNuevo at 0.
        Select Case RBTipoMov
            Case "1"    'Entradas

                InventarioNuevo = InventarioActual + CDbl(CCantidad.Text)

            Case "2"  'Salidas

                InventarioNuevo = InventarioActual - CDbl(CCantidad.Text)

        End Select

        Try
            Sqlst = "Insert Into TEntradasSalidas (Producto, Cantidad, InventarioInicial, InventarioFinal, NumUsuario, TipoEntradaSalida, Descripcion) " & _
                    "Values (@Producto, @Cantidad, @InventarioInicial, @InventarioFinal, @NumUsuario, @TipoEntradaSalida, @Descripcion)"
            Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Cmd.CommandText = Sqlst
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Producto", CProducto.Text)
            ' Cantidad is sent as the typed text, while the initial and final stock are sent as
            ' computed Doubles.
            Cmd.Parameters.AddWithValue("@Cantidad", CCantidad.Text)
            Cmd.Parameters.AddWithValue("@InventarioInicial", InventarioActual)
            Cmd.Parameters.AddWithValue("@InventarioFinal", InventarioNuevo)
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@TipoEntradaSalida", RadioTipoMov.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Cmd.ExecuteNonQuery()
        Catch
            Tr.Rollback()
            Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
        End Try

        Try
            ' The update writes the computed total rather than an increment. It depends on the
            ' UPDLOCK read earlier in the same transaction.
            Sqlst = "Update TProductos Set Disponibles = @Disponibles Where Producto = @Producto"
            Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Cmd.CommandText = Sqlst
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Disponibles", InventarioNuevo)
            Cmd.Parameters.AddWithValue("@Producto", CProducto.Text)
            Cmd.ExecuteNonQuery()
        Catch
            Tr.Rollback()
            Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
        End Try

        Try
            Tr.Commit()
        Catch
            ' A failed commit is rolled back and reported, and the Finally closes the connection
            ' in both cases.
            Tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try
        ' The list URL carries idenvalidar, so the next page can continue the identifier chain
        ' started in Page_Load.
        Response.Redirect("/privivan/gasolinera/administracion/productos/listar_productos.aspx?idenvalidar=" & idenvalidar.Value)

    End Sub

    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
        ' Leaving goes back to the product list without touching the database.
        Response.Redirect("/privivan/gasolinera/administracion/productos/listar_productos.aspx")
    End Sub

    ''' <summary>
    ''' The range bounds of VCantidad follow the movement type. Entries allow 0 up to
    ''' 99999999999999, and exits allow 0 up to the stock shown in LDisponibles on the first load.
    ''' </summary>
    Private Sub RadioTipoMov_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTipoMov.SelectedIndexChanged

        Dim RBTipoMov As String = RadioTipoMov.SelectedItem.Value.ToString
        Select Case RBTipoMov
            Case "1"    'Entradas
                VCantidad.MinimumValue = CStr(0)
                VCantidad.MaximumValue = CStr(99999999999999)
            Case "2"    'Salidas
                VCantidad.MinimumValue = CStr(0)
                VCantidad.MaximumValue = LDisponibles.Text
        End Select

    End Sub

    ''' <summary>
    ''' Choosing a real display fills and shows the second list with the station's other displays.
    ''' Choosing the general store hides lists and quantity boxes 2 through 6.
    ''' </summary>
    Private Sub CNumExhibidorProductos1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumExhibidorProductos1.SelectedIndexChanged
        ' The value is either -1 for the general store or a display number from
        ' TExhibidoresProductos.
        If CInt(CNumExhibidorProductos1.SelectedItem.Value) > 0 Then
            Dim Cmd As SqlClient.SqlCommand
            Dim Cnn As SqlClient.SqlConnection = Nothing
            Dim Rd As SqlClient.SqlDataReader = Nothing
            Cmd = New SqlClient.SqlCommand
            Dim Sqlst As String = ""
            Dim CadenaConexion As String = CStr(Application("Conexion"))

            Try
                Cnn = New SqlClient.SqlConnection(CadenaConexion)
                Cnn.Open()
                Cmd.Connection = Cnn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Buscando Items Restantes
            Try
                Dim Item As ListItem
                Item = New ListItem("Almacen Gral", "-1")
                ' Unlike the first list, this one does not require stock for the product: it lists
                ' every display of the station except the chosen one. NOT IN gets a single
                ' parameter, so exactly one value is excluded.
                Sqlst = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos " & _
                        "Where NumEs = @NumEs and NumExhibidorProductos not in (@NumExhibidorProductos)"
                Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Cmd.CommandText = Sqlst
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Cmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos1.SelectedItem.Value.ToString)
                Rd = Cmd.ExecuteReader
                CNumExhibidorProductos2.DataSource = Rd
                CNumExhibidorProductos2.DataBind()
                ' The general-store item goes back to index 0 after binding, as in the first list.
                CNumExhibidorProductos2.Items.Insert(0, Item)
                CNumExhibidorProductos2.Visible = True
                Rd.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=171&ref=Producto: " + CProducto.Text + "&ref2=Probablemente haya sido Borrado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sqlst))
            Finally
                ' The connection is closed here whether the query succeeded or the error redirect
                ' was taken.
                Cnn.Close()
                Cnn = Nothing
            End Try
        Else
            CNumExhibidorProductos2.Visible = False
            CNumExhibidorProductos3.Visible = False
            CNumExhibidorProductos4.Visible = False
            CNumExhibidorProductos5.Visible = False
            CNumExhibidorProductos6.Visible = False

            CCantidad2.Visible = False
            CCantidad3.Visible = False
            CCantidad4.Visible = False
            CCantidad5.Visible = False
            CCantidad6.Visible = False
        End If
    End Sub
End Class
