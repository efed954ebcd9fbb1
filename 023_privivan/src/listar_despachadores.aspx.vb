Imports System.Drawing
Imports System.Data.SqlClient

Partial Class listar_despachadores
    Inherits System.Web.UI.Page

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Runs on every request, first load and postbacks alike. It refreshes the identifier kept in
    ''' session, asks ClassSelvoto.Permiso whether the user may use the option passed in "opcion",
    ''' and then sets up the page. Only on the first load does it build the listing query, store it
    ''' in Session("Sql") and bind the grid. Paging, searching and the in-place actions later rebind
    ''' from that stored query.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ConsultaSql As String
        Try
            ' Session("CadenaLID") is filled from whatever Identificador.ObtenerCadenaLID returns
            ' for the client's REMOTE_ADDR.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Mode 1 takes the current session value and the posted idenvalidar2, and the result
            ' replaces Session("idenvalidar"). The hidden field copy is what the redirects in
            ' DatosDespachador_EditCommand and BtnAlta_Click append as the idenvalidar query
            ' value.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            ' A failure in either identifier call sends the user to the error page with err=1100.
            ' The error text is passed through Codificar.QuitarCambioDeLinea before it goes into
            ' the query string. Response.Redirect with a single argument ends the request, so the
            ' permission check below is not reached.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description))
        End Try

        Dim classradecpp As New ClassSelvoto
        ' Permiso's result chooses the path: 0 goes to the error page, -1 and 2 go to selvoto.asp
        ' with messages, and 1 fills in the user and the title. Any other result, or -1 with an
        ' opcion not listed below, redirects nowhere, so the rest of Page_Load still runs.
        Select Case classradecpp.Permiso(Application("Conexion"), Session("idenvalidar"), Request("opcion"))
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&error=" & Codificar.QuitarCambioDeLinea(Err.Description))

            Case -1
                ' The three session messages are set before redirecting to selvoto.asp with
                ' mensaje=1. Only mensaje2 and mensaje3 depend on the option.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Select Case Request("opcion")
                    Case 21
                        Session("mensaje2") = "Privilegio Denegado: Baja Despachador"
                        Session("mensaje3") = "Opcion: Eliminar Despachador"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 25
                        Session("mensaje2") = "Privilegio Denegado: Consulta Despachador"
                        Session("mensaje3") = "Opcion: Consultar Despachador"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 22
                        Session("mensaje2") = "Privilegio Denegado: Modificar Despachador"
                        Session("mensaje3") = "Opcion: Editar Despachador"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case 24
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Despachador"
                        Session("mensaje3") = "Opcion: Suspender Despachador"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case PRIVILEGIOS.ABONO_CARGO_A_DESPACHADOR
                        Session("mensaje2") = "Privilegio Denegado: Cargo/Abono Despachador"
                        Session("mensaje3") = "Opcion: Cargo y Abono a Despachador"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select

            ' Result 2 sends the user away with the suspended-user messages whatever the option
            ' is.
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")

            Case 1
                ' These values come from the same ClassSelvoto instance after Permiso returned 1.
                ' CNumUsuario later supplies @NumUsuario for the TBitacora inserts in
                ' BajaDespachador and SuspenderActivar.
                LUsuario.Text = classradecpp.SobreNombre
                CNumUsuario.Text = classradecpp.NumUsuario
                Select Case Request("opcion")
                    Case 21
                        Me.Titulo.Text = "Baja de Despachadores"
                        ' hdnAccion is set only for options 21 and 24. Those are the two options
                        ' whose action runs on this page; the other options redirect from
                        ' DatosDespachador_EditCommand.
                        hdnAccion.Value = "BAJA"
                    Case 25
                        Me.Titulo.Text = "Consulta de Despachadores"
                    Case 22
                        Me.Titulo.Text = "Modificacion de Despachadores"
                    Case 24
                        Me.Titulo.Text = "Suspender o Activar Despachadores"
                        hdnAccion.Value = "SUSPENDERACTIVAR"
                    Case PRIVILEGIOS.ABONO_CARGO_A_DESPACHADOR
                        Me.Titulo.Text = "Cargo o Abono a Despachadores"
                End Select

        End Select

        ' On postbacks no query is built here, because the grid is rebound only by the event
        ' handlers that run after Page_Load.
        ConsultaSql = ""
        ' The query skips rows named 'BORRADO.' and rows with NumDesp of 0 or less. The search
        ' text is matched as a substring of Identificador, SobreNombre or Nombre, with single
        ' quotes doubled so they stay inside the literal. An empty search gives '%%', which
        ' matches every non-null value. The CreditoMax column shown is CreditoMax plus Saldo; for
        ' example, 1000 and -200 give 800.
        If Not (Page.IsPostBack) Then '///Es la primera vez que se carga la forma
            '///////Preparar los datos par el DataGrid......
            ConsultaSql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Saldo, Nombre, CreditoMax=(CreditoMax-(-Saldo)) " & _
             "From TDespachadores " & _
             "Where Nombre <> 'BORRADO.' and " & _
             "(Identificador Like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or SobreNombre like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or Nombre like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%') and NumDesp > 0 " & _
             "Order by Nombre"
            ' The stored query is reused by DatosDespachador_PageIndexChanged and by the rebinding
            ' after BajaDespachador and SuspenderActivar. Those handlers cannot rebuild it from
            ' the search box.
            Session("Sql") = ConsultaSql

            DoDataBind(ConsultaSql)
            ' Puts the remembered search back into the box so it matches the rows shown.
            If Session("CBusqueda2") <> "" Then
                CBusqueda2.Text = Session("CBusqueda2")
            End If
            '///Asignamos la funcion de OnKeyPress que busca el numero
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarDespachador');")
        End If

        ' BajaDespachador and SuspenderActivar set Avance to "1", and the onclick added to the
        ' grid's action cell sets it to 0 in the browser. So the search box gets focus on a
        ' postback after an action unless that postback came from the action cell.
        If Avance.Value = "1" Then
            Javascript.SetFocusControl("CBusqueda2", Me.Page)
        End If
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub Page_Load -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Protected Sub DoDataBind(ByVal Sql As String)
        ' Opens a connection, fills a DataSet table named TDespachadores, binds it to
        ' DatosDespachador, and then restyles each rendered row. Every caller passes either a
        ' freshly built query or the one kept in Session("Sql").
        Dim conn As SqlConnection = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim ds As DataSet = Nothing
        Dim Conexion As String = Application("Conexion")
        Try
            conn = New SqlConnection(Conexion)
            conn.Open()
        Catch
            ' A failed open redirects with the database and server names from Application. Because
            ' the redirect ends the request, the fill below is not attempted.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            da = New SqlDataAdapter(Sql, conn)
            ds = New DataSet
            da.Fill(ds, "TDespachadores")
            '/// Carga los datos en el DataGrid
            Me.DatosDespachador.DataSource = ds.Tables("TDespachadores").DefaultView
            Me.DatosDespachador.DataBind()
            ' VirtualItemCount only affects the DataGrid when AllowCustomPaging is true.
            Me.DatosDespachador.VirtualItemCount = 500
            '/// Cambios en el link que despliega la edicion......
            For i As Integer = 0 To Me.DatosDespachador.Items.Count - 1
                ' Request("opcion") is a string compared with an integer, so Visual Basic converts
                ' it. For options 21 and 24, clicking cell 6 resets Avance to 0 before the
                ' postback, so Page_Load does not move focus to the search box.
                If Request("opcion") = 21 Then
                    Me.DatosDespachador.Items(i).Cells(6).Attributes("onclick") = "document.forma.Avance.value=0;"
                End If
                If Request("opcion") = 24 Then
                    Me.DatosDespachador.Items(i).Cells(6).Attributes("onclick") = "document.forma.Avance.value=0"
                    ' For option 24, a row whose second cell reads "2" gets its action cell
                    ' disabled, so it cannot be toggled from this page.
                    If Me.DatosDespachador.Items(i).Cells(1).Text = "2" Then
                        Me.DatosDespachador.Items(i).Cells(6).Enabled = False
                    End If
                End If

                ' Rows whose second cell is "0" are drawn red on white and rows whose second cell
                ' is "2" are drawn blue on white. Other values keep the grid's own style.
                If Me.DatosDespachador.Items(i).Cells(1).Text = "0" Then
                    Me.DatosDespachador.Items(i).BackColor = Color.Red
                    Me.DatosDespachador.Items(i).ForeColor = Color.White
                End If
                If Me.DatosDespachador.Items(i).Cells(1).Text = "2" Then
                    Me.DatosDespachador.Items(i).BackColor = Color.Blue
                    Me.DatosDespachador.Items(i).ForeColor = Color.White
                End If
            Next
        Catch
            ' Any error while filling, binding or styling goes to the error page with back=-2, and
            ' the SQL text is passed to QuitarCambioDeLinea along with the message.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Finally also runs when the redirect above aborts the request, so the connection
            ' opened here is released.
            conn.Close()
            conn = Nothing
        End Try
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub DoDataBind -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Private Sub DatosDespachador_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosDespachador.PageIndexChanged
        ' A DataGrid shows a new page only after being given its data again, so the page index is
        ' set first and then the stored query is rebound.
        Me.DatosDespachador.CurrentPageIndex = e.NewPageIndex
        Call DoDataBind(Session("Sql"))
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub DatosDespachador_PageIndexChanged -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Private Sub DatosDespachador_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDespachador.EditCommand
        ' This is a string comparison. "10" > "0" is true, while an empty cell or a cell starting
        ' with "&" compares lower and does nothing.
        If e.Item.Cells(0).Text > "0" Then
            Select Case Request("opcion")
                Case 21
                    ' For options 21 and 24 the chosen row is copied into CNumDespachador and
                    ' CNombre. The work is then done on this page, not by redirecting.
                    ' BajaDespachador reads the name again from the database, while
                    ' SuspenderActivar uses CNombre as its @Nombre.
                    CNumDespachador.Text = e.Item.Cells(0).Text
                    CNombre.Text = Trim(e.Item.Cells(3).Text)
                    Call BajaDespachador()
                Case 25
                    ' Options 25, 22 and the charge/credit option open their own pages, passing
                    ' the row's first cell as NumDespachador along with the current idenvalidar.
                    Response.Redirect("/privivan/despachadores/consulta_despachador.aspx?NumDespachador=" & e.Item.Cells(0).Text & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                Case 22
                    Response.Redirect("/privivan/despachadores/modifica_despachador.aspx?NumDespachador=" & e.Item.Cells(0).Text & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
                Case 24
                    CNumDespachador.Text = e.Item.Cells(0).Text
                    CNombre.Text = e.Item.Cells(3).Text
                    Call SuspenderActivar()
                Case PRIVILEGIOS.ABONO_CARGO_A_DESPACHADOR
                    Response.Redirect("/privivan/despachadores/abono_cargo_despachador.aspx?NumDespachador=" & e.Item.Cells(0).Text & "&idenvalidar=" & Me.idenvalidar.Value.ToString)
            End Select
        End If
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub DatosDespachador_EditCommand -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Private Sub BtnBuscarDespachador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarDespachador.Click
        Call BuscarDespachador()
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub BtnBuscarDespachador_Click -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            ' Mode 2 takes the posted idenvalidar instead of the session copy. Its result becomes
            ' the search text, and the search then runs with it.
            Me.CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description))
        End Try
        Call BuscarDespachador()
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub BtnLeer_Click -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Protected Sub BuscarDespachador()
        ' Stores the search text in Session("CBusqueda2"), builds the same listing query as the
        ' first load, and keeps it in Session("Sql") for later paging and rebinding.
        Dim ConsultaSql As String
        ConsultaSql = ""
        Session("CBusqueda2") = Me.CBusqueda2.Text
        ConsultaSql = "Select NumDesp, Identificador, EstadoOper, SobreNombre, Saldo, Nombre, CreditoMax=(CreditoMax-(-Saldo)) " & _
             "From TDespachadores " & _
             "Where Nombre <> 'BORRADO.' and " & _
             "(Identificador like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or SobreNombre Like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%' or Nombre Like '%" & Replace(Session("CBusqueda2"), "'", "''") & "%') and NumDesp > 0 " & _
             "Order by Nombre"
        Session("Sql") = ConsultaSql
        ' The page index goes back to 0 because the new result may have fewer pages. A DataGrid
        ' throws when CurrentPageIndex is beyond its page count.
        Me.DatosDespachador.CurrentPageIndex = 0
        DoDataBind(ConsultaSql)
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub BuscarDespachador -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Protected Sub BajaDespachador()
        ' Within one transaction this reads the despachador's name, deletes the TDespachadores
        ' row, moves its identifiers, and writes a TBitacora entry. Each failing step calls
        ' CerrarConexion, which rolls back, and then redirects with its own err code. The redirect
        ' ends the request, so the later steps and the commit never run.
        Dim conection As String = Application("Conexion")
        Dim conn As SqlConnection = Nothing
        Dim comm As New SqlCommand
        Dim reader As SqlDataReader = Nothing
        Dim ConsultaSql, NombreDespachador, SobrenombreDespachador As String
        Dim trans As SqlTransaction = Nothing

        ConsultaSql = ""
        NombreDespachador = ""
        SobrenombreDespachador = ""

        Try
            conn = New SqlConnection(conection)
            conn.Open()
            trans = conn.BeginTransaction("BajaDespachador")
            comm.Connection = conn
            comm.Transaction = trans
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        Try
            ' All four statements share this SqlCommand, so these parameters are added once and
            ' reused. @Descripcion is added only before the insert that uses it.
            comm.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
            comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ConsultaSql = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @NumDesp"
            comm.CommandTimeout = TimeOutCommand
            comm.CommandText = ConsultaSql
            reader = comm.ExecuteReader
            ' The return value of Read is not checked. If no row matches, reading the Item values
            ' throws and the catch redirects with err=163.
            reader.Read()
            NombreDespachador = reader.Item("Nombre")
            SobrenombreDespachador = reader.Item("SobreNombre")
            ' The reader must be closed before the next command runs on the same connection,
            ' because an open SqlDataReader blocks other commands on that connection.
            reader.Close()
        Catch
            CerrarConexion(reader, trans, conn)
            Response.Redirect(Application("PaginaError") & "?back=-1&err=163&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        Try
            ConsultaSql = "Delete From TDespachadores Where NumDesp = @NumDesp"
            comm.CommandTimeout = TimeOutCommand
            comm.CommandText = ConsultaSql
            comm.ExecuteNonQuery()
        Catch
            CerrarConexion(reader, trans, conn)
            Response.Redirect(Application("PaginaError") & "?back=-2&err=203&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        Try
            ' CLocalizacion.Value is converted with CInt and put into the SQL text. A non-numeric
            ' value throws inside this Try and leads to err=374. Only identifiers with
            ' TLocalizacionId 4 and NumProp equal to this despachador are changed; they get the
            ' chosen location and NumProp 0.
            ConsultaSql = "Update TIdentificadores set TLocalizacionId = " & CInt(CLocalizacion.Value) & ", NumProp = 0 Where NumProp = @NumDesp and TLocalizacionId = 4"
            comm.CommandTimeout = TimeOutCommand
            comm.CommandText = ConsultaSql
            comm.ExecuteNonQuery()
        Catch
            CerrarConexion(reader, trans, conn)
            Response.Redirect(Application("PaginaError") & "?back=-2&err=374&ref2=" & CLocalizacion.Value & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        Try
            ' The name is cut to 39 characters. With the 21-character prefix, the description is
            ' at most 60 characters; a 50-character name keeps only its first 39.
            comm.Parameters.AddWithValue("@Descripcion", "Baja de Despachador: " & Left(NombreDespachador, 39))
            ConsultaSql = "Insert Into TBitacora (NumUsuario, NumDespachador, Descripcion) " & _
                          "Values (@NumUsuario, @NumDesp, @Descripcion)"
            comm.CommandTimeout = TimeOutCommand
            comm.CommandText = ConsultaSql
            comm.ExecuteNonQuery()
        Catch
            CerrarConexion(reader, trans, conn)
            Response.Redirect(Application("PaginaError") & "?back=-2&err=118&ref=Baja de Despachador: " & NombreDespachador & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        Try
            ' This is reached only if all four statements succeeded. A failed commit is rolled
            ' back and redirected with err=223. Finally closes the connection and rebinds the grid
            ' from the stored query.
            trans.Commit()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=223&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        Finally
            conn.Close()
            conn = Nothing
            Call DoDataBind(Session("sql"))
        End Try

        ' Marks that an action finished, which Page_Load checks on the next request.
        Avance.Value = "1"

    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub BajaDespachador -  - - - - - - - - - - - - - - -- 

    '///////////////////////////////////////////////////////////////////////////////////////////
    Protected Sub SuspenderActivar()
        ' iErr is never assigned, so it stays 0. The error codes sent below are therefore 0 for
        ' the statement and 2 for the commit.
        Dim iErr As Integer
        Dim Conexion As String = Application("Conexion")
        Dim conn As SqlConnection = Nothing
        Dim comm As New SqlCommand
        Dim ConsultaSql As String
        Dim trans As SqlTransaction = Nothing

        ConsultaSql = ""

        Try
            conn = New SqlConnection(Conexion)
            conn.Open()
            trans = conn.BeginTransaction("suspenderDespachador")
            comm.Connection = conn
            comm.Transaction = trans

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        ' The batch first saves the current EstadoOper. It then sets 0 to 1 and any other value to
        ' 0, and logs using the saved value. For example, a state of 1 becomes 0 and is logged as
        ' "Susp de Despachador:" plus the name. A state of 0 becomes 1, and a state of 2 becomes
        ' 0; both are logged as "Activar de Despachador:" plus the name.
        ConsultaSql = "Declare @NumDespachador int, @EstadoOper int " & _
                      "Set @NumDespachador = @NumDesp " & _
                      "Select @EstadoOper = EstadoOper From TDespachadores " & _
                      "Where NumDesp = @NumDespachador " & _
                      "Update TDespachadores Set EstadoOper = CASE WHEN EstadoOper = 0 THEN 1 ELSE 0 END " & _
                      "Where NumDesp = @NumDesp " & _
                      "Insert Into TBitacora (NumUsuario, NumDespachador, Descripcion) " & _
                      "Values (@NumUsuario, @NumDesp, CASE WHEN @EstadoOper = 1 THEN 'Susp de Despachador:' ELSE 'Activar de Despachador:' END + @Nombre)"
        Try
            comm.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
            comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The name is cut to 41 characters, so the log text is at most 61 characters with the
            ' 20-character prefix and 64 with the 23-character one.
            comm.Parameters.AddWithValue("@Nombre", Left(CNombre.Text, 41))
            comm.CommandTimeout = TimeOutCommand
            comm.CommandText = ConsultaSql
            comm.ExecuteNonQuery()
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            ' No reader is used here, so Nothing is passed. The rollback inside CerrarConexion
            ' undoes the whole batch.
            CerrarConexion(Nothing, trans, conn)
            Response.Redirect(Application("PaginaError") & "?back=-1&err=" & iErr.ToString & "&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        End Try

        Try
            ' A failed commit is rolled back and redirected. Finally closes the connection and
            ' rebinds the grid from Session("Sql").
            trans.Commit()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=" & (iErr + 2).ToString & "&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSql))
        Finally
            conn.Close()
            conn = Nothing
            Call DoDataBind(Session("Sql"))
        End Try

        Avance.Value = "1"

    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub SuspenderActivar -  - - - - - - - - - - - - - - -- 

    Private Sub CerrarConexion(ByVal reader As SqlDataReader, ByVal trans As SqlTransaction, ByVal conn As SqlConnection)
        ' The reader is closed first because the connection cannot run the rollback while a reader
        ' is open on it. Errors from the rollback are ignored, for example when the transaction
        ' has already ended, so the connection is still closed.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        Try
            If trans IsNot Nothing Then trans.Rollback()
        Catch
        End Try
        If conn IsNot Nothing Then conn.Close()
    End Sub

    '///////////////////////////////////////////////////////////////////////////////////////////
    Private Sub BtnAlta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        ' Passes the current idenvalidar on to the add page, as the row action redirects do.
        Response.Redirect("/privivan/despachadores/alta_despachador.aspx?idenvalidar=" & Me.idenvalidar.Value)
    End Sub
    '- - - - - - - - - - - - - - - - - - -  Fin Sub BtnAlta_Click -  - - - - - - - - - - - - - - -- 

End Class
'- - - - - - - - - - - - - - - - - - -  Fin Clase listar_despachadores.aspx -  - - - - - - - - - - - - - - -- 
