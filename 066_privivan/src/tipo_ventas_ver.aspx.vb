Imports System.Web.Security
Imports System
Imports system.net.mail
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HTMLControls
Imports BunnyBear
Imports System.Web
Imports System.Web.UI
Imports System.Web.Mail

''' <summary>
''' Lists the sale types stored in TTipoVenta and lets the user edit a description, delete a type or
''' add a new one, logging each change in TBitacora. Each handler opens and closes its own
''' connection, then calls DoDataBind so the grid shows the table as it is after the change.
''' </summary>
Public Class tipo_ventas
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents Mensaje As BunnyBear.msgBox
    ''' <summary>
    ''' Receives the session identifier on each load; Page_Load reads the posted value named
    ''' idenvalidar2 when it refreshes that identifier.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds the copy of the session ID that the station query uses as the workstation identifier.
    ''' </summary>
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Filled only when the permission check returns 1, and sent as NumUsuario in every TBitacora
    ''' insert on this page.
    ''' </summary>
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the description of the row being deleted, so EliminarTipoVentas can put it in the log
    ''' text after the row is gone.
    ''' </summary>
    Protected WithEvents CTipoVenta As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialES As System.Web.UI.WebControls.Label
    Protected WithEvents CDescripcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents VDireccion As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents BtnAlta As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Cell 0 of each row holds the TipoVenta key used by update and delete, and cell 4 is tested
    ''' by DoDataBind to decide whether cell 3 stays enabled.
    ''' </summary>
    Protected WithEvents DatosTipoVenta As System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, post backs included, before the grid and button event handlers. It
    ''' refreshes the identifier, checks privilege 91 and looks up the station for this workstation.
    ''' The grid is bound here only on the first request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection
        Dim DREstacion As SqlClient.SqlDataReader
        Dim SqlStr As String
        Dim CadenaConexion As String

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The current session value and the posted idenvalidar2 go in, and the result replaces
            ' Session("idenvalidar"). Any exception here sends the user to the error page with
            ' code 1100.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session ID becomes the workstation identifier that the station lookup below
            ' matches against TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificando Privilegio de Usuario
        Dim Selvoto As New ClassSelvoto()
        ' Result 1 fills the user name and number, -1 and 2 set four session messages and redirect
        ' to the configuration page, and 0 goes to the error page. Any other value matches no
        ' case, so the page goes on with the user fields empty.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0 'Error '
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Priv Denegado
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tipos de Ventas"
                Session("mensaje3") = "Opcion: Configuracion Estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' Reset before opening the connection so the Catch of the station lookup can test whether
        ' a reader was ever created.
        Conexion = Nothing
        Comando = New SqlClient.SqlCommand
        DREstacion = Nothing
        SqlStr = ""
        CadenaConexion = Application("Conexion")

        'Conexion con la Base de Datos
        Try
            Conexion = New SqlClient.SqlConnection(CadenaConexion)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Buscando el Numero de la Estacion asociado al Identificador
        Try
            ' The subquery maps the workstation identifier to its station number. If no station
            ' matches, Read returns False and reading NumEs throws, so the Catch sends the user to
            ' the page that creates a workstation.
            SqlStr = "Select NumEs, RazonSocial From TEstaciones " & _
                           "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            Comando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SqlStr
            DREstacion = Comando.ExecuteReader()

            DREstacion.Read()
            CNumEs.Text = DREstacion("NumEs")
            LRazonSocialES.Text = DREstacion("RazonSocial")
            DREstacion.Close()
        Catch
            If Not DREstacion Is Nothing Then DREstacion.Close()
            Conexion.Close()
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        End Try

        ' Binding only on the first request lets the grid rebuild its rows from view state on post
        ' backs, so the command events can still find the clicked item.
        If Not Page.IsPostBack Then
            DoDataBind(False, 0)
        End If
        ' Only Page_Load's connection is closed here; each handler opens a separate one.
        Conexion.Close()
        Conexion = Nothing
    End Sub

    ''' <summary>
    ''' Loads every type with TipoVenta above 8, ordered by description, and binds it to the grid.
    ''' The Movimientos column holds the TipoVenta of the first TMovs row using that type, or NULL
    ''' when no movement uses it.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Editar As Boolean, ByVal NumItemEditar As Integer)

        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim Adaptador As SqlClient.SqlDataAdapter = Nothing
        Dim Conjunto As DataSet
        Dim Cont As Integer
        Dim DRConsulta As SqlClient.SqlDataReader = Nothing
        Dim SqlStr As String

        Dim CadenaConexion As String = Application("Conexion")
        SqlStr = ""

        'Abriendo la Conexion con la Base de Datos
        Try
            Conexion = New SqlClient.SqlConnection(CadenaConexion)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try 'End del Bloque Try

        Try
            ' Types numbered 8 or lower are never listed, so this page cannot edit or delete them.
            SqlStr = "Select TipoVenta, Descripcion, " _
                    & "Movimientos=(Select Top 1 TipoVenta From TMovs Where TipoVenta = TTipoVenta.TipoVenta) " _
                    & "From TTipoVenta Where TipoVenta > 8 " _
                    & " Order by Descripcion"

            Adaptador = New SqlClient.SqlDataAdapter(SqlStr, Conexion)
            Conjunto = New DataSet
            Adaptador.Fill(Conjunto, "TTipoVenta")
            ' Any CurrentPageIndex or EditItemIndex a handler set before this call takes effect
            ' when the grid is bound here.
            DatosTipoVenta.DataSource = Conjunto.Tables("TTipoVenta").DefaultView
            DatosTipoVenta.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SqlStr))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' For a row whose cell 4 reads 12, CInt gives 12 > 0 and cell 3 is disabled. When
        ' Movimientos is NULL the cell text is not a number, so CInt throws and the empty Catch
        ' leaves cell 3 enabled.
        For Cont = 0 To DatosTipoVenta.Items.Count() - 1
            Try
                If CInt(DatosTipoVenta.Items(Cont).Cells(4).Text()) > 0 Then
                    DatosTipoVenta.Items(Cont).Cells(3).Enabled = False
                End If
            Catch
            End Try
        Next
    End Sub

    Private Sub DatosTipoVenta_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTipoVenta.PageIndexChanged
        ' The grid does not rebind itself, so the new page index only shows after DoDataBind runs.
        DatosTipoVenta.CurrentPageIndex = e.NewPageIndex
        DoDataBind(False, 0)
    End Sub

    Private Sub DatosTipoVenta_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTipoVenta.EditCommand
        ' Rebinding with this index renders the clicked row in edit mode, which the update handler
        ' reads through the CDescripcionUpdate control.
        DatosTipoVenta.EditItemIndex = e.Item.ItemIndex
        DoDataBind(True, e.Item.ItemIndex)
    End Sub

    Private Sub DatosTipoVenta_CancelCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTipoVenta.CancelCommand
        ' Setting -1 leaves edit mode without writing anything.
        DatosTipoVenta.EditItemIndex = -1
        DoDataBind(False, 0)
    End Sub

    ''' <summary>
    ''' The key comes from cell 0 and the new description from the row's CDescripcionUpdate text
    ''' box, trimmed for the update. The log entry uses the text as typed, without Trim.
    ''' </summary>
    Private Sub DatosTipoVenta_UpdateCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTipoVenta.UpdateCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim SqlStr As String = ""

        'Abriendo la Conexion con la Base de Datos
        Try
            Conexion = New SqlClient.SqlConnection(Application("Conexion"))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try 'End del Bloque Try

        'Actualizando el Tipo de Venta
        Try
            SqlStr = "Update TTipoVenta Set Descripcion = @Descripcion" _
                    & " Where TipoVenta = @TipoVenta"
            ' The same command object is reused for the log insert, so its parameters are cleared
            ' before each statement.
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcionUpdate"), TextBox).Text))
            Comando.Parameters.AddWithValue("@TipoVenta", e.Item.Cells(0).Text())

            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SqlStr
            Comando.ExecuteNonQuery()
        Catch
            ' There is no Finally on this block, so the connection is closed here before leaving
            ' through the redirect.
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SqlStr))
        End Try

        Try
            SqlStr = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Descripcion", "Actualizacion de Tipo Venta: " & e.Item.Cells(0).Text() _
                   & "-" & CType(e.Item.FindControl("CDescripcionUpdate"), TextBox).Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SqlStr
            Comando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SqlStr))
        Finally
            'Cerrando Conexion con la Base de Datos
            Conexion.Close()
            Conexion = Nothing
        End Try
        ' Leaves edit mode so the rebind below shows every row read-only.
        DatosTipoVenta.EditItemIndex = -1
        DoDataBind(False, 0)
    End Sub

    Private Sub DatosTipoVenta_DeleteCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTipoVenta.DeleteCommand
        ' The description is copied before the delete because the row cannot be read back once it
        ' is gone. Cell 0 text is converted to the Integer parameter, so text that is not a number
        ' throws here.
        CTipoVenta.Text = CType(e.Item.FindControl("LDescripcion"), Label).Text
        Call EliminarTipoVentas(e.Item.Cells(0).Text())
    End Sub

    ''' <summary>
    ''' Deletes the row whose TipoVenta equals key, then logs, for example, "Eliminacion de Tipo de
    ''' Venta: 15-" followed by the description the caller stored in CTipoVenta. A failed delete
    ''' goes to the error page with code 116.
    ''' </summary>
    Protected Sub EliminarTipoVentas(ByVal key As Integer)
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim SqlStr As String = ""

        'Abriendo la Conexion con la Base de Datos
        Try
            Conexion = New SqlClient.SqlConnection(Application("Conexion"))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try 'End del Bloque Try

        'Eliminando el Tipo de Venta
        Try
            SqlStr = "Delete TTipoVenta Where TipoVenta = " & key.ToString()
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SqlStr
            Comando.ExecuteNonQuery()
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=116&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SqlStr))
        End Try 'End del Bloque Try

        'Grabando en la Bitacora
        Try
            SqlStr = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Descripcion", "Eliminacion de Tipo de Venta: " & key.ToString() _
                   & "-" & CTipoVenta.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SqlStr
            Comando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SqlStr))
        Finally
            'Cerrando Conexion con la Base de Datos
            Conexion.Close()
            Conexion = Nothing
        End Try

        DatosTipoVenta.EditItemIndex = -1
        DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' Adds a type whose key is one more than the current maximum; for example, with a maximum of
    ''' 14 the new row gets 15 and TipoRegistro 'D'.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAlta.Click

        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim DRConsulta As SqlClient.SqlDataReader = Nothing
        Dim Sqlstr As String
        Dim Numero As Integer
        Dim Transaccion As SqlClient.SqlTransaction = Nothing

        Sqlstr = ""

        'Abriendo la Conexion con la Base de Datos
        Try
            Conexion = New SqlClient.SqlConnection(Application("Conexion"))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try 'End del Bloque Try

        'Obteniendo el Ultimo Tipo de Venta
        Transaccion = Conexion.BeginTransaction()
        Comando.Transaction = Transaccion
        Try
            ' UpdLock with HoldLock keeps the read range locked until commit, so two additions
            ' running at once cannot both read the same maximum.
            Sqlstr = "Select TipoVenta = Max(TipoVenta) From TTipoVenta With (UpdLock, HoldLock) "
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sqlstr
            DRConsulta = Comando.ExecuteReader()
            DRConsulta.Read()
            Numero = DRConsulta("TipoVenta")
            DRConsulta.Close()
        Catch
        End Try
        ' If the read above throws, its empty Catch leaves Numero at 0, so this gives 1.
        Numero = Numero + 1

        'Creando el Tipo de Venta
        Try
            Sqlstr = "Insert Into TTipoVenta (TipoVenta, Descripcion, TipoRegistro) Values (" _
                   & Numero.ToString() & ", @Descripcion, 'D')"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sqlstr
            Comando.ExecuteNonQuery()
            ' The commit releases the locks. The command's transaction is then cleared, because a
            ' command still tied to a completed transaction cannot run the log insert.
            Transaccion.Commit()
            Comando.Transaction = Nothing
        Catch
            ' Closing the connection while the transaction is still open rolls it back, so a
            ' failed insert leaves no new row.
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=116&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sqlstr))
        End Try 'End del Bloque Try

        'Grabando en la Bitacora
        Try
            Sqlstr = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Descripcion", "Alta de Tipo Venta: " & Numero.ToString() & "-" & CDescripcion.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sqlstr
            Comando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sqlstr))
        Finally
            'Cerrando Conexion con la Base de Datos
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' Rebinds so the new type appears in the list, then clears the entry box for the next
        ' addition.
        DatosTipoVenta.EditItemIndex = -1
        DoDataBind(False, 0)

        CDescripcion.Text = ""

    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub


End Class
