' The page moves a department, with its drivers and vehicles, from one company to another. Each
' request rechecks permission 95. The first load fills an origin-company list and a
' destination-company list. Picking an origin company lists its departments, and picking a
' department shows its drivers and vehicles in two paged grids. Accepting runs one SQL transaction
' that creates the department under the destination company, repoints drivers and vehicles to it,
' reassigns the origin's movements, writes a log row and commits; any failing step rolls back and
' redirects to the error page named in Application state.
Imports System.Data.SqlClient

Public Class transfiere_depto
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
    ''' ASP.NET runs Page_Load before the control event handlers, so the identifier refresh and the
    ''' permission check below happen on every postback too, ahead of any selection change or the
    ''' Accept click.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Permisos As ClassSelvoto

        Try
            ' Session("idenvalidar") is recomputed from the session id, its previous value and the
            ' posted idenvalidar2 field, then copied into the idenvalidar control so the next post
            ' carries it back.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            ' Response.Redirect ends the request here, so a failure in the identifier step never
            ' reaches the permission check.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        ' Permiso is called with the refreshed identifier and permission number 95. It yields 0
        ' for an error, -1 for no privilege, 1 for allowed or 2 for suspended; any other value
        ' falls through with no redirect and no user labels filled.
        Permisos = New ClassSelvoto()

        ' Verifica si el usuario tiene permiso de acceder a esta pagina
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 95)
            Case 0
                ' This redirect also carries the database and server names from Application state,
                ' in the ref field.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Transferir Deptos a otra Empresa"
                Session("mensaje3") = "Opcion: Transferir Deptos" & " " & " / empresas "
                ' The denial and suspension branches leave three Session message lines and go to
                ' the same page and query string that the success path of BtnAceptar_Click uses.
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Permisos.SobreNombre
                ' This runs on every allowed request, so CNumUsuario always holds the current user
                ' number that BtnAceptar_Click later logs as @NumUsuario.
                CNumUsuario.Text = Permisos.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The lists are filled only on the first load. On postback, view state keeps their items
        ' and selections, and rebinding would wipe the user's choices.
        If Not (Page.IsPostBack) Then
            Dim MiConnection As SqlConnection = Nothing
            Dim MiDataAdapter As SqlDataAdapter = Nothing
            Dim MiDataSet As DataSet
            Dim Cadena As String
            Dim Comando As String

            Cadena = Application("Conexion")
            Comando = ""

            Try
                MiConnection = New SqlConnection(Cadena)
                MiConnection.Open()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            '==========================================================================
            '         Carga el combo de las empresas para los conductores y vehiculos
            '==========================================================================
            Try
                ' A company qualifies as an origin only if its number is above 0, its name is not
                ' 'BORRADO.', it has at least one department, and it has at least one vehicle or
                ' one driver. For example, a company with 2 departments, 0 vehicles and 3 drivers
                ' is listed, while one with departments but neither drivers nor vehicles is not.
                Comando = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 " & _
                    "and  RazonSocial <> 'BORRADO.' and (Select Count (*) From TDeptos Where NumEmpresa = " & _
                    "TEmpresas.NumEmpresa) > 0 and ((Select Count (*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 or " & _
                    "(Select Count (*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa) > 0) Order By RazonSocial "

                MiDataAdapter = New SqlDataAdapter(Comando, MiConnection)
                MiDataSet = New DataSet()
                MiDataAdapter.Fill(MiDataSet, "TEmpresas")
                EmpresaOrigen.DataTextField = "RazonSocial"
                EmpresaOrigen.DataValueField = "NumEmpresa"
                EmpresaOrigen.DataSource = MiDataSet.Tables("TEmpresas").DefaultView
                EmpresaOrigen.DataBind()
                ' The blank entry at index 0 leaves no company selected at first, so choosing a
                ' real one changes the index and raises EmpresaOrigen_SelectedIndexChanged.
                EmpresaOrigen.Items.Insert(0, "")
            Catch
                ' In this catch the connection is closed before the redirect, because no Finally
                ' covers the first query.
                MiConnection.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=30&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
            End Try

            'Carga las empresas destino y las ordena alfabéticamente
            Try
                ' Destination companies need no departments, drivers or vehicles. They need only a
                ' positive number, a name other than 'BORRADO.' and TipoEmpresa 0, 1 or 2.
                Comando = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 and  RazonSocial <> 'BORRADO.' " & _
                    "and  TipoEmpresa in (0,1,2) Order By RazonSocial "

                MiDataAdapter = New SqlDataAdapter(Comando, MiConnection)
                MiDataSet = New DataSet()
                MiDataAdapter.Fill(MiDataSet, "TEmpresas")
                EmpresaDestino.DataTextField = "RazonSocial"
                EmpresaDestino.DataValueField = "NumEmpresa"
                EmpresaDestino.DataSource = MiDataSet.Tables("TEmpresas").DefaultView
                EmpresaDestino.DataBind()
                EmpresaDestino.Items.Insert(0, "")
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=30&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
            Finally
                ' The single connection opened above serves both queries and is closed here,
                ' whether the second query succeeds or fails.
                MiConnection.Close()
                MiConnection = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DeptoOrigen for the chosen company. A department is kept only if at least one
    ''' driver or vehicle points to it, so empty departments cannot be picked for transfer.
    ''' </summary>
    Private Sub EmpresaOrigen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpresaOrigen.SelectedIndexChanged
        Dim MiConnection As SqlConnection = Nothing
        Dim MiDataAdapter As SqlDataAdapter = Nothing
        Dim MiDataSet As DataSet
        Dim Cadena As String

        Dim Comando As String

        Cadena = Application("Conexion")
        Comando = ""

        Try
            MiConnection = New SqlConnection(Cadena)
            MiConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Carga los departamentos de la empresa origen
        Try
            Comando = "Select NumDepto, Descripcion From TDeptos " & _
                "Where NumEmpresa = @NumEmpresa and ((Select Count (*) From TConductores Where NumDepto = TDeptos.NumDepto)>0 or (Select Count (*) From TVehiculos Where NumDepto = TDeptos.NumDepto)>0)"

            MiDataAdapter = New SqlDataAdapter(Comando, MiConnection)
            ' The selected item's value, a NumEmpresa from the list binding, is passed as a
            ' parameter rather than joined into the SQL text.
            MiDataAdapter.SelectCommand.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
            MiDataSet = New DataSet()
            MiDataAdapter.Fill(MiDataSet, "TDeptos")
            DeptoOrigen.DataTextField = "Descripcion"
            DeptoOrigen.DataValueField = "NumDepto"
            DeptoOrigen.DataSource = MiDataSet.Tables("TDeptos").DefaultView
            DeptoOrigen.DataBind()
            ' A blank first entry again forces a real change of selection before the department
            ' handler fires.
            DeptoOrigen.Items.Insert(0, "")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=31&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            MiConnection.Close()
            MiConnection = Nothing
        End Try
        ' The grids are hidden because their rows still belong to the department chosen before the
        ' company changed.
        DatosConductores.Visible = False
        DatosVehiculos.Visible = False
    End Sub

    ''' <summary>
    ''' Both grids go back to page 0 before rebinding. A new department can have fewer pages, and a
    ''' DataGrid with paging throws when CurrentPageIndex is past the last page.
    ''' </summary>
    Private Sub DeptoOrigen_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles DeptoOrigen.SelectedIndexChanged
        ' Returns to the first page.
        DatosConductores.CurrentPageIndex = 0
        DatosVehiculos.CurrentPageIndex = 0

        ' Display new page with select grid items
        DoDataBindCond()
        DoDataBindVehi()

        DatosConductores.Visible = True
        DatosVehiculos.Visible = True
    End Sub

    ' Re-usable method that rebinds the GRID (could also be called on PageIndexChanged event)

    Protected Sub DoDataBindCond()

        ' Each call opens its own connection, reads every driver of the selected origin department
        ' ordered by name, and binds the whole set to DatosConductores, which then shows the page
        ' at CurrentPageIndex. Callers set that index first.
        Dim MiConnection As SqlConnection = Nothing
        Dim MiDataAdapter As SqlDataAdapter = Nothing
        Dim MiDataSet As DataSet
        Dim Cadena As String

        Dim Comando As String

        Cadena = Application("Conexion")
        Comando = ""

        Try
            MiConnection = New SqlConnection(Cadena)
            MiConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Comando = "Select Nombre, SobreNombre From TConductores Where NumDepto = @NumDepto" & _
                " Order By Nombre"

            MiDataAdapter = New SqlDataAdapter(Comando, MiConnection)
            MiDataAdapter.SelectCommand.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
            MiDataSet = New DataSet()
            MiDataAdapter.Fill(MiDataSet, "TConductores")
            DatosConductores.DataSource = MiDataSet.Tables("TConductores").DefaultView
            DatosConductores.DataBind()
        Catch
            ' Code 32 marks a failure in the driver query and carries its SQL text to the error
            ' page.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=32&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            MiConnection.Close()
            MiConnection = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' This mirrors DoDataBindCond for vehicles. It lists Descripcion and Placas ordered by
    ''' description for the selected department, and code 33 marks failures.
    ''' </summary>
    Protected Sub DoDataBindVehi()

        Dim MiConnection As SqlConnection = Nothing
        Dim MiDataAdapter As SqlDataAdapter = Nothing
        Dim MiDataSet As DataSet
        Dim Cadena As String

        Dim Comando As String

        Cadena = Application("Conexion")
        Comando = ""

        Try
            MiConnection = New SqlConnection(Cadena)
            MiConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Comando = "Select Descripcion, Placas From TVehiculos Where NumDepto = @NumDepto" & _
                " Order By Descripcion"

            MiDataAdapter = New SqlDataAdapter(Comando, MiConnection)
            MiDataAdapter.SelectCommand.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
            MiDataSet = New DataSet()
            MiDataAdapter.Fill(MiDataSet, "TVehiculos")
            DatosVehiculos.DataSource = MiDataSet.Tables("TVehiculos").DefaultView
            DatosVehiculos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=33&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            MiConnection.Close()
            MiConnection = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The grid keeps no data between requests, so after the new page index is stored the rows are
    ''' fetched again for that page.
    ''' </summary>
    Private Sub DatosConductores_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosConductores.PageIndexChanged
        DatosConductores.CurrentPageIndex = e.NewPageIndex
        DoDataBindCond()
    End Sub

    ''' <summary>
    ''' This is the vehicle counterpart of the driver paging handler. It stores e.NewPageIndex and
    ''' then rebinds from the database.
    ''' </summary>
    Private Sub DatosVehiculos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosVehiculos.PageIndexChanged
        DatosVehiculos.CurrentPageIndex = e.NewPageIndex
        DoDataBindVehi()
    End Sub

    ''' <summary>
    ''' Every statement below runs through the one MiComando, with its connection, transaction and
    ''' parameter set, and each step only swaps CommandText. The parameter values are taken once,
    ''' from the current list selections and CNumUsuario.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim MiConnection As SqlConnection = Nothing
        Dim MiComando As New SqlCommand
        Dim MiDataReader As SqlDataReader = Nothing
        Dim NumDepto As Integer
        Dim Cadena, Comando As String
        Dim Transaccion As SqlTransaction = Nothing

        Cadena = Application("Conexion")
        Comando = ""

        Try
            MiConnection = New SqlConnection(Cadena)
            MiConnection.Open()
            ' With a local transaction open, SqlClient rejects any command on this connection that
            ' lacks the Transaction property, so MiComando gets it on the next lines.
            Transaccion = MiConnection.BeginTransaction("BajaProducto")
            MiComando.Connection = MiConnection
            MiComando.Transaction = Transaccion
            ' The new department takes the displayed text of the origin department as its
            ' description.
            MiComando.Parameters.AddWithValue("@DescripcionDepto", DeptoOrigen.SelectedItem.Text)
            MiComando.Parameters.AddWithValue("@EmpresaDestino", EmpresaDestino.SelectedItem.Value)
            MiComando.Parameters.AddWithValue("@EmpresaOrigen", EmpresaOrigen.SelectedItem.Value)
            MiComando.Parameters.AddWithValue("@DeptoOrigen", DeptoOrigen.SelectedItem.Value)
            MiComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' Each company name is cut to 22 characters. For example, names of 30 and 10
            ' characters give 14 + 22 + 2 + 10 = 48 characters of log text.
            MiComando.Parameters.AddWithValue("@DescripcionBitacora", "Transf Depto: " & Left(EmpresaOrigen.SelectedItem.Text, 22) & ", " & Left(EmpresaDestino.SelectedItem.Text, 22))
        Catch
            ' MiConnection can still be Nothing if creating it failed, so it is checked before
            ' closing.
            If MiConnection IsNot Nothing Then MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '==================================================
        'Da de alta el nuevo depto Destino
        '==================================================
        Try
            ' This step only creates the destination department; no drivers or vehicles have moved
            ' yet.
            Comando = "Insert Into TDeptos (Descripcion, NumEmpresa) " & _
                "Values (@DescripcionDepto, @EmpresaDestino)"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()
        Catch
            ' Each failing step rolls back all earlier work, including the new department, then
            ' closes the connection and redirects with its own code, so later steps never run. The
            ' codes are 401 for the insert and identity, 402 for drivers, 403 for vehicles, 400
            ' for movement clean-up, -1 for moving movements and 118 for the log.
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=401&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '==================================================
        'Obtiene el numero de depto de este nuevo depto
        '==================================================
        Try
            ' @@IDENTITY is read on the same connection and transaction as the insert, so it gives
            ' the last identity value created there, which here is the new department's NumDepto.
            Comando = "Select @@IDENTITY as ident"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiDataReader = MiComando.ExecuteReader
            MiDataReader.Read()
            NumDepto = MiDataReader.Item("ident")
            ' The reader has to be closed before the next ExecuteNonQuery, because the connection
            ' allows only one open reader at a time.
            MiDataReader.Close()
        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=401&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '===========================================================================
        'Actualiza los conductores para que pertenezcan a la nueva empresa y depto
        '===========================================================================
        Try
            ' NumDepto is an Integer, so its text is joined into the SQL. Drivers are matched only
            ' by the origin department number, and each one gets both the destination company and
            ' the new department.
            Comando = "Update TConductores set NumEmpresa=@EmpresaDestino, NumDepto = " & NumDepto.ToString & " Where NumDepto=@DeptoOrigen"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=402&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '===========================================================================
        'Actualiza los Vehiculos para que pertenezcan a la nueva empresa y depto
        '===========================================================================
        Try
            ' Vehicles are matched and moved the same way as drivers, so both now sit under the
            ' new department created above.
            Comando = "Update TVehiculos set NumEmpresa=@EmpresaDestino, NumDepto = " & NumDepto.ToString & " Where NumDepto=@DeptoOrigen"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=403&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '=========================================================================================
        ' Pone los movimientos de los conductores de este depto como borrado
        '=========================================================================================
        Try
            ' Movements of the origin company and department that name a driver are repointed to
            ' the driver whose SobreNombre is 'borrado.'. If that subquery finds no driver,
            ' NumConductor becomes NULL. If it finds several, SQL Server raises an error and the
            ' whole transfer rolls back.
            Comando = "Update TMovs set NumConductor = (Select NumConductor From TConductores " & _
                "Where SobreNombre = 'borrado.') Where NumConductor > 0 and NumEmpresa=@EmpresaOrigen" & _
                " and NumDepto=@DeptoOrigen"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=400&ref=Movimientos de los Conductores del Departamento&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '=========================================================================================
        ' Pone los movimientos de los Vehiculos de este depto como borrado
        '=========================================================================================
        Try
            ' The same replacement is made for vehicles, using the vehicle whose Placas is
            ' 'borrado.'. No match gives NULL, and several matches give an error that rolls back
            ' the transfer.
            Comando = "Update TMovs set NumVehiculo = (Select NumVehiculo From TVehiculos " & _
                "Where Placas = 'borrado.') Where NumVehiculo > 0 and NumEmpresa=@EmpresaOrigen" & _
                " and NumDepto=@DeptoOrigen"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=400&ref=Movimientos de los Vehiculos del Departamento&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '=========================================================================================
        'Pone los movimientos de este depto en el primer depto de la empresa origen
        '=========================================================================================

        Try
            ' This must stay after the two TMovs updates above. They filter on
            ' NumDepto=@DeptoOrigen, and once this runs that filter no longer matches. If the
            ' origin company has no other department, a 'General' one is created to receive the
            ' movements.
            Comando = "Declare @NumDepto int " & _
                "Select top 1 @NumDepto = NumDepto From TDeptos Where NumEmpresa = @EmpresaOrigen and NumDepto <> @DeptoOrigen" & _
                " If @NumDepto is null Begin " & _
                    "Insert Into TDeptos (Descripcion, NumEmpresa) Values ('General', @EmpresaOrigen)" & _
                    " Set @NumDepto = @@IDENTITY " & _
                "End" & _
                " Update TMovs set NumDepto = @NumDepto Where NumEmpresa=@EmpresaOrigen" & _
                " and NumDepto=@DeptoOrigen"
            ' For example, if origin company 7 holds departments 12, which is moving, and 15,
            ' movements of 7/12 get NumDepto 15. If 12 were its only department, a 'General'
            ' department would be inserted and used instead. The origin department row itself is
            ' not deleted.
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        '==================================================================================
        ' Agrega el movimiento a la tabla de bitacora
        '==================================================================================
        Try
            ' The log row pairs the destination company with the origin department number, not the
            ' new NumDepto read above.
            Comando = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumDepto, Descripcion) " & _
                "Values (@NumUsuario,@EmpresaDestino,@DeptoOrigen,@DescripcionBitacora)"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = Comando
            MiComando.ExecuteNonQuery()

        Catch
            Transaccion.Rollback()
            MiConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Transferencia de Departamento&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        ' Until this commit, none of the steps above is visible outside the transaction.
        Try
            ' Acepta la Transaccion
            Transaccion.Commit()
        Catch
            ' If the commit fails, it is rolled back and code 500 is sent. The Finally closes the
            ' connection on both paths.
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=500&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            MiConnection.Close()
            MiConnection = Nothing
        End Try
        ' This is reached only after a successful commit. It leaves three message lines in Session
        ' for the configuration page, plus a fourth naming the destination company.
        Session("mensaje1") = "Departamento Transferido"
        Session("mensaje2") = "Empresa Origen: " & EmpresaOrigen.SelectedItem.Text
        Session("mensaje3") = "Departamento: " & DeptoOrigen.SelectedItem.Text
        Session("mensaje4") = "Empresa Destino: " & EmpresaDestino.SelectedItem.Text
        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
    End Sub

End Class
