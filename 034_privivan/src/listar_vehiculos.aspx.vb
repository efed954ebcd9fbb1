Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Drawing

Partial Class listar_vehiculos
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs at Init, before Page_Load; the designer routine it calls has an empty body, so no
    ''' controls are set up here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs on every request. It validates the link identifier, checks the user's permission for
    ''' the requested opcion and sets the title and actions for that opcion. On the first request
    ''' only, it builds the vehicle search query, binds the grid and fills the company header.
    ''' Postbacks reuse the query saved in Session("Sql") and the control values kept between
    ''' requests.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sql As String
        Dim BaseDeDatos As String

        Try 'Validar Liga
            ' The identifier is requested as single-use from the stored session value and the
            ' posted idenvalidar2. The result is kept in the session and in the hidden idenvalidar
            ' field, because ItemCommand appends that field to the detail-page URLs.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), TipoIdentificador.DeUsoUnico)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while getting the identifier sends the user to the configured error page
            ' with code 1100. The error text first passes through Codificar.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim NuevoUsuario As New ClassSelvoto
        ' The Permiso result picks the branch: 0 is a connection error, -1 means no privilege, 1
        ' grants access and 2 is a suspended user. Any other value matches no case, so the page
        ' goes on with its labels and title unset.
        Select Case NuevoUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Request("opcion")))
            Case 0 'Error de conexion
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Error de Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                ' On denial, mensaje2 and mensaje3 name the refused operation for the selvoto.asp
                ' message page. An opcion not listed here redirects with only mensaje1 set.
                Select Case Request("opcion")
                    Case "31" 'Baja Vehiculo
                        Session("mensaje2") = "Privilegio Denegado: Baja Vehiculo"
                        Session("mensaje3") = "Opcion: Eliminar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "34" 'Consulta Vehiculo
                        Session("mensaje2") = "Privilegio Denegado: Consulta Vehiculo"
                        Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "32" 'Modificacion Vehiculo
                        Session("mensaje2") = "Privilegio Denegado: Modificar Vehiculo"
                        Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "93" 'Presupuesto Vehiculo
                        Session("mensaje2") = "Privilegio Denegado: Presupuesto Vehiculo"
                        Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "33" 'Suspender/Activar Vehiculo
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Vehiculo"
                        Session("mensaje3") = "Opcion: Suspender Conductor/Vehiculo"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case Else
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select
            Case 1  'Permiso Concedido
                LUsuario.Text = NuevoUsuario.SobreNombre
                CNumUsuario.Text = NuevoUsuario.NumUsuario
                ' Each opcion sets the title and points the change-company button back to the
                ' company list with the same opcion. For example, opcion=32 gives "Modificacion de
                ' Vehiculos" and listar_empresas_vehiculo.aspx?opcion=32. Only 31 and 33 set
                ' hdnAccion; the other options leave it unchanged.
                Select Case Request("opcion")
                    Case "31"
                        Titulo.Text = "Baja de Vehiculos"
                        BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31';"
                        hdnAccion.Value = "BAJA"
                    Case "34"
                        Titulo.Text = "Consulta de Vehiculos"
                        BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34';"
                    Case "32"
                        Titulo.Text = "Modificacion de Vehiculos"
                        BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32';"
                    Case "93"
                        Titulo.Text = "Presupuesto Disponible de Vehiculos"
                        BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93';"
                    Case "33"
                        Titulo.Text = "Suspender/Activar Vehiculos"
                        BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33';"
                        hdnAccion.Value = "SUSPENDERACTIVAR"
                End Select
            ' Code 2 is shown as a suspended user and leaves the page the same way as a denial.
            Case 2 'No es una sesion Concurrente
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        Sql = ""
        ' The listing and header are built only on the first load. Later posts rebind from
        ' Session("Sql") or from BuscarVehiculo.
        If Not (Page.IsPostBack) Then
            ' Single quotes in the saved search are doubled so the text can sit inside the LIKE
            ' literals; for example, O'Neil becomes O''Neil. With no saved search, the
            ' concatenation yields '%%', which matches every non-null value.
            Dim Busqueda As String = Replace(CStr(Session("CBusqueda2")), "'", "''")
            ' Val turns a missing or non-numeric NumEmpresa into 0. Rows whose Descripcion is
            ' 'BORRADO.' are excluded, and the search text may match Identificador, Placas or
            ' Descripcion. DoDataBind reads grid cells by position, so the grid's columns must
            ' stay in line with these fields.
            Sql = "Select NumVehiculo, Identificador, EstadoOper, Placas, Descripcion, CreditoMax, UnidadDeSaldo, TipoSaldo, " & _
                  "Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto) " & _
                  "From TVehiculos " & _
                  "Where NumEmpresa = " & Val(Request("NumEmpresa")) & " and Descripcion <> 'BORRADO.' " & _
                  " and (Identificador like '%" & Busqueda & "%' or Placas like '%" & Busqueda & "%' or Descripcion like '%" & Busqueda & "%') " & _
                  "Order by Descripcion"
            ' The query is saved so that paging and the rebinds after a delete or suspend show the
            ' same result set.
            Session("Sql") = Sql
            DoDataBind(Sql)

            '****************************************** Datos de la Empresa ******************************************
            Dim cn As SqlClient.SqlConnection = Nothing
            Dim cmd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader = Nothing
            BaseDeDatos = Application("Conexion")
            Try
                cn = New SqlClient.SqlConnection(BaseDeDatos)
                cn.Open()
                cmd.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                Sql = "Select NumEmpresa, RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @NumEmpresa"
                ' The company number goes in as a parameter here, unlike the concatenated Val in
                ' the listing query.
                cmd.Parameters.AddWithValue("@NumEmpresa", Request("NumEmpresa"))
                cmd.CommandTimeout = Variables.TimeOutCommand
                cmd.CommandText = Sql
                dr = cmd.ExecuteReader
                ' Read's result is not checked. If no company row exists, or a column is null, the
                ' Text assignments throw, and the Catch turns that into error 160 with the
                ' requested NumEmpresa as ref.
                dr.Read()
                CNumEmpresa.Text = dr.Item("NumEmpresa")
                CRazonSocial.Text = dr.Item("RazonSocial")
                CSiglas.Text = dr.Item("Siglas")
                CRFC.Text = dr.Item("RFC")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Request("NumEmpresa") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            ' The reader is closed before its connection.
            dr.Close()
            cn.Close()
            cn = Nothing
            '************************************************ General ************************************************
            If Not (Session("CBusqueda2") = "") Then CBusqueda2.Text = Session("CBusqueda2")
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarVehiculo');")
        End If
        ' Avance is set to "1" after a delete or suspend and travels back in the hidden field. On
        ' the next request this line puts focus back on the search box.
        If Avance.Value = "1" Then Javascript.SetFocusControl("CBusqueda2", Me.Page)
    End Sub
    ''' <summary>
    ''' Opens a connection, fills table TVehiculos from the given SQL and binds it to the grid. It
    ''' then adjusts each item on the current page; the Finally closes the connection whether
    ''' binding succeeds or fails.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim cn As SqlClient.SqlConnection = Nothing
        Dim da As SqlClient.SqlDataAdapter = Nothing
        Dim I As Integer
        Dim ds As DataSet
        Dim BaseDeDatos As String

        BaseDeDatos = Application("Conexion")
        Try
            cn = New SqlClient.SqlConnection(BaseDeDatos)
            cn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            'Usuarios Conectdos
            da = New SqlClient.SqlDataAdapter(Sql, cn)
            ds = New DataSet
            da.Fill(ds, "TVehiculos")
            DatosVehiculo.DataSource = ds.Tables("TVehiculos").DefaultView
            DatosVehiculo.DataBind()
            ' Cell positions used here: 6 is the action cell, 4 is the amount, and 8, 9 and 1 are
            ' compared against fixed texts.
            For I = 0 To DatosVehiculo.Items.Count - 1
                ' For delete and suspend, clicking the action cell resets Avance to 0 on the
                ' client. If BajaVehiculo exits early because the vehicle is loading, Avance stays
                ' 0 and no focus is forced.
                If Request("opcion") = 31 Then DatosVehiculo.Items(I).Cells(6).Attributes("onclick") = "document.forma.Avance.value=0;"
                If Request("opcion") = 33 Then DatosVehiculo.Items(I).Cells(6).Attributes("onclick") = "document.forma.Avance.value=0"
                ' The key "Opcion" finds the same value as "opcion", because Request lookups
                ' ignore case. For opcion 93, rows whose cell 9 is "2" get a disabled action cell.
                If (Request("Opcion") = 93) And (DatosVehiculo.Items(I).Cells(9).Text = "2") Then DatosVehiculo.Items(I).Cells(6).Enabled = False
                If DatosVehiculo.Items(I).Cells(8).Text = "0" Then
                    ' Passing -1 digits uses the regional default for decimals. For example,
                    ' "1500" under a culture using $ with two decimals becomes "$1,500.00".
                    ' Otherwise the amount is shown as a number with " lt" appended.
                    DatosVehiculo.Items(I).Cells(4).Text = FormatCurrency(DatosVehiculo.Items(I).Cells(4).Text, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                Else
                    DatosVehiculo.Items(I).Cells(4).Text = FormatNumber(DatosVehiculo.Items(I).Cells(4).Text, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " lt"
                End If
                ' This runs after the formatting above, so for these rows "Carga Libre" replaces
                ' the formatted amount.
                If DatosVehiculo.Items(I).Cells(9).Text = "2" Then
                    DatosVehiculo.Items(I).Cells(4).Text = "Carga Libre"
                    DatosVehiculo.Items(I).Cells(4).Font.Bold = True
                End If
                ' Rows whose cell 1 is "0" are drawn white on red.
                If DatosVehiculo.Items(I).Cells(1).Text = "0" Then
                    DatosVehiculo.Items(I).BackColor = Color.Red
                    DatosVehiculo.Items(I).ForeColor = Color.White
                End If
            Next I
        Catch
            ' Any binding or formatting error redirects with code -1 and the failing SQL.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' The new page index takes effect only on a rebind, so the last saved query is run again.
    ''' </summary>
    Private Sub DatosVehiculo_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosVehiculo.PageIndexChanged
        DatosVehiculo.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub
    Private Sub DatosVehiculo_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosVehiculo.ItemCommand
        ' This is a string comparison: "12" passes, while "0", "" and "-1" do not, because '-'
        ' sorts before '0'.
        If e.Item.Cells(0).Text > "0" Then
            ' Delete (31) and suspend (33) copy the vehicle number and description from cells 0
            ' and 3 into labels and act on this page. Options 34, 32 and 93 redirect to a detail
            ' page with the company, the vehicle and the current identifier.
            Select Case Request("opcion")
                Case "31"
                    CNumVehiculo.Text = e.Item.Cells(0).Text
                    CDescripcion.Text = e.Item.Cells(3).Text
                    BajaVehiculo()
                Case "34"
                    Response.Redirect("/privivan/vehiculos/consulta_vehiculo.aspx?tipo=1&NumEmpresa=" & CNumEmpresa.Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case "32"
                    Response.Redirect("/privivan/vehiculos/modifica_vehiculo.aspx?tipo=1&NumEmpresa=" & CNumEmpresa.Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case "93"
                    Response.Redirect("/privivan/vehiculos/presupuesto_vehiculo.aspx?tipo=1&NumEmpresa=" & CNumEmpresa.Text & "&NumVehiculo=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case "33"
                    CNumVehiculo.Text = e.Item.Cells(0).Text
                    CDescripcion.Text = e.Item.Cells(3).Text
                    SuspenderActivar()
            End Select
        End If
    End Sub
    Private Sub BtnBuscarVehiculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarVehiculo.Click
        BuscarVehiculo()
    End Sub
    ''' <summary>
    ''' Reads a Normal-type identifier and uses it as the search text; a failure redirects with code
    ''' 1100 and back=0.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), TipoIdentificador.Normal)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=0&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        BuscarVehiculo()
    End Sub
    ''' <summary>
    ''' Saves the search text, then builds the same query as Page_Load. The company comes from the
    ''' CNumEmpresa label filled on first load, not from the query string.
    ''' </summary>
    Protected Sub BuscarVehiculo()
        Dim Sql As String = ""

        Session("CBusqueda2") = CBusqueda2.Text
        Dim Busqueda As String = Replace(CStr(Session("CBusqueda2")), "'", "''")
        Sql = "Select NumVehiculo, Identificador, EstadoOper, Placas, Descripcion, CreditoMax, UnidadDeSaldo, TipoSaldo, " & _
              "Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto) " & _
              "From TVehiculos " & _
              "Where Descripcion <> 'BORRADO.' and " & _
              "(Identificador like '%" & Busqueda & "%' or Placas Like '%" & Busqueda & "%' or Descripcion Like '%" & Busqueda & "%') and " & _
              "NumEmpresa = " & Val(CNumEmpresa.Text) & " " & _
              "Order by Descripcion"
        Session("Sql") = Sql
        ' The page index resets before binding, because a DataGrid throws when CurrentPageIndex is
        ' past the last page of a shorter result.
        DatosVehiculo.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub
    ''' <summary>
    ''' Deletes the vehicle inside one transaction. First it checks that the vehicle has no
    ''' TPosCarga row with EstadoActual 7. It then deletes the row, moves its TIdentificadores rows,
    ''' writes a TBitacora entry and commits, and finally rebinds the grid.
    ''' </summary>
    Protected Sub BajaVehiculo()
        Dim cn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Sql, BaseDeDatos As String
        Dim tr As SqlClient.SqlTransaction = Nothing
        BaseDeDatos = Application("Conexion")
        dr = Nothing
        Sql = ""
        Try
            cn = New SqlClient.SqlConnection(BaseDeDatos)
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            'Verificar Si Esta cargando
            Sql = "Select Count(*) as Cuantos From TPosCarga Where EstadoActual = 7 and NumVehiculo = @NumVehiculo"
            ' Every later statement runs on this same command, and its Parameters collection keeps
            ' growing. @NumVehiculo is added once here and reused, and each later step adds only
            ' its new names.
            cmd.Parameters.AddWithValue("@NumVehiculo", CNumVehiculo.Text)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader
            dr.Read()
            ' While the vehicle is loading, the method alerts and leaves before any write. Nothing
            ' is committed, and Avance is not set to "1".
            If dr.Item("Cuantos") > 0 Then
                cn.Close()
                cn = Nothing
                Mensaje.alert("ESTE VEHICULO SE ENCUENTRA CARGANDO EN ESTE MOMENTO\n\nTERMINE LA VENTA Y VUELVA A INTERNTARLO")
                Exit Sub
            Else
                ' The reader must be closed before ExecuteNonQuery, because a SqlConnection allows
                ' only one open reader at a time unless MARS is enabled.
                dr.Close()
            End If
        Catch ex As Exception
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try 'Borrar Vehiculo
            Sql = "Delete From TVehiculos Where NumVehiculo = @NumVehiculo"
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=202&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try ' Ajustar Localizacion de los Extras
            ' Rows with TLocalizacionId 6 whose NumProp is the deleted vehicle get the
            ' CLocalizacion location and NumProp 0.
            Sql = "Update TIdentificadores set TLocalizacionId = @TLocalizacionId, NumProp = 0 Where NumProp = @NumVehiculo and TLocalizacionId = 6"
            cmd.Parameters.AddWithValue("@TLocalizacionId", CLocalizacion.Value)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=374&ref2=" + CLocalizacion.Value + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try ' Insertar en Bitacora
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (" & _
            "@NumUsuario,@NumEmpresa,@NumVehiculo," & _
            "'Baja de Vehiculo: ' + @Descripcion)"
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ' The description is cut to 42 characters. With the 18-character prefix 'Baja de
            ' Vehiculo: ', the logged text is at most 60 characters.
            cmd.Parameters.AddWithValue("@Descripcion", Left(CDescripcion.Text, 42))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=" & "Baja de Vehiculo: " + CDescripcion.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' The Finally closes the connection and rebinds from the saved query, so the deleted
            ' row disappears from the grid. Session keys ignore case, so "sql" finds "Sql".
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=222&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
            DoDataBind(Session("sql"))
        End Try
        Avance.Value = "1"
    End Sub
    ''' <summary>
    ''' Runs one batch in a transaction. The batch reads the current EstadoOper, flips it and logs
    ''' the change under the previous state. Old 1 becomes 0 and logs "Susp de Vehiculo:". Old 0
    ''' becomes 1 and logs "Activar de Vehiculo:". Any other value, such as 2, becomes 0 and logs
    ''' "Activar de Vehiculo:".
    ''' </summary>
    Protected Sub SuspenderActivar()
        ' CodigoError keeps its default 0, so the two error redirects send err=0 and err=2.
        Dim CodigoError As Integer
        Dim cn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim BaseDeDatos As String
        Dim tr As SqlClient.SqlTransaction = Nothing
        Dim Query As String = ""

        BaseDeDatos = Application("Conexion")
        dr = Nothing
        Sql = ""
        Query = ""
        Try
            cn = New SqlClient.SqlConnection(BaseDeDatos)
            cn.Open()
            tr = cn.BeginTransaction("suspenderVehiculo")
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Sql = "Declare @NumVehiculo int, @EstadoOper int " & _
            "Set @NumVehiculo = @pNumVehiculo " & _
            "Select @EstadoOper = EstadoOper From TVehiculos Where NumVehiculo = @NumVehiculo " & _
            "Update TVehiculos Set EstadoOper = CASE WHEN EstadoOper = 0 THEN 1 ELSE 0 END Where NumVehiculo = @NumVehiculo " & _
            "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (" & _
            "@pNumUsuario,@pNumEmpresa, @NumVehiculo, CASE WHEN @EstadoOper = 1 THEN 'Susp de Vehiculo:' ELSE 'Activar de Vehiculo:' END + @pDescripcion)"
        ' The parameters carry a p prefix so that the batch can declare its own local @NumVehiculo
        ' without a name clash.
        cmd.Parameters.AddWithValue("@pNumVehiculo", CNumVehiculo.Text)
        cmd.Parameters.AddWithValue("@pNumUsuario", CNumUsuario.Text)
        cmd.Parameters.AddWithValue("@pNumEmpresa", CNumEmpresa.Text)
        ' Cut to 41 characters, so the log text is at most 58 characters with 'Susp de Vehiculo:'
        ' or 61 with 'Activar de Vehiculo:'.
        cmd.Parameters.AddWithValue("@pDescripcion", Left(CDescripcion.Text, 41))

        Try
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
            ' The success alert is queued before the commit. A commit failure still redirects to
            ' the error page.
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + CodigoError.ToString + "&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + (CodigoError + 2).ToString + "&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
            ' The rebind shows the toggled state. Avance then goes to "1" so the next request
            ' focuses the search box.
            DoDataBind(Session("sql"))
        End Try
        Avance.Value = "1"
    End Sub
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        ' Opens the new-vehicle page for the company shown in the header.
        Response.Redirect("/privivan/vehiculos/alta_vehiculo.aspx?NumEmpresa=" & CNumEmpresa.Text)
    End Sub
End Class
