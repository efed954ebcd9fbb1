Imports System.Web.HttpServerUtility
Imports System
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Configuration.ConfigurationSettings
Imports System.Web.Mail
''' <summary>
''' Page that moves a quantity of one product from one exhibidor of the current station to another.
''' Page_Load checks access and, on the first request, fills the station, product and exhibidor
''' lists and both stock labels. The three SelectedIndexChanged handlers refresh the stock labels
''' when a list changes. BtnAceptar_Click records the move inside one database transaction.
''' </summary>
Public Class entrada_salida_exhibidor
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Message box control; BtnAceptar_Click uses it to show an alert without leaving the page when
    ''' origin and destination are the same.
    ''' </summary>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    ''' <summary>
    ''' Receives Session("idenvalidar") on every load, so the page always carries the identifier
    ''' computed for this request.
    ''' </summary>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' A form value named idenvalidar2 is read through Request and passed to
    ''' Identificador.ObtenerIdentificador together with the session copy.
    ''' </summary>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Mirrors Session("adaptador"), which is set from Session("IDSession") and used as the
    ''' workstation identifier when looking up the station.
    ''' </summary>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Station number for the workstation. Every exhibidor and stock query filters on it, so it
    ''' must be filled before those queries run.
    ''' </summary>
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CProducto As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LFecha As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumExhibidorOrigen As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LExistenciaOrigen As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Lists the station's exhibidores except the current origin, so it is rebuilt whenever the
    ''' origin changes.
    ''' </summary>
    Protected WithEvents CNumExhibidorDestino As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LExistenciaDestino As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Quantity to move. VB converts its text to a number where it is subtracted from and compared
    ''' with the origin stock.
    ''' </summary>
    Protected WithEvents CCantidad As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RCreditoMaximo As Global.System.Web.UI.WebControls.RequiredFieldValidator
    ''' <summary>
    ''' Its MaximumValue is reset to the origin stock each time that stock is read, so the
    ''' validator's upper bound follows the selected product and origin.
    ''' </summary>
    Protected WithEvents RECantidad As Global.System.Web.UI.WebControls.RangeValidator
    Protected WithEvents RECantidad2 As Global.System.Web.UI.WebControls.RangeValidator
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RRazonSocial As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VRazonSocial As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        ' Notas: la ubicación siguiente del código del método InitializeComponent 
        '        es necesaria para Diseñador de Web Forms.
        '        No la modifique.

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()

    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    ''' <summary>
    ''' Runs on every request. It sets up the identifiers and checks the user's privilege, fills the
    ''' lists and stock labels only on the first request, and finally refreshes the date label.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Try
            ' Stores a string built from the client's remote address in the session; this page
            ' does not read it again.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier returned here is kept in the session and is the value that
            ' Selvoto.Permiso checks below.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            ' Err.Description passes through Codificar.QuitarCambioDeLinea before it is placed in
            ' the query string of the error page. Response.Redirect ends the current response, so
            ' the rest of Page_Load does not run.
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' The session ID doubles as the workstation identifier used in the TEstacionesTrabajo
            ' subquery.
            Session("adaptador") = Session.Item("IDSession")
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New privivan.ClassSelvoto

        ' Permiso returns 0 when the database could not be reached, -1 when the privilege is
        ' missing, 1 when access is granted and 2 when the user is suspended. Only case 1
        ' continues; any other value matches no case, so the page goes on with the user fields
        ' left empty.
        Select Case Selvoto.Permiso(Application.Item("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos)
            ' Cases 0, -1 and 2 each redirect, which ends the request, so user fields are filled
            ' only in case 1.
            Case 0 : Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' The three session messages are shown by selvoto.aspx, which the redirect opens with
            ' mensaje=1.
            Case -1 : Session.Item("mensaje1") = "Usuario no tiene Privilegios" : Session.Item("mensaje2") = "Privilegio Denegado: Entrada Salida de Producto" : Session.Item("mensaje3") = "Opcion: Manejo de Productos" : Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
            Case 1 : LUsuario.Text = Selvoto.SobreNombre : CNumUsuario.Text = Selvoto.NumUsuario
            Case 2 : Session.Item("mensaje1") = "Usuario Suspendido" : Session.Item("mensaje2") = "Pongase en Contacto con" : Session.Item("mensaje3") = "el Administrador del Sistema" : Session.Item("mensaje4") = "" : Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
        End Select


        ' Postbacks reuse the lists and labels built here. The event handlers below only refresh
        ' stock amounts and the destination list.
        If Not Page.IsPostBack Then


            Dim SelectSQL As String
            Dim Sqlcnn As SqlConnection = Nothing
            ' One command object serves every query in sequence; each query resets its text and,
            ' where it binds new values, clears the parameters first.
            Dim Sqlcmd As New SqlCommand
            Dim SqlDtr As SqlDataReader = Nothing

            SelectSQL = ""
            Dim strConex As String = Application.Item("Conexion")


            Try

                'Se abre la Conexion
                Sqlcnn = New SqlConnection(strConex)
                Sqlcnn.Open()

                Sqlcmd.Connection = Sqlcnn
            Catch
                Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' The station comes from the workstation row whose Identificador matches the session
            ' ID. If no row exists, Read returns False, reading NumEs throws, and the catch sends
            ' the user to the error page.
            Try
                SelectSQL = "Select NumEs, RazonSocial From TEstaciones " & _
                                    "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                Sqlcmd.Parameters.Clear()
                Sqlcmd.Parameters.AddWithValue("@Identificador", Session.Item("adaptador"))
                Sqlcmd.CommandTimeout = TimeOutCommand
                Sqlcmd.CommandText = SelectSQL


                SqlDtr = Sqlcmd.ExecuteReader()
                SqlDtr.Read()
                CNumEs.Text = SqlDtr.Item("NumEs")
                SqlDtr.Close()
            Catch
                Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
            End Try

            Try
                ' The parameters are not cleared here, so @Identificador stays on the command;
                ' this text does not reference it.
                SelectSQL = "Select Producto, Descripcion From TProductos Where Producto > 0 and Tipo = 0 Order By Descripcion"
                Sqlcmd.CommandTimeout = TimeOutCommand
                Sqlcmd.CommandText = SelectSQL


                SqlDtr = Sqlcmd.ExecuteReader()

                ' DataBind drains the reader. With no explicit selection the first product, in
                ' description order, becomes the selected item used by the stock queries below.
                CProducto.DataValueField = "Producto"
                CProducto.DataTextField = "Descripcion"
                CProducto.DataSource = SqlDtr
                CProducto.DataBind()
            Catch
                Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
            Finally
                ' The reader must be closed before the command runs the next query on the same
                ' connection.
                SqlDtr.Close()
            End Try


            Try
                SelectSQL = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos Where NumEs = @NumEs"
                Sqlcmd.Parameters.Clear()
                Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Sqlcmd.CommandTimeout = TimeOutCommand
                Sqlcmd.CommandText = SelectSQL


                SqlDtr = Sqlcmd.ExecuteReader()

                CNumExhibidorOrigen.DataSource = SqlDtr
                CNumExhibidorOrigen.DataBind()
                SqlDtr.Close()
            Catch
                Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
            End Try

            Try
                ' NOT IN with a single parameter behaves like <>, so every exhibidor but the
                ' selected origin is listed. If the station has only one exhibidor, this list is
                ' empty, SelectedItem is Nothing, and later reads of its value throw.
                SelectSQL = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos Where NumEs = @NumEs and NumExhibidorProductos not in (@NumExhibidorOrigen)"
                Sqlcmd.Parameters.Clear()
                Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
                Sqlcmd.CommandTimeout = TimeOutCommand
                Sqlcmd.CommandText = SelectSQL


                SqlDtr = Sqlcmd.ExecuteReader()

                CNumExhibidorDestino.DataSource = SqlDtr
                CNumExhibidorDestino.DataBind()
                SqlDtr.Close()


            Catch
                Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))

            End Try

            ' Reads the origin stock of the selected product. If no row exists, reading Existencia
            ' throws and the catch shows 0.00 and caps the quantity at 0.
            Try
                SelectSQL = "Select Existencia From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorOrigen" & _
                        " and NumEs = @NumEs" & _
                        " and Producto = @Producto"
                Sqlcmd.Parameters.Clear()
                Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
                Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

                Sqlcmd.CommandTimeout = TimeOutCommand
                Sqlcmd.CommandText = SelectSQL

                SqlDtr = Sqlcmd.ExecuteReader()
                SqlDtr.Read()

                ' For Existencia 12.5 the label shows 12.50, and MaximumValue becomes the
                ' unformatted 12.5.
                LExistenciaOrigen.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
                RECantidad.MaximumValue = SqlDtr.Item("Existencia")

                SqlDtr.Close()
            Catch
                SqlDtr.Close()
                LExistenciaOrigen.Text = FormatNumber(0, 2)
                ' MaximumValue takes the formatted zero text here, so the range validator rejects
                ' any positive quantity.
                RECantidad.MaximumValue = LExistenciaOrigen.Text
            End Try


            ' Same lookup for the destination. The Finally block closes the connection after this
            ' last query of the first load.
            Try
                SelectSQL = "Select Existencia From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorDestino" & _
                        " and NumEs = @NumEs" & _
                        " and Producto = @Producto"
                Sqlcmd.Parameters.Clear()
                Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
                Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

                Sqlcmd.CommandTimeout = TimeOutCommand
                Sqlcmd.CommandText = SelectSQL

                SqlDtr = Sqlcmd.ExecuteReader()
                SqlDtr.Read()

                LExistenciaDestino.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
                SqlDtr.Close()
            Catch
                SqlDtr.Close()
                LExistenciaDestino.Text = FormatNumber(0, 2)
            Finally
                Sqlcnn.Close()
                Sqlcnn = Nothing

            End Try
        End If


        ' Outside the IsPostBack block, so the displayed date and time refresh on every request.
        LFecha.Text = Fechas.FechaHora(Now)

    End Sub

    Private Sub BtnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region


    ''' <summary>
    ''' Records the move. It rejects identical exhibidores, reads the origin stock inside a
    ''' transaction and checks the quantity. It then runs the ingress and exit procedures, reads the
    ''' destination stock, commits, publishes both final amounts in the session, refreshes the
    ''' labels and clears the inputs.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' The destination list already excludes the origin when bound, but this comparison runs
        ' before any connection is opened. A match ends the handler with an alert.
        If CNumExhibidorOrigen.SelectedItem.Value = CNumExhibidorDestino.SelectedItem.Value Then
            Mensaje.alert("No Puedes hacer un traspaso a un mismo Almacen")
            Exit Sub
        End If

        Dim SelectSQL As String
        Dim Sqlcnn As SqlConnection = Nothing
        Dim Sqlcmd As New SqlCommand
        Dim SqlDtr As SqlDataReader = Nothing
        Dim Sqltran As SqlTransaction = Nothing
        Dim ExistenciaFinalOrigen, ExistenciaOrigen, ExistenciaFinalDestino As Double

        SelectSQL = ""
        Dim strConex As String = Application.Item("Conexion")

        Try

            'Se abre la Conexion
            Sqlcnn = New SqlConnection(strConex)
            Sqlcnn.Open()

            'Se inicia la transacción
            Sqltran = Sqlcnn.BeginTransaction()

            Sqlcmd.Connection = Sqlcnn
            Sqlcmd.Transaction = Sqltran
        Catch

        End Try

        Try
            ' The origin stock is read inside the transaction, so the check below and the
            ' procedures see the same starting amount.
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                            "Where Producto = @Producto" & _
                            " and NumExhibidorProductos = @NumExhibidorOrigen" & _
                            " and NumEs = @NumEs"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            ExistenciaOrigen = SqlDtr.Item("Existencia")
            ' Computed before the procedures run. With Existencia 10 and quantity "3",
            ' ExistenciaFinalOrigen is 7, and that computed value is what the session reports
            ' later.
            ExistenciaFinalOrigen = ExistenciaOrigen - CCantidad.Text
            SqlDtr.Close()

        Catch
            ' This catch also covers the case where the origin has no stock row for the product,
            ' which the ref text of the error page describes.
            Sqltran.Rollback()
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&ref=El Almacen Origen no tiene Existencia de este Producto&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
        End Try


        ' The text is converted to a number for the comparison. With stock 10, a quantity of 15
        ' rolls back and redirects with the stock in the message, while 10 passes and leaves 0.
        If CCantidad.Text > ExistenciaOrigen Then
            Sqltran.Rollback()
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&ref=La Cantidad a traspasar no puede ser mayor de las Existencias en el Almacen Origen&ref2=Inventario en Almacen Origen = " & ExistenciaOrigen.ToString & "&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
        End If
        Try
            ' Uses the lowest-numbered cut with CorteCerrado = 0, or 0 when none is open. It then
            ' runs the ingress at the destination with 1 and the exit at the origin with 2, both
            ' in the same transaction and batch.
            SelectSQL = "Declare @NumCorteTurno int " & _
                        "Select Top 1 @NumCorteTurno = NumCorteTurno From TCortesTurnoPC Where CorteCerrado = 0 Order by NumCorteTurno " & _
                        "if @NumCorteTurno is null Set @NumCorteTurno = 0 " & _
                        "Exec sp_Insert_IngresoProd @Producto, @Cantidad, @NumExhibidorDestino, @NumUsuario, @Descripcion, 1, @NumCorteTurno " & _
                        "Exec sp_Insert_SalidaProd @Producto, @Cantidad, @NumExhibidorOrigen, @NumUsuario, @Descripcion, 2, @NumCorteTurno "
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
            ' AddWithValue sends the quantity as text, so the server converts it to the procedure
            ' parameter's type.
            Sqlcmd.Parameters.AddWithValue("@Cantidad", CCantidad.Text)
            Sqlcmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Sqlcmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL
            Sqlcmd.ExecuteNonQuery()

        Catch

            ' Rolling back undoes the ingress if only the exit procedure failed, so the two
            ' movements are saved together or not at all.
            Sqltran.Rollback()
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))

        End Try

        Try
            ' Read after the procedures inside the same transaction, so it reflects whatever they
            ' wrote for the destination. It feeds the session summary below.
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorDestino" & _
                        " and NumEs = @NumEs" & _
                        " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            ExistenciaFinalDestino = SqlDtr.Item("Existencia")

            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            Sqltran.Rollback()
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
        End Try

        Try

            ' Only the commit makes the ingress and exit permanent; a failure here rolls back and
            ' redirects.
            Sqltran.Commit()

        Catch
            Sqltran.Rollback()
            Response.Redirect(Application.Item("PaginaError") & "?err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))
        End Try
        ' Builds text such as the exhibidor name followed by ": 7". The origin uses the computed
        ' remainder and the destination the value read from the database. This page does not read
        ' these keys.
        Session.Item("InventarioFinalOrigen") = CNumExhibidorOrigen.SelectedItem.Text & ": " & ExistenciaFinalOrigen.ToString
        Session.Item("InventarioFinalDestino") = CNumExhibidorDestino.SelectedItem.Text & ": " & ExistenciaFinalDestino.ToString

        ' After the commit, both labels and the validator's maximum are re-read so they show the
        ' stored amounts for the next move.
        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                                    "Where NumExhibidorProductos = @NumExhibidorOrigen" & _
                                    " and NumEs = @NumEs" & _
                                    " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaOrigen.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            RECantidad.MaximumValue = SqlDtr.Item("Existencia")

            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            LExistenciaOrigen.Text = FormatNumber(0, 2)
            RECantidad.MaximumValue = LExistenciaOrigen.Text
        End Try


        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                    "Where NumExhibidorProductos = @NumExhibidorDestino" & _
                    " and NumEs = @NumEs" & _
                    " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaDestino.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            LExistenciaDestino.Text = FormatNumber(0, 2)
        Finally
            ' Closes the connection that was opened at the start of the handler.
            Sqlcnn.Close()
            Sqlcnn = Nothing

        End Try

        ' Clearing the quantity and description makes the user enter them again before another
        ' move can be submitted.
        CDescripcion.Text = ""
        CCantidad.Text = ""

    End Sub


    ''' <summary>
    ''' Leaves the page for selvoto.aspx without touching the database.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto.aspx")
    End Sub


    ''' <summary>
    ''' Re-reads the origin stock and validator maximum, rebuilds the destination list without the
    ''' new origin, then reads the destination stock. That read comes last so it matches the
    ''' destination the rebuilt list now has selected.
    ''' </summary>
    Private Sub CNumExhibidorOrigen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumExhibidorOrigen.SelectedIndexChanged
        Dim SelectSQL As String
        Dim Sqlcnn As SqlConnection = Nothing
        Dim Sqlcmd As New SqlCommand
        Dim SqlDtr As SqlDataReader = Nothing


        SelectSQL = ""
        Dim strConex As String = Application.Item("Conexion")


        Try
            Sqlcnn = New SqlConnection(strConex)
            Sqlcnn.Open()

            Sqlcmd.Connection = Sqlcnn
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                                        "Where NumExhibidorProductos = @NumExhibidorOrigen" & _
                                        " and NumEs = @NumEs" & _
                                        " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaOrigen.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            RECantidad.MaximumValue = SqlDtr.Item("Existencia")

            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            LExistenciaOrigen.Text = FormatNumber(0, 2)
            ' As in Page_Load, a missing stock row caps the quantity at the formatted zero.
            RECantidad.MaximumValue = LExistenciaOrigen.Text
        End Try

        Try
            SelectSQL = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos Where NumEs = @NumEs and NumExhibidorProductos not in (@NumExhibidorOrigen)"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL


            SqlDtr = Sqlcmd.ExecuteReader()

            ' Rebinding replaces the destination items, so a destination equal to the new origin
            ' cannot stay selected.
            CNumExhibidorDestino.DataSource = SqlDtr
            CNumExhibidorDestino.DataBind()
            SqlDtr.Close()


        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SelectSQL))

        End Try

        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorDestino" & _
                        " and NumEs = @NumEs" & _
                        " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaDestino.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            LExistenciaDestino.Text = FormatNumber(0, 2)
        Finally
            ' Closing in Finally releases the connection whether or not the destination stock was
            ' found.
            Sqlcnn.Close()
            Sqlcnn = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Only the destination changed, so only its stock label is refreshed. The origin stock and
    ''' validator maximum stay as they were.
    ''' </summary>
    Private Sub CNumExhibidorDestino_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumExhibidorDestino.SelectedIndexChanged
        Dim SelectSQL As String
        Dim Sqlcnn As SqlConnection = Nothing
        Dim Sqlcmd As New SqlCommand
        Dim SqlDtr As SqlDataReader = Nothing


        SelectSQL = ""
        Dim strConex As String = Application.Item("Conexion")


        Try
            Sqlcnn = New SqlConnection(strConex)
            Sqlcnn.Open()

            Sqlcmd.Connection = Sqlcnn
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorDestino" & _
                        " and NumEs = @NumEs" & _
                        " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaDestino.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            ' No stock row for this product at the destination shows as 0.00.
            LExistenciaDestino.Text = FormatNumber(0, 2)
        Finally
            Sqlcnn.Close()
            Sqlcnn = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' A product change affects both stock amounts, so both labels and the validator maximum are
    ''' re-read for the current origin and destination.
    ''' </summary>
    Private Sub CProducto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CProducto.SelectedIndexChanged
        Dim SelectSQL As String
        Dim Sqlcnn As SqlConnection = Nothing
        Dim Sqlcmd As New SqlCommand
        Dim SqlDtr As SqlDataReader = Nothing


        SelectSQL = ""
        Dim strConex As String = Application.Item("Conexion")


        Try
            Sqlcnn = New SqlConnection(strConex)
            Sqlcnn.Open()

            Sqlcmd.Connection = Sqlcnn
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                                        "Where NumExhibidorProductos = @NumExhibidorOrigen" & _
                                        " and NumEs = @NumEs" & _
                                        " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorOrigen", CNumExhibidorOrigen.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaOrigen.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            RECantidad.MaximumValue = SqlDtr.Item("Existencia")

            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            LExistenciaOrigen.Text = FormatNumber(0, 2)
            ' Same fallback as the other origin stock reads: no row means a maximum of zero.
            RECantidad.MaximumValue = LExistenciaOrigen.Text
        End Try
        Try
            SelectSQL = "Select Existencia From TExistenciasProductos " & _
                        "Where NumExhibidorProductos = @NumExhibidorDestino" & _
                        " and NumEs = @NumEs" & _
                        " and Producto = @Producto"
            Sqlcmd.Parameters.Clear()
            Sqlcmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Sqlcmd.Parameters.AddWithValue("@NumExhibidorDestino", CNumExhibidorDestino.SelectedItem.Value.ToString)
            Sqlcmd.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)

            Sqlcmd.CommandTimeout = TimeOutCommand
            Sqlcmd.CommandText = SelectSQL

            SqlDtr = Sqlcmd.ExecuteReader()
            SqlDtr.Read()

            LExistenciaDestino.Text = FormatNumber(SqlDtr.Item("Existencia"), 2)
            SqlDtr.Close()
        Catch
            SqlDtr.Close()
            LExistenciaDestino.Text = FormatNumber(0, 2)
        Finally
            ' The connection opened at the start of the handler is closed here after the
            ' destination read, whatever its outcome.
            Sqlcnn.Close()
            Sqlcnn = Nothing

        End Try
    End Sub

End Class
