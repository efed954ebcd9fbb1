Imports System.Web.UI.WebControls

''' <summary>
''' Lets a user with the product-handling privilege record purchase quantities for inventory-tracked
''' products and save them in one database transaction. Page_Load checks the user's session identity
''' and privilege on every request. On the first request only, it also fills the product grid and
''' the station label from the database. BtnAceptar_Click reads the quantity typed in each grid row
''' and sends each positive one to a stored procedure inside a single transaction, committing only
''' if every call succeeds. Failures send the browser to the page in Application("PaginaError"),
''' passing the error text in the query string.
''' </summary>
Public Class compras_productos
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms. 
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The identifier is rebuilt from the previous session value and the posted "idenvalidar2".
        ' It is then kept in session and copied into the page control so the next request can
        ' carry it back.
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=1100" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session id itself serves as the workstation identifier that the station query
            ' below looks up.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=1100" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim objUsuario As New ClassSelvoto

        ' A result of 0 redirects to the error page with the database and server names. Results of
        ' -1 and 2 set the four session messages and send the user to the menu page. A result of 1
        ' fills the user labels and continues; any other value also falls through with no
        ' redirect.
        Select Case objUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Compras de Productos"
                Session("mensaje3") = "Opcion: Manejo de Productos"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")

            Case 1
                LUsuario.Text = objUsuario.SobreNombre
                ' CNumUsuario keeps the user number that BtnAceptar_Click later passes to the
                ' stored procedure for every row.
                CNumUsuario.Text = objUsuario.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
        End Select

        ' On postback the grid is not rebound, so the click handler works with the rows and typed
        ' quantities sent back by the browser.
        If Not Page.IsPostBack Then
            Dim Comando As New SqlClient.SqlCommand
            Dim Conexion As SqlClient.SqlConnection = Nothing
            Dim Registros As SqlClient.SqlDataReader = Nothing
            Dim Consulta As String = ""
            Dim CadenaConexion As String = Application("Conexion")

            Try
                Conexion = New SqlClient.SqlConnection(CadenaConexion)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try

                ' Finds the station tied to this workstation identifier. If no row matches, Read
                ' returns False, reading NumEs throws, and the catch closes the reader and
                ' connection before redirecting.
                Consulta = "Select NumEs, RazonSocial From TEstaciones " & _
                           "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("adaptador")))
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Consulta
                Registros = Comando.ExecuteReader
                Registros.Read()
                CNumEs.Text = Registros("NumEs")
                Registros.Close()

            Catch
                If Registros IsNot Nothing Then Registros.Close()
                If Conexion IsNot Nothing Then Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try

                ' Lists products with a positive code, Tipo other than 1 and inventory handling
                ' on, sorted by description. Each row's first cell must hold Producto, because the
                ' click handler parses Cells(0) as the product code.
                Consulta = "	Select Producto, Codigo, Descripcion From 	TProductos " & _
                           "Where 	Producto > 0 and TProductos.Tipo <> 1 and TProductos.ManejoInventario = 1 " & _
                           " Order By TProductos.Descripcion"
                Comando.Parameters.Clear()
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Consulta
                Registros = Comando.ExecuteReader
                Me.DatosProductos.DataSource = Registros
                Me.DatosProductos.DataBind()
                Registros.Close()

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=-1" + "&ref=" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
                Exit Sub
            Finally
                Registros.Close()
                Conexion.Close()
                Conexion = Nothing
            End Try
        End If
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim Comando As New SqlClient.SqlCommand
        Dim Registros As SqlClient.SqlDataReader = Nothing
        Dim Consulta As String = ""
        Dim CadenaConexion As String = Application("Conexion")
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Transaccion As SqlClient.SqlTransaction = Nothing
        Dim [Error] As Boolean = False

        ' One transaction covers every row, so either all purchases are stored or none are.
        Try
            Conexion = New SqlClient.SqlConnection(CadenaConexion)
            Conexion.Open()
            Transaccion = Conexion.BeginTransaction
            Comando.Connection = Conexion
            Comando.Transaction = Transaccion
        Catch
            If Conexion IsNot Nothing Then Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim NumCorte As Integer
        Dim Fecha As String
        Try
            ' Top 1 with an ascending Order By picks the oldest shift cut still open, with its
            ' date moved back one minute. When no open cut exists, Read returns False, the field
            ' access throws, and the catch sets NumCorte to 0 and Fecha to an empty string.
            Consulta = "Set Dateformat dmy " & _
                       "Select Top 1 NumCorteTurno, Fecha = DateAdd(minute, -1, Fecha) From TCortesTurnoPC " & _
                       "Where CorteCerrado = 0 Order By Fecha"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Consulta
            Registros = Comando.ExecuteReader
            Registros.Read()
            NumCorte = Registros("NumCorteTurno")
            Fecha = Fechas.FechaHora(Registros("Fecha"))
        Catch
            NumCorte = 0
            Fecha = ""
        Finally
            ' The reader must be closed here, because the same connection runs the procedure calls
            ' below and SqlClient allows one open reader per connection by default.
            If Registros IsNot Nothing Then Registros.Close()
        End Try

        Dim i As Integer
        Dim CantidadEntrada As Double
        Dim Producto As Integer

        Try
        For i = 0 To Me.DatosProductos.Items.Count - 1
            ' CDbl on a blank or non-numeric quantity box throws, which rolls back every row
            ' already sent and goes to the error page.
            CantidadEntrada = CDbl(CType(Me.DatosProductos.Items(i).FindControl("CCantidad"), TextBox).Text)
            Producto = CInt(Me.DatosProductos.Items(i).Cells(0).Text)
            ' Rows with a quantity of zero or less are skipped, so no procedure call is made for
            ' them.
            If CantidadEntrada > 0.0 Then
                ' Parameters are cleared on each pass because the same command object is reused
                ' for every row. The user number and the single description box are sent with
                ' every product row.
                Consulta = "Set DateFormat dmy " & _
                       "Exec dbo.CompraProductos 1, " & _
                       "@Cantidad, @Producto, " & _
                       "@NumUsuario, @Descripcion "
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@Cantidad", CantidadEntrada)
                Comando.Parameters.AddWithValue("@Producto", Producto)
                Comando.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
                Comando.Parameters.AddWithValue("@Descripcion", Me.CDescripcion.Text)
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Consulta
                Comando.ExecuteNonQuery()
            End If
        Next i
        Catch
            ' Rolling back here discards the procedure calls already run for earlier rows in this
            ' loop.
            Transaccion.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Try
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' Reached only after a successful commit, returning the user to the menu page.
        Response.Redirect("/privivan/selvoto.aspx")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Returns to the menu without opening a connection, so nothing typed in the grid is saved.
        Response.Redirect("/privivan/selvoto.aspx")
    End Sub

End Class
