Imports System
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Partial Class entrada_salida_exhibidor2
    Inherits System.Web.UI.Page


#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Page_Load on every request; InitializeComponent has an empty body, so this
    ''' handler only keeps the designer hook in place.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Checks security on every request, including postbacks. Only on the first request does it
    ''' load the exhibitor header, the product list and both stock figures, and set the quantity
    ''' validator's range.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Toma las variables principales de seguridad enviadas por el menú.
        Try
            ' CadenaLID is derived from the client's remote address. idenvalidar is refreshed from
            ' the session value and the request's idenvalidar2. It is then written into the page's
            ' idenvalidar control so the value goes back with each postback.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)

            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Response.Redirect(url) ends the response, so nothing after a failed step runs. Every
            ' Catch in this page relies on this to stop processing, which is why the Try blocks
            ' can simply follow one another.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Seguridad As New ClassSelvoto

        ' Permiso returns a status code, and only 0, -1, 1 and 2 are handled. Any other value
        ' falls through with no redirect and leaves LUsuario and CNumUsuario empty.
        Select Case Seguridad.Permiso(Application("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos)
            Case 0 'Error al Verificar Permisos
                ' A failure while checking permissions sends the database and server names from
                ' Application state to the error page.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'El usuario no Tiene Privilegios o los Datos están Incompletos
                ' Cases -1 and 2 differ only in the four session messages. Both redirect to the
                ' same page with mensaje=1, which is expected to display these messages.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Entrada Salida de Productos"
                Session("mensaje3") = "Opcion: Manejo de Productos"
                Session("mensaje4") = ""

                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1 'Acceso Permitido
                LUsuario.Text = Seguridad.SobreNombre
                ' CNumUsuario keeps the user number through postbacks. BtnAceptar_Click uses it as
                ' @NumUsuario in the movement record.
                CNumUsuario.Text = Seguridad.NumUsuario
            Case 2 'Usuario Suspendido.
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""

                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' On postback the controls keep their values through view state, so the database is read
        ' again only from CProducto_SelectedIndexChanged. The NumEs and NumExhibidorProductos
        ' request values become the key for every later query, including those in
        ' BtnAceptar_Click.
        If Not Page.IsPostBack Then
            CNumEs.Text = Request("NumEs")
            CNumExhibidorProductos.Text = Request("NumExhibidorProductos")

            Dim dbsqlstr As String

            Dim dbconn As SqlConnection = Nothing
            ' A single command object is reused for all four queries. Its parameters are cleared
            ' each time because the same names recur with different sets.
            Dim dbcmd As New SqlCommand
            Dim dbread As SqlDataReader = Nothing
            Dim dbsql As String = ""

            Dim dbcadena As String = CStr(Application("Conexion"))

            Try
                dbconn = New SqlConnection(dbcadena) ' Creamos la conexión a la base de datos
                dbconn.Open()
                dbcmd.Connection = dbconn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' The subselects return the station's Siglas under the column name NumEs and the
                ' zone description. The zone is matched on both zone number and station, because
                ' zone numbers are only looked up within a station.
                dbsql = "Select NumExhibidorProductos, Descripcion, " & _
                        "NumEs=(Select Siglas From TEstaciones Where NumEs = TExhibidoresProductos.NumEs), " & _
                        "ZonaGasolinera=(Select Descripcion From TZonasGasolinera Where NumZonaGasolinera = TExhibidoresProductos.NumZonaGasolinera and NumEs = TExhibidoresProductos.NumEs) " & _
                        "From TExhibidoresProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs"
                dbcmd.Parameters.Clear()
                dbcmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dbcmd.CommandTimeout = Variables.TimeOutCommand
                dbcmd.CommandText = dbsql
                dbread = dbcmd.ExecuteReader
                ' Only the first row is used. If no row matches, reading a column throws, and the
                ' Catch redirects to the error page.
                dbread.Read()
                LNumExhibidorProductos.Text = dbread("NumExhibidorProductos")
                LDescripcion.Text = Trim(dbread("Descripcion"))
                ' Appending "" turns a NULL zone, which occurs when no zone matches the subselect,
                ' into an empty string instead of failing the assignment.
                LZonaGasolinera.Text = dbread("ZonaGasolinera") & ""
                LNumEs.Text = dbread("NumEs")
            Catch
                dbconn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
            Finally
                dbread.Close()
            End Try

            Try
                ' The list offers only products that already have a stock row for this exhibitor
                ' and station, ordered by description. Each item's value is the product code and
                ' its text is the description.
                dbsql = "Select Producto, Descripcion From TProductos " & _
                        "Where Producto in (Select Producto From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs) " & _
                        "Order By Descripcion "
                dbcmd.Parameters.Clear()
                dbcmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dbcmd.CommandTimeout = Variables.TimeOutCommand
                dbcmd.CommandText = dbsql
                dbread = dbcmd.ExecuteReader
                CProducto.DataValueField = "Producto"
                CProducto.DataTextField = "Descripcion"
                CProducto.DataSource = dbread
                CProducto.DataBind()
            Catch
                dbconn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
            Finally
                dbread.Close()
            End Try

            Try
                ' After DataBind the first item is selected, so the initial stock shown belongs to
                ' the first product in description order. If the list is empty, SelectedItem is
                ' Nothing and the Catch redirects.
                dbsql = "Select Disponibles From TProductos Where Producto = @Producto"
                dbcmd.Parameters.Clear()
                dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
                dbcmd.CommandTimeout = Variables.TimeOutCommand
                dbcmd.CommandText = dbsql
                dbread = dbcmd.ExecuteReader
                dbread.Read()
                LProducto.Text = CProducto.SelectedItem.Text
                LDisponiblesAlmacen.Text = dbread("Disponibles")
            Catch
                dbconn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
            Finally
                dbread.Close()
            End Try

            Try
                ' This reads the exhibitor's stock of the same product. It must use the same three
                ' keys that BtnAceptar_Click later locks and updates.
                dbsql = "Select Existencia From TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs and Producto = @Producto"
                dbcmd.Parameters.Clear()
                dbcmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
                dbcmd.CommandTimeout = Variables.TimeOutCommand
                dbcmd.CommandText = dbsql
                dbread = dbcmd.ExecuteReader
                dbread.Read()
                LProducto.Text = CProducto.SelectedItem.Text
                LDisponiblesExhibidor.Text = dbread("Existencia")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
            Finally
                dbread.Close()
                ' This last block's Finally closes the connection for the whole sequence, because
                ' the earlier blocks only close their readers.
                dbconn.Close()
                dbconn = Nothing
            End Try


            VCantidad.MinimumValue = 0
            ' The maximum is taken from warehouse stock whatever movement type is selected. The
            ' two SelectedIndexChanged handlers reset it according to the type.
            VCantidad.MaximumValue = LDisponiblesAlmacen.Text
        End If
    End Sub

    ''' <summary>
    ''' Applies one stock movement in a single transaction. It locks and reads both stock values,
    ''' revalidates the quantity against them, inserts a TMovs row, updates the warehouse and
    ''' exhibitor stock, commits, and returns to the exhibitor list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim dbsqlstr As String
        Dim dbconn As SqlConnection = Nothing
        Dim dbcmd As New SqlCommand
        Dim dbread As SqlDataReader = Nothing
        Dim dbsql As String = ""
        Dim dbtrans As SqlTransaction = Nothing
        Dim DisponiblesAlmacen, DisponiblesExhibidor, NuevosDisponiblesAlmacen, NuevosDisponiblesExhibidor As Double
        Dim TipoMov As Integer
        Dim Tipo As String
        Dim dbcadena As String = CStr(Application("Conexion"))

        Try
            dbconn = New SqlConnection(dbcadena) ' Creamos la conexión a la base de datos
            dbconn.Open()
            ' All later statements run on this transaction, so the movement row and both stock
            ' updates are committed together or rolled back together.
            dbtrans = dbconn.BeginTransaction()
            dbcmd.Connection = dbconn
            dbcmd.Transaction = dbtrans
        Catch
            If dbconn IsNot Nothing Then dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' UPDLOCK holds an update lock on the product row until commit or rollback. A
            ' concurrent movement of the same product therefore waits for this one instead of
            ' computing from the same starting stock.
            dbsql = "Select Disponibles From TProductos WITH (UPDLOCK) Where Producto = @Producto"
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbread = dbcmd.ExecuteReader
            dbread.Read()
            DisponiblesAlmacen = dbread("Disponibles")
            dbread.Close()
        Catch
            dbtrans.Rollback()
            dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        End Try

        Try
            ' The exhibitor's stock row is locked the same way, so both figures used below stay
            ' fixed until the transaction ends.
            dbsql = "Select Existencia From TExistenciasProductos WITH (UPDLOCK) Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs and Producto = @Producto"
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
            dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbread = dbcmd.ExecuteReader
            dbread.Read()
            DisponiblesExhibidor = dbread("Existencia")
            dbread.Close()
        Catch
            dbtrans.Rollback()
            dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        End Try

        Tipo = RadioTipoMov.SelectedItem.Value.ToString
        Dim Cantidad As Double
        ' The quantity is checked again on the server against the locked values rather than the
        ' labels shown earlier. For example, with type "1", warehouse stock 10 and quantity 12,
        ' the transaction is rolled back and the validator is marked invalid. Exit Sub then
        ' redisplays the page without redirecting.
        If Not Page.IsValid OrElse Not Double.TryParse(CCantidad.Text, Cantidad) OrElse Cantidad < 0 _
            OrElse (Tipo = "1" AndAlso Cantidad > DisponiblesAlmacen) OrElse (Tipo = "2" AndAlso Cantidad > DisponiblesExhibidor) Then
            dbtrans.Rollback()
            dbconn.Close()
            VCantidad.IsValid = False
            Exit Sub
        End If
        ' Type "1" moves stock from the warehouse to the exhibitor, and type "2" moves it back.
        ' With exhibitor 4, warehouse 10 and quantity 3, type "1" gives exhibitor 7, warehouse 7
        ' and TipoMov 13, while type "2" gives exhibitor 1, warehouse 13 and TipoMov 14.
        Select Case Tipo
            Case "1"
                NuevosDisponiblesExhibidor = DisponiblesExhibidor + CCantidad.Text
                NuevosDisponiblesAlmacen = DisponiblesAlmacen - CCantidad.Text
                TipoMov = 13
            Case "2"
                NuevosDisponiblesExhibidor = DisponiblesExhibidor - CCantidad.Text
                NuevosDisponiblesAlmacen = DisponiblesAlmacen + CCantidad.Text
                TipoMov = 14
        End Select

        Try
            ' The movement row records the exhibitor's stock before (SaldoAnt) and after (Saldo),
            ' repeats the new exhibitor stock as Totalizador, and stores the quantity text as
            ' Volumen. NumEmpresa, NumDespachador and Monto are fixed at 0, and the numeric values
            ' are placed into the statement as text.
            dbsql = "Insert Into TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, TipoMov, Descripcion, " & _
                    "SaldoAnt, Saldo, Monto, Producto, Volumen, Totalizador) Values (" & _
                    "@NumEs, 0, 0, @NumUsuario, " & TipoMov.ToString & ", @Descripcion, " & _
                    DisponiblesExhibidor.ToString & ", " & NuevosDisponiblesExhibidor.ToString & ", " & _
                    "0, @Producto, @Volumen, " & _
                    NuevosDisponiblesExhibidor.ToString & ") "
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dbcmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            dbcmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.Parameters.AddWithValue("@Volumen", CCantidad.Text)

            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbcmd.ExecuteNonQuery()
        Catch
            dbtrans.Rollback()
            dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        End Try

        Try
            ' This sets the warehouse stock to the computed value rather than adding a delta. That
            ' is correct only because the row has been locked since it was read in this
            ' transaction.
            dbsql = "Update TProductos Set Disponibles = " & NuevosDisponiblesAlmacen.ToString & " Where Producto = @Producto"
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbcmd.ExecuteNonQuery()
        Catch
            dbtrans.Rollback()
            dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        End Try

        Try
            ' This sets the exhibitor's stock to the computed value for the same product,
            ' exhibitor and station keys that were locked earlier.
            dbsql = "Update TExistenciasProductos  Set Existencia = " & NuevosDisponiblesExhibidor.ToString & " Where Producto = @Producto and NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs"
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
            dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbcmd.ExecuteNonQuery()
        Catch
            dbtrans.Rollback()
            dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        End Try

        Try
            ' The Finally closes the connection whether the commit succeeds or fails.
            dbtrans.Commit()
        Catch
            dbtrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=-1" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        Finally
            dbconn.Close()
            dbconn = Nothing
        End Try

        ' The redirect to the exhibitor list is reached only after a successful commit, because
        ' every failure has already redirected to the error page.
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Cancelling returns to the exhibitor list without touching the database.
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx")
    End Sub

    Private Sub CNumEs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs when another product is chosen. It rereads both stock figures for that product and sets
    ''' the validator's maximum to the source stock of the currently selected movement type.
    ''' </summary>
    Private Sub CProducto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CProducto.SelectedIndexChanged
        Dim dbsqlstr As String

        Dim dbconn As SqlConnection = Nothing
        Dim dbcmd As New SqlCommand
        Dim dbread As SqlDataReader = Nothing
        Dim dbsql As String = ""

        Dim dbcadena As String = CStr(Application("Conexion"))

        Try
            dbconn = New SqlConnection(dbcadena) ' Creamos la conexión a la base de datos
            dbconn.Open()
            dbcmd.Connection = dbconn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' These reads take no locks. The figures are for display and for the validator, and
            ' BtnAceptar_Click reads them again under lock before writing.
            dbsql = "Select Disponibles From TProductos Where Producto = @Producto"
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbread = dbcmd.ExecuteReader
            dbread.Read()
            LProducto.Text = CProducto.SelectedItem.Text
            LDisponiblesAlmacen.Text = dbread("Disponibles")
        Catch
            dbconn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        Finally
            dbread.Close()
        End Try

        Try
            dbsql = "Select Existencia From TExistenciasProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs and Producto = @Producto"
            dbcmd.Parameters.Clear()
            dbcmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
            dbcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            dbcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            dbcmd.CommandTimeout = Variables.TimeOutCommand
            dbcmd.CommandText = dbsql
            dbread = dbcmd.ExecuteReader
            dbread.Read()
            LProducto.Text = CProducto.SelectedItem.Text
            LDisponiblesExhibidor.Text = dbread("Existencia")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, dbsql))
        Finally
            dbread.Close()
            dbconn.Close()
            dbconn = Nothing
        End Try

        Dim Tipo As String
        Tipo = RadioTipoMov.SelectedItem.Value.ToString
        ' The maximum is the stock on the side the quantity leaves from. For example, with
        ' warehouse 10 and exhibitor 4, type "1" allows 0 to 10 and type "2" allows 0 to 4.
        Select Case Tipo
            Case "1"
                VCantidad.MinimumValue = 0
                VCantidad.MaximumValue = LDisponiblesAlmacen.Text
            Case "2"
                VCantidad.MinimumValue = 0
                VCantidad.MaximumValue = LDisponiblesExhibidor.Text
        End Select
    End Sub

    ''' <summary>
    ''' Switching the movement type only swaps the validator's maximum, using the stock labels from
    ''' the last load without querying the database.
    ''' </summary>
    Private Sub RadioTipoMov_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTipoMov.SelectedIndexChanged
        Dim Tipo As String
        Tipo = RadioTipoMov.SelectedItem.Value.ToString
        Select Case Tipo
            Case "1"
                VCantidad.MinimumValue = 0
                VCantidad.MaximumValue = LDisponiblesAlmacen.Text
            Case "2"
                VCantidad.MinimumValue = 0
                VCantidad.MaximumValue = LDisponiblesExhibidor.Text
        End Select
    End Sub

End Class
