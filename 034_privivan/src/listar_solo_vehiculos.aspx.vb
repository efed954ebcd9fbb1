Imports System.Web.UI
Imports System.Web.SessionState
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls

Partial Class listar_solo_vehiculos
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Load and only calls the empty designer routine, so it sets up no controls or
    ''' state.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Each request first refreshes the validation identifier, then asks Selvoto.Permiso whether
    ''' the user may use the requested opcion. It branches on the result: 0 goes to the error page,
    ''' -1 and 2 store messages in Session and redirect to selvoto.asp, and 1 fills the user labels
    ''' and title. Only on the first load does it build the vehicle search query from the saved
    ''' search text and bind the grid.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Dim Sql As String
        Dim Busqueda As String

        Try
            ' The identifier is recomputed on every request, postbacks included, from the previous
            ' session value and the posted idenvalidar2 in mode 1. The hidden field gets a copy so
            ' the redirect links built in the grid and button handlers can pass it on.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables.Item("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            ' Response.Redirect ends the response here, so the permission check below does not run
            ' after a failure. Line breaks in the error text are passed through
            ' Codificar.QuitarCambioDeLinea before it goes into the query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto

        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), Request("opcion"))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                ' Request("opcion") is a string, and VB converts it when it is compared with the
                ' integer Case values, so "31" matches Case 31.
                Select Case Request("opcion")
                    Case 31
                        Session("mensaje2") = "Privilegio Denegado: Baja Vehiculo"
                        Session("mensaje3") = "Opcion: Eliminar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")

                    Case 34
                        Session("mensaje2") = "Privilegio Denegado: Consulta Vehiculo"
                        Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")

                    Case 32
                        Session("mensaje2") = "Privilegio Denegado: Modificar Vehiculo"
                        Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")

                    Case 93
                        Session("mensaje2") = "Privilegio Denegado: Presupuesto Vehiculo"
                        Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")

                    Case 33
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Vehiculo"
                        Session("mensaje3") = "Opcion: Suspender Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select
            Case 1
                ' CNumUsuario is more than a display label: BajaVehiculo and SuspenderActivar read
                ' it as the @Usuario value written to TBitacora.
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
                Select Case Request("opcion")
                    'Baja de Vehiculo
                    Case 31
                        Titulo.Text = "Baja de Vehiculos"
                        ' Only options 31 and 33 set an action, because they are the two that
                        ' DatosVehiculo_EditCommand handles on this page. Options 32, 34 and 93
                        ' redirect to other pages instead.
                        hdnAccion.Value = "BAJA"
                    Case 34
                        Titulo.Text = "Consulta de Vehiculos"
                        'Modificacion de Vehiculo
                    Case 32
                        Titulo.Text = "Modificacion de Vehiculos"
                    Case 93
                        Titulo.Text = "Presupuesto Disponible de Vehiculos"
                    Case 33
                        Titulo.Text = "Suspender/Activar Vehiculos"
                        hdnAccion.Value = "SUSPENDERACTIVAR"
                End Select
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        Sql = ""
        ' The query is built only on the first request. Later postbacks reuse Session("Sql")
        ' through paging, searching and the refresh after an action.
        If Not Page.IsPostBack Then

            ' Single quotes are doubled so the text stays inside the LIKE literals; for example
            ' O'Neil becomes O''Neil. If there is no saved search, CStr gives "", the pattern
            ' becomes '%%', and every row not marked 'BORRADO.' with a non-null searched column is
            ' listed.
            Busqueda = Replace(CStr(Session("CBusqueda2")), "'", "''")
            Sql = "Select NumVehiculo, Identificador, NumEmpresa, EstadoOper, Placas, Descripcion, CreditoMax, UnidadDeSaldo, TipoSaldo, Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto), Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa) From TVehiculos Where Descripcion <> 'BORRADO.' and " & "(Identificador Like '%" + Busqueda + "%' or Placas like '%" + Busqueda + "%' or Descripcion like '%" + Busqueda + "%') " & "Order by Descripcion"

            ' The query is kept in Session because the DataGrid does not keep its data between
            ' postbacks. DatosVehiculo_PageIndexChanged and the two actions rebind from this copy.
            Session("Sql") = Sql
            DoDataBind(Sql)
            If Session("CBusqueda2") <> "" Then
                CBusqueda2.Text = Session("CBusqueda2")
            End If

            ' Key presses in the search box call the client function submitbuscar with the search
            ' button's id.
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarVehiculo');")
        End If

        ' Avance is set to "1" after a delete or suspend action, and the grid's cell-7 click
        ' script sets it back to 0. So focus returns to the search box only right after an action.
        If Avance.Value = "1" Then
            Javascript.SetFocusControl("CBusqueda2", Page)
        End If

    End Sub
    ''' <summary>
    ''' Fills a DataSet table named TVehiculos from the given query, binds it to DatosVehiculo, and
    ''' then adjusts each displayed row. Cells are read by position, so the cell indexes here and in
    ''' the command handlers must stay in step with the grid's column layout. Any failure redirects
    ''' to the error page with the SQL included in the error text.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Conexion As SqlConnection = Nothing
        Dim AdaptadorSql As SqlDataAdapter = Nothing
        Dim ConStr As String
        Dim Datos As DataSet

        ConStr = Application("Conexion")

        Try
            Conexion = New SqlConnection(ConStr)
            Conexion.Open()
        Catch
            ' If the connection cannot be opened, the redirect ends the response before the fill
            ' below is tried.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            AdaptadorSql = New SqlDataAdapter(Sql, Conexion)
            Datos = New DataSet
            AdaptadorSql.Fill(Datos, "TVehiculos")

            DatosVehiculo.DataSource = Datos.Tables("TVehiculos").DefaultView
            DatosVehiculo.DataBind()
            ' DataGrid.Items holds only the rows of the current page, so only those rows are
            ' adjusted.
            For y As Integer = 0 To DatosVehiculo.Items.Count - 1
                'Baja 
                If Request("opcion") = 31 Then
                    ' Clicking the action cell resets Avance to 0 before the postback, so an
                    ' earlier "1" does not move the focus again.
                    DatosVehiculo.Items(y).Cells(7).Attributes("onclick") = "document.forma.Avance.value=0;"

                End If
                'suspender/activar
                If Request("opcion") = 33 Then
                    DatosVehiculo.Items(y).Cells(7).Attributes("onclick") = "document.forma.Avance.value=0"
                End If

                'Poner carga Libre al vehiculo
                If Request("Opcion") = 93 And DatosVehiculo.Items(y).Cells(11).Text = "2" Then
                    DatosVehiculo.Items(y).Cells(7).Enabled = False
                End If

                'Formatear la cantidad disponible dependiendo del tipo de saldo
                If DatosVehiculo.Items(y).Cells(10).Text = "0" Then
                    DatosVehiculo.Items(y).Cells(5).Text = FormatCurrency(DatosVehiculo.Items(y).Cells(5).Text, -1)
                Else
                    DatosVehiculo.Items(y).Cells(5).Text = FormatNumber(DatosVehiculo.Items(y).Cells(5).Text, -1) & " lt"
                End If

                'si es carga libre
                If DatosVehiculo.Items(y).Cells(11).Text = "2" Then
                    DatosVehiculo.Items(y).Cells(5).Text = "Carga Libre"
                    DatosVehiculo.Items(y).Cells(5).Font.Bold = True
                End If

                'Si esta Suspendido
                If DatosVehiculo.Items(y).Cells(1).Text = "0" Then
                    DatosVehiculo.Items(y).BackColor = System.Drawing.Color.Red
                    DatosVehiculo.Items(y).ForeColor = System.Drawing.Color.White
                End If

            Next y
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' The grid keeps no data across postbacks, so after the new page index is set it is rebound
    ''' from the saved query.
    ''' </summary>
    Private Sub DatosVehiculo_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosVehiculo.PageIndexChanged
        DatosVehiculo.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub
    Private Sub DatosVehiculo_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosVehiculo.EditCommand
        ' This is a string comparison, not a numeric one: "0" and "" fail it, and ids such as "15"
        ' pass.
        If e.Item.Cells(0).Text > "0" Then

            Select Case Request("opcion")
                Case 31
                    ' These controls carry the selected row's company, vehicle and description
                    ' into BajaVehiculo, which reads them instead of taking parameters. Option 33
                    ' fills them the same way for SuspenderActivar.
                    CNumEmpresa.Text = e.Item.Cells(8).Text
                    CNumVehiculo.Text = e.Item.Cells(0).Text
                    CDescripcion.Text = e.Item.Cells(4).Text
                    BajaVehiculo()

                Case 34
                    ' Options 34, 32 and 93 open their own pages. Each link passes tipo=2, the
                    ' row's company and vehicle numbers, and the current validation identifier.
                    Response.Redirect("/privivan/vehiculos/consulta_vehiculo.aspx?tipo=2" & "&NumEmpresa=" & e.Item.Cells(8).Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" + idenvalidar.Value.ToString())

                Case 32
                    Response.Redirect("/privivan/vehiculos/modifica_vehiculo.aspx?tipo=2" & "&NumEmpresa=" & e.Item.Cells(8).Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" + idenvalidar.Value.ToString())

                Case 93
                    Response.Redirect("/privivan/vehiculos/presupuesto_vehiculo.aspx?tipo=2" & "&NumEmpresa=" & e.Item.Cells(8).Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" + idenvalidar.Value.ToString())

                Case 33
                    CNumEmpresa.Text = e.Item.Cells(8).Text
                    CNumVehiculo.Text = e.Item.Cells(0).Text
                    CDescripcion.Text = e.Item.Cells(4).Text
                    SuspenderActivar()
            End Select

        End If
    End Sub
    Private Sub BtnBuscarVehiculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarVehiculo.Click
        BuscarVehiculo()
    End Sub
    ''' <summary>
    ''' Asks Identificador.ObtenerIdentificador in mode 2, using the posted identifier fields, and
    ''' uses its result as the search text before running the search.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        BuscarVehiculo()
    End Sub
    ''' <summary>
    ''' Saves the search text in Session so a later first load of the page shows it again. It then
    ''' rebuilds the same query as Page_Load. The page index is reset to 0 because an index beyond
    ''' the new page count would make the DataGrid fail to bind.
    ''' </summary>
    Protected Sub BuscarVehiculo()

        Dim Sql As String = ""
        Dim Busqueda As String

        Session("CBusqueda2") = CBusqueda2.Text

        Busqueda = Replace(CStr(Session("CBusqueda2")), "'", "''")
        Sql = "Select NumVehiculo, Identificador, NumEmpresa, EstadoOper, Placas, Descripcion, CreditoMax, UnidadDeSaldo, TipoSaldo, Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto), Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa) From TVehiculos Where Descripcion <> 'BORRADO.' and " & "(Identificador like '%" + Busqueda + "%' or Placas Like '%" + Busqueda + "%' or Descripcion Like '%" + Busqueda + "%')  " & "Order by Descripcion"

        Session("Sql") = Sql
        DatosVehiculo.CurrentPageIndex = 0
        DoDataBind(Sql)

    End Sub
    ''' <summary>
    ''' Runs one transaction on a single command. It refuses if any TPosCarga row for the vehicle
    ''' has EstadoActual 7, then deletes the vehicle. Next it moves TIdentificadores rows owned by
    ''' it with TLocalizacionId 6 to the CLocalizacion location and sets NumProp to 0, and writes a
    ''' TBitacora entry. Each failing step rolls back and redirects; success commits and rebinds the
    ''' grid.
    ''' </summary>
    Protected Sub BajaVehiculo()
        Dim Sql As String
        Dim ConStr As String = Application("Conexion")
        Dim Conexion As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim Cuantos As Integer
        Dim Dr As SqlDataReader = Nothing
        Dim Trans As SqlTransaction = Nothing
        Dim Aviso As String

        Dim Localizacion As String

        Sql = ""

        Try
            Conexion = New SqlConnection(ConStr)
            Conexion.Open()
            Trans = Conexion.BeginTransaction("BajaVehiculo")
            Comm.Connection = Conexion
            Comm.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Select Count(*) as Cuantos From TPosCarga Where EstadoActual = 7 and NumVehiculo = @Vehiculo"
            ' The parameter stays on Comm, and the delete, update and log statements below also
            ' use @Vehiculo. The collection must therefore not be cleared between steps.
            Comm.Parameters.AddWithValue("@Vehiculo", CNumVehiculo.Text)
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Dr = Comm.ExecuteReader()
            Dr.Read()
            ' When the vehicle has matching rows, the method shows an alert and leaves before any
            ' write. Closing the connection ends the open transaction.
            If Dr("Cuantos") > 0 Then
                Conexion.Close()
                Conexion = Nothing

                Mensaje.alert("ESTE VEHICULO SE ENCUENTRA CARGANDO EN ESTE MOMENTO\n\nTERMINE LA VENTA Y VUELVA A INTERNTARLO")

                Exit Sub
            End If
            Dr.Close()

        Catch
            Trans.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            'Da de baja el vehiculo
            Sql = "Delete From TVehiculos Where NumVehiculo = @Vehiculo"
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=202&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            'Actualiza los tarjetones como Baja
            Sql = "Update TIdentificadores set TLocalizacionId = " & CInt(CLocalizacion.Value) & ", NumProp = 0 Where NumProp = @Vehiculo and TLocalizacionId = 6"
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=374&ref2=" + CLocalizacion.Value + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            'Inserta el numero de Vehiculos
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (@Usuario, @Empresa, @Vehiculo,'Baja de Vehiculo: " & Replace(Left(CDescripcion.Text, 42), "'", "''") & "')"
            Comm.Parameters.AddWithValue("@Usuario", CNumUsuario.Text)
            Comm.Parameters.AddWithValue("@Empresa", CNumEmpresa.Text)
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=Baja de Vehiculo: " + CDescripcion.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Finally runs whether or not the commit succeeds. It closes the connection and
            ' rebinds from the saved query; Session keys are case-insensitive, so "sql" reads the
            ' value stored as "Sql".
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=222&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
            DoDataBind(Session("sql"))
        End Try
        ' Marks that an action just finished, so the next load puts focus back on the search box.
        Avance.Value = "1"
    End Sub
    ''' <summary>
    ''' Sends one batch in a transaction. The batch saves the vehicle's current EstadoOper, flips it
    ''' (0 becomes 1, any other value becomes 0) and logs the change. For example, a vehicle at 1
    ''' becomes 0 and is logged as "Susp de Vehiculo:" followed by its description. A vehicle at 0
    ''' becomes 1 and is logged as "Activar de vehiculo:".
    ''' </summary>
    Protected Sub SuspenderActivar()
        Dim Sql As String, Cuantos As Integer
        Dim ConStr As String = Application("Conexion")
        Dim Conexion As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Trans As SqlTransaction = Nothing
        Dim SqlSuspByLocation As String = ""
        Dim TextoMensaje As String = ""
        Sql = ""
        Try
            Conexion = New SqlConnection(ConStr)
            Conexion.Open()
            Trans = Conexion.BeginTransaction("suspenderVehiculo")
            Comm.Connection = Conexion
            Comm.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Suspende o de-Suspende el vehiculo selecionado
        Sql = "Declare @NumVehiculo int, @EstadoOper int Set @NumVehiculo = @Vehiculo Select @EstadoOper = EstadoOper From TVehiculos Where NumVehiculo = @NumVehiculo Update TVehiculos Set EstadoOper = CASE WHEN EstadoOper = 0 THEN 1 ELSE 0 END Where NumVehiculo = @Vehiculo and NumEmpresa = @Empresa Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (@Usuario, @Empresa, @Vehiculo, CASE WHEN @EstadoOper = 1 THEN 'Susp de Vehiculo:' ELSE 'Activar de vehiculo:' END + '" & Replace(Left(CDescripcion.Text, 41), "'", "''") & "')"

        ' The batch uses all three parameters. The update matches on both vehicle and company,
        ' while the earlier read of EstadoOper matches on the vehicle alone. The alert is queued
        ' before the commit below runs.
        Try
            Comm.Parameters.AddWithValue("@Vehiculo", CNumVehiculo.Text)
            Comm.Parameters.AddWithValue("@Empresa", CNumEmpresa.Text)
            Comm.Parameters.AddWithValue("@Usuario", CNumUsuario.Text)
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            Trans.Rollback()
            Conexion.Close()
            ' Cuantos is never assigned in this method, so the error codes sent are 0 here and 2
            ' after a failed commit.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + CStr(Cuantos) + "&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + CStr(Cuantos + 2) + "&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
            DoDataBind(Session("sql"))
        End Try
        ' As in BajaVehiculo, this makes the next load return focus to the search box.
        Avance.Value = "1"
    End Sub
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        ' Opens the vehicle registration list and passes on the current validation identifier.
        Response.Redirect("/privivan/vehiculos/listar_alta_vehiculo.aspx?idenvalidar=" + idenvalidar.Value)
    End Sub
    Private Sub DatosVehiculo_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosVehiculo.DeleteCommand
        ' Uses the same string guard as EditCommand. It forwards the current opcion with the row's
        ' company and vehicle numbers to listar_vehiculos.aspx.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/vehiculos/listar_vehiculos.aspx?opcion=" + Request("opcion") & "&NumEmpresa=" & e.Item.Cells(8).Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" + idenvalidar.Value.ToString())

        End If
    End Sub
End Class
