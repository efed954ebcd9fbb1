Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
''' <summary>
''' Web Forms page that registers a new kiosk row in TKioscosSelvoto for a station. Every request
''' first refreshes the session identifier and checks privilege 91 through ClassSelvoto.Permiso,
''' redirecting away unless the result is 1. On the first request it fills the station,
''' invoice-series, printer, dispatcher and free loading-position lists, and the first station in
''' the list drives the other queries. Changing the station reloads the station-dependent lists, and
''' changing either series list rebuilds the other without the chosen series. Accepting inserts the
''' kiosk, assigns the chosen positions and writes a log row inside one transaction, then returns to
''' the kiosk list.
''' </summary>
Public Class alta_kiosco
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
    ''' Runs on every request, including postbacks for the button and list events, so the identifier
    ''' refresh and the privilege check happen before any event handler below.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The value returned by ObtenerIdentificador replaces Session("idenvalidar"), and that
            ' session value is then used for the privilege check below.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while refreshing the identifier sends the user to the configured error
            ' page with code 1100. The exception text is passed through QuitarCambioDeLinea before
            ' it goes into the query string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))

        End Try
        Dim Privilegio As ClassSelvoto
        Privilegio = New ClassSelvoto

        ' Result codes: 0 goes to the error page with database and server names, -1 means no
        ' privilege, 1 grants access, and 2 means the user is suspended. Any other value matches
        ' no case, so no redirect happens and the user labels stay unfilled.
        Select Case Privilegio.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The four session messages are set before redirecting with mensaje=1, for the
                ' configuration page to show.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Kioscos"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Privilegio.SobreNombre
                ' CNumUsuario keeps the user number on the page; BtnAceptar_Click later writes it
                ' as NumUsuario in the TBitacora log row.
                CNumUsuario.Text = Privilegio.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select


        ' The lists are only built on the first request. On postbacks they are not rebuilt here;
        ' station and series changes are handled by their SelectedIndexChanged handlers.
        If Not Page.IsPostBack Then

            Dim Comando As SqlClient.SqlCommand
            Dim Conexion As SqlClient.SqlConnection = Nothing
            Comando = New SqlClient.SqlCommand
            Dim Registros As SqlClient.SqlDataReader = Nothing
            Dim SQL As String = ""
            Dim StrConn As String = Application("Conexion")

            Try
                Conexion = New SqlClient.SqlConnection(StrConn)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))

            End Try

            Try
                ' Only stations with NumEs above 0 are listed, sorted by Siglas. After DataBind
                ' the first station is the selected item, and every later query in this block
                ' filters on CNumEs.SelectedItem.
                SQL = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registros = Comando.ExecuteReader
                CNumEs.DataSource = Registros
                CNumEs.DataBind()
            Catch
                If Registros IsNot Nothing Then Registros.Close()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))

            Finally
                ' The reader must be closed before the same connection can run the next
                ' ExecuteReader, because a SqlConnection allows only one open reader at a time
                ' unless multiple active result sets are enabled.
                If Registros IsNot Nothing Then Registros.Close()
            End Try
            Try
                ' Lists series of the selected station plus those with NumEs 0, which appear for
                ' every station. Descripcion is built with T-SQL STR, which right-justifies the
                ' number in 10 characters: for example, 'Serie A' with number 15 shows as 'Serie
                ' A' followed by eight spaces and 15.
                SQL = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = " & CNumEs.SelectedItem.Value & " or NumEs = 0)"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registros = Comando.ExecuteReader
                CSerie1.DataTextField = "Descripcion"
                CSerie1.DataValueField = "NumSerie"
                CSerie1.DataSource = Registros
                CSerie1.DataBind()
                Registros.Close()

                ' The same command text runs a second time because a data reader is forward-only
                ' and the first one was used up binding CSerie1. Both series lists therefore start
                ' with identical items.
                Registros = Comando.ExecuteReader
                CSerie2.DataTextField = "Descripcion"
                CSerie2.DataValueField = "NumSerie"
                CSerie2.DataSource = Registros
                CSerie2.DataBind()

            Catch
                Registros.Close()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=59&error=" & QuitarCambioDeLinea(Err.Description, SQL))

            Finally
                Registros.Close()
            End Try

            Try
                ' Only printers of the selected station with NumImpresora above 0 are offered.
                SQL = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = " & CNumEs.SelectedItem.Value.ToString
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registros = Comando.ExecuteReader
                CNumImpresora.DataSource = Registros
                CNumImpresora.DataBind()
                Registros.Close()
            Catch
                Registros.Close()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))

            End Try


            Try
                ' Dispatchers are not filtered by station. Rows whose SobreNombre is the literal
                ' 'BORRADO.' and rows with NumDesp 0 or below are left out.
                SQL = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' Order By SobreNombre "
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registros = Comando.ExecuteReader
                CNumDesp.DataTextField = "SobreNombre"
                CNumDesp.DataValueField = "NumDesp"
                CNumDesp.DataSource = Registros
                CNumDesp.DataBind()
                Registros.Close()

            Catch
                Registros.Close()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))

            End Try


            Try

                ' Only positions whose NumKioscoSelvoto is 0 are listed. BtnAceptar_Click sets
                ' that column to the new kiosk number for the chosen ones, so a position already
                ' assigned to a kiosk does not show up here again.
                SQL = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = " & CNumEs.SelectedItem.Value.ToString & " and NumKioscoSelvoto = 0"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL


                Registros = Comando.ExecuteReader
                PosicionesDisp.DataValueField = "NumPosCarga"
                PosicionesDisp.DataTextField = "Descripcion"
                PosicionesDisp.DataSource = Registros
                PosicionesDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))

            Finally
                ' This Finally is the last step of the first load, so it closes both the reader
                ' and the connection.
                Registros.Close()
                Conexion.Close()
                Conexion = Nothing
            End Try

        End If
    End Sub


    ''' <summary>
    ''' All writes share one transaction opened here. Each failing step rolls back, closes the
    ''' connection and redirects. Response.Redirect ends the request by aborting the thread, so the
    ''' steps after a failed one never run and Commit is reached only when all of them succeed.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click


        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim transaccion As SqlClient.SqlTransaction = Nothing
        Dim Registros As SqlClient.SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")
        ' These flags are 0 or 1 and are concatenated straight into the insert text, while the
        ' other values go in as parameters.
        Dim EstadoKR, permisoDTickets, permisoDFactura, permisoDPreVenta As Integer

        Comando = New SqlClient.SqlCommand

        Try
            Conexion = New SqlClient.SqlConnection(StrConn)
            Conexion.Open()
            transaccion = Conexion.BeginTransaction
            Comando.Connection = Conexion
            Comando.Transaction = transaccion

        Catch
            If Conexion IsNot Nothing Then Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Duplicate check that works through the exception path. If a kiosk already has this
        ' identifier, Read returns True, the column read succeeds, and the transaction is rolled
        ' back with a redirect. If no row matches, Read returns False and reading the column
        ' throws, so the Catch closes the reader and execution continues to the insert.
        If CIdentificador.Text <> "" Then
            Try
                SQL = "Select * From TKioscosSelvoto Where Identificador = @Identificador"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
                Registros = Comando.ExecuteReader
                Registros.Read()
                ' SQL is reused to hold the identifier that was found, so the value appears in the
                ' error page's detail.
                SQL = Registros("Identificador")
                Registros.Close()
                transaccion.Rollback()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=El Codigo de el Identificador ya esta Asignado a un Kiosco Selvoto&error=" & QuitarCambioDeLinea(Err.Description, SQL))
            Catch
                ' The thread abort raised by the redirect above also lands here, but the runtime
                ' rethrows it at the end of the Catch, so a duplicate never reaches the insert.
                Registros.Close()
            End Try
        End If

        ' EstadoKR is 1 when an identifier was entered and 0 when the field is empty.
        If CIdentificador.Text = "" Then
            EstadoKR = 0
        Else
            EstadoKR = 1
        End If

        If ChkPermitirTickets.Checked Then
            permisoDTickets = 1
        Else
            permisoDTickets = 0
        End If

        If ChkPermitirFactura.Checked Then
            permisoDFactura = 1
        Else
            permisoDFactura = 0
        End If

        If ChkPermitirPV.Checked Then
            permisoDPreVenta = 1
        Else
            permisoDPreVenta = 0
        End If

        Try
            ' Inserts the kiosk row. Values from the dropdowns are passed as their string values,
            ' while the kiosk number and description come straight from the text boxes.
            SQL = "Insert Into TKioscosSelvoto (NumEs, NumKioscoSelvoto, Descripcion, EstadoKR, NumImpresora, NumSerie1, NumSerie2, Identificador, PermitirTickets, PermitirFactura, PermitirPV, NumDespKiosco, TipoImpresora) Values (@NumEs, @NumKioscoSelvoto, @Descripcion, " & EstadoKR & ", @NumImpresora, @NumSerie1, @NumSerie2, @Identificador, " & permisoDTickets & ", " & permisoDFactura & ", " & permisoDPreVenta & ", @NumDespKiosco, @TipoImpresora) "
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            Comando.Parameters.AddWithValue("@NumKioscoSelvoto", CNumKioscoSelvoto.Text)
            Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comando.Parameters.AddWithValue("@NumImpresora", CNumImpresora.SelectedItem.Value.ToString)
            Comando.Parameters.AddWithValue("@NumSerie1", CSerie1.SelectedItem.Value.ToString)
            Comando.Parameters.AddWithValue("@NumSerie2", CSerie2.SelectedItem.Value.ToString)
            Comando.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
            Comando.Parameters.AddWithValue("@NumDespKiosco", CNumDesp.SelectedItem.Value.ToString)
            Comando.Parameters.AddWithValue("@TipoImpresora", CTipoImpresora.SelectedItem.Value.ToString)
            Comando.ExecuteNonQuery()
        Catch
            transaccion.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            Dim PosicionesSel As String
            ' PosicionesAut is read from the raw request as a comma-separated list of position
            ' numbers, not from a server control. An empty or missing value skips the update,
            ' leaving the kiosk with no positions.
            PosicionesSel = Request("PosicionesAut")
            If PosicionesSel <> "" Then
                Dim ListaPos As New List(Of String)
                For Each Pos As String In PosicionesSel.Split(","c)
                    ' Each entry is parsed and re-stringified, so only integers reach the IN list;
                    ' for example, " 3, 7" becomes "3,7". An entry that is not a number, such as
                    ' the empty piece in "1,,2", throws and rolls back the whole transaction.
                    ListaPos.Add(Integer.Parse(Pos.Trim()).ToString())
                Next

                ' The NumEs condition limits the update to positions of the selected station, even
                ' if the posted list names positions of another one.
                SQL = "Update TPosCarga Set NumKioscoSelvoto = @NumKioscoSelvoto Where NumPosCarga in (" & String.Join(",", ListaPos) & ") and NumEs = @NumEs"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumKioscoSelvoto", CNumKioscoSelvoto.Text)
                Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                Comando.ExecuteNonQuery()
            End If
        Catch
            transaccion.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try

            ' Log text is formed in SQL as 'Alta Kiosco Selvoto ' followed by the kiosk number
            ' entered; the user number comes from CNumUsuario filled in Page_Load.
            SQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, 'Alta Kiosco Selvoto ' + @NumKioscoSelvoto)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@NumKioscoSelvoto", CNumKioscoSelvoto.Text)
            Comando.ExecuteNonQuery()
        Catch
            transaccion.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Alta de Posicion de Carga&error=" & QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try

            ' Reached only after the insert, the position update and the log row have all
            ' succeeded in this transaction.
            transaccion.Commit()
        Catch
            transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?err=-1&error=" & QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        ' On success the user returns to the kiosk list; no confirmation is shown on this page.
        Response.Redirect("/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx")

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx")
    End Sub

    Private Sub CNumEs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumEs.SelectedIndexChanged

        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Comando = New SqlClient.SqlCommand
        Dim Registros As SqlClient.SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")

        Try
            Conexion = New SqlClient.SqlConnection(StrConn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))

        End Try

        Try
            SQL = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEs or NumEs = 0)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value)
            Registros = Comando.ExecuteReader
            CSerie1.DataTextField = "Descripcion"
            CSerie1.DataValueField = "NumSerie"
            CSerie1.DataSource = Registros
            CSerie1.DataBind()
            Registros.Close()

            ' Executed again for CSerie2 because the first reader was consumed; any exclusion made
            ' earlier by the series handlers is lost and both lists become identical again.
            Registros = Comando.ExecuteReader
            CSerie2.DataTextField = "Descripcion"
            CSerie2.DataValueField = "NumSerie"
            CSerie2.DataSource = Registros
            CSerie2.DataBind()
            Registros.Close()
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=59&error=" & QuitarCambioDeLinea(Err.Description, SQL))

        End Try

        Try
            ' Shows only the unassigned positions of the new station, the same rule as on the
            ' first load.
            SQL = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEs and NumKioscoSelvoto = 0"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            Registros = Comando.ExecuteReader
            PosicionesDisp.DataValueField = "NumPosCarga"
            PosicionesDisp.DataTextField = "Descripcion"
            PosicionesDisp.DataSource = Registros
            PosicionesDisp.DataBind()
            Registros.Close()
        Catch
            If Registros IsNot Nothing Then Registros.Close()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            SQL = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEs"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            Registros = Comando.ExecuteReader
            CNumImpresora.DataSource = Registros
            CNumImpresora.DataBind()
            Registros.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds CSerie2 so it cannot offer the series chosen in CSerie1, while keeping CSerie2's
    ''' current choice when it is still present. For example, if CSerie1 picks 4 while CSerie2 holds
    ''' 7, CSerie2 is reloaded without 4 and 7 is selected again.
    ''' </summary>
    Private Sub CSerie1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CSerie1.SelectedIndexChanged
        Dim Adaptador As SqlClient.SqlDataAdapter
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim DSet As DataSet
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")
        Dim SerieSel As Integer

        Try
            Conexion = New SqlClient.SqlConnection(StrConn)
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))

        End Try

        Adaptador = Nothing
        DSet = New DataSet
        Try
            ' The current CSerie2 value is captured first because DataBind replaces the items and
            ' their selection.
            SerieSel = CSerie2.SelectedItem.Value
            SQL = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEs or NumEs = 0) "
            ' A value of 0 in CSerie1 adds no exclusion, so CSerie2 then lists every series of the
            ' station.
            If CSerie1.SelectedItem.Value <> 0 Then
                SQL = SQL & "and NumSerie not in (" & CSerie1.SelectedItem.Value & ")"
            End If
            Adaptador = New SqlClient.SqlDataAdapter(SQL, Conexion)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value)
            ' Fill uses the connection already opened above and leaves it open, which is why the
            ' Finally closes it.
            Adaptador.Fill(DSet, "TSeriesFact")
            CSerie2.DataTextField = "Descripcion"
            CSerie2.DataValueField = "NumSerie"
            CSerie2.DataSource = DSet.Tables("TSeriesFact").DefaultView()
            CSerie2.DataBind()
            ' If the previous CSerie2 value was the one just excluded, FindByValue returns Nothing
            ' and IndexOf gives -1. That clears the selection, so the list falls back to its first
            ' item.
            CSerie2.SelectedIndex = CSerie2.Items.IndexOf(CSerie2.Items.FindByValue(SerieSel))

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=59&error=" & QuitarCambioDeLinea(Err.Description, SQL))

        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of CSerie1_SelectedIndexChanged: rebuilds CSerie1 without the series chosen in
    ''' CSerie2 and restores CSerie1's earlier choice when it is still listed.
    ''' </summary>
    Private Sub CSerie2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CSerie2.SelectedIndexChanged
        Dim Adaptador As SqlClient.SqlDataAdapter
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim DSet As DataSet
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")
        Dim SerieSel As Int32

        Try
            Conexion = New SqlClient.SqlConnection(StrConn)
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))

        End Try

        Adaptador = Nothing
        DSet = New DataSet
        Try
            SerieSel = CSerie1.SelectedItem.Value
            SQL = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEs or NumEs = 0) "
            ' A value of 0 in CSerie2 adds no exclusion, so CSerie1 then lists every series of the
            ' station.
            If CSerie2.SelectedItem.Value <> 0 Then
                SQL = SQL & "and NumSerie not in (" & CSerie2.SelectedItem.Value.ToString & ")"
            End If
            Adaptador = New SqlClient.SqlDataAdapter(SQL, Conexion)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value)
            Adaptador.Fill(DSet, "TSeriesFact")
            CSerie1.DataTextField = "Descripcion"
            CSerie1.DataValueField = "NumSerie"
            CSerie1.DataSource = DSet.Tables("TSeriesFact").DefaultView()
            CSerie1.DataBind()
            CSerie1.SelectedIndex = CSerie1.Items.IndexOf(CSerie1.Items.FindByValue(SerieSel))

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=59&error=" & QuitarCambioDeLinea(Err.Description, SQL))

        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Copies Session("IDSession") into the identifier box. That value is then checked for
    ''' duplicates and stored by BtnAceptar_Click, and it also makes EstadoKR 1.
    ''' </summary>
    Private Sub BtnLeer_Click(sender As Object, e As EventArgs) Handles BtnLeer.Click
        Try
            CIdentificador.Text = Session("IDSession")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))

        End Try
    End Sub
End Class
