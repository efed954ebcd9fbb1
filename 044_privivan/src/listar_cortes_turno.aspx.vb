Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Drawing

''' <summary>
''' Web Forms page for closing dispatcher shift cuts at one work station. Page_Load checks the
''' user's permission, finds the station and lists the requested dispatchers. The report buttons
''' open report pages in a popup. BtnRecibir closes the open cut of each listed dispatcher, using
''' BuscarMovs for the totals.
''' </summary>
Public Class listar_cortes_turno
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Mensaje As BunnyBear.msgBox
    ''' <summary>
    ''' Receives the identifier that Page_Load computes on every request; the browser posts a value
    ''' back as idenvalidar2, which feeds the next computation.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These text boxes are working storage for BtnRecibir and BuscarMovs, filled once per
    ''' dispatcher and concatenated straight into SQL text, so whatever they hold must stay a plain
    ''' number or a date literal.
    ''' </summary>
    Protected WithEvents CNumCorteTurno As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Comma-separated dispatcher numbers taken from the DespAut or Despachadores query value;
    ''' ListaDespachadores turns it into the IN list of several queries, and it is passed along to
    ''' the report pages and the shift-cut page.
    ''' </summary>
    Protected WithEvents CDespachadores As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumDespachador As System.Web.UI.WebControls.TextBox
    Protected WithEvents CAbonosParciales As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotalCredito As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotalDebito As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotalContado As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The start, end and last-cut bounds of the dispatcher currently being processed, written
    ''' between quotes as date literals in queries that run under "Set dateformat dmy".
    ''' </summary>
    Protected WithEvents LFechaIni As System.Web.UI.WebControls.TextBox
    Protected WithEvents LFechaFin As System.Web.UI.WebControls.TextBox
    Protected WithEvents LFechaUltCorte As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotal As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents BtnReporteInicial As System.Web.UI.WebControls.Button
    Protected WithEvents BtnRecibir As System.Web.UI.WebControls.Button
    Protected WithEvents BtnReporteFinal As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' The code treats cell 0 of each row as the dispatcher number, cell 4 as the formatted balance
    ''' checked for "$0.00", and cell 6 as the open shift-cut number.
    ''' </summary>
    Protected WithEvents DatosDespachadores As DataGrid
    Protected WithEvents forma As HtmlForm
    ''' <summary>
    ''' Bound by BuscarMovs to the per-product sales sum; BtnRecibir reads cell 0 as volume, cell 1
    ''' as amount and cell 2 as product, the order of that select list.
    ''' </summary>
    Protected WithEvents DatosVentas As DataGrid

#Region " Código generado por el Diseñador de Web Forms "
    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' Runs on every request: it refreshes the session identifier, checks the shift-cut permission,
    ''' and only on the first load finds the station number and binds the dispatcher grid.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Any exception in this block goes to the error page, with the exception text passed
            ' through Codificar.QuitarCambioDeLinea so it can travel in the query string.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Recomputed from the connection string, IDSession, the previous session value and the
            ' posted idenvalidar2, then echoed into the hidden field for the next post.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The station lookups later find the work station by this value, so the station is the
            ' one registered under the current session id.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Usuario As ClassSelvoto = New ClassSelvoto()

        ' Permiso picks the outcome: 0 sends to the error page with database and server names, -1
        ' and 2 store three message lines and go to the operations page, and 1 fills the user
        ' fields; any other value falls through without a redirect.
        Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0 : Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                'False = 0  No existe el Pass
            Case -1 : Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Corte de Turno" : Session("mensaje3") = "Opcion: Corte de Turno" : Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            ' CNumUsuario later supplies the user-number argument of CorteTurnoDesp when a cut is
            ' closed.
            Case 1 : LUsuario.Text = Usuario.SobreNombre : CNumUsuario.Text = Usuario.NumUsuario
                'Usuario_Correcto = 1  Login y Pass Correctos
            Case 2 : Session("mensaje1") = "Usuario Suspendido" : Session("mensaje2") = "Pongase en Contacto con" : Session("mensaje3") = "el Administrador del Sistema" : Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                'Usuario_Suspendido = 2
        End Select


        ' Postbacks skip this block, so the button handlers work with the grid rows and text box
        ' values kept from the earlier render.
        If Not (Page.IsPostBack) Then
            Dim Comando As New SqlCommand
            Dim Conexion As SqlConnection = Nothing
            Dim Registro As SqlDataReader = Nothing
            Dim SQL As String = ""
            Dim StrConn As String = Application("Conexion")

            Try
                Conexion = New SqlConnection(StrConn)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' The identifier goes in as a parameter; if no row matches, Read returns False,
                ' reading NumEs throws, and the Catch sends to the error page with code 19.
                SQL = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
                Comando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)

                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registro = Comando.ExecuteReader
                Registro.Read()

                ' CNumEs is set only here, on the first load, and is read with CInt in BtnRecibir
                ' on a later postback.
                CNumEs.Text = Registro("NumEs")

                Registro.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                ' The Finally closes the connection on success and after the redirect attempt in
                ' the Catch.
                Conexion.Close()
                Conexion = Nothing
            End Try


            ' DespAut, the value this page sends to itself after closing cuts, wins over
            ' Despachadores; with neither value the grid is left unbound.
            If Request("DespAut") <> "" Then
                CDespachadores.Text = Request("DespAut")
                DoDataBind()
            Else
                If Request("Despachadores") <> "" Then
                    CDespachadores.Text = Request("Despachadores")
                    DoDataBind()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Splits the list on commas, converts each part with CLng and joins them again, so "3, 7,12"
    ''' becomes "3,7,12"; an empty or non-numeric part, such as one left by a trailing comma, makes
    ''' CLng throw into the caller's Catch.
    ''' </summary>
    Private Function ListaDespachadores() As String
        Dim Lista As String = ""
        For Each Parte As String In Split(CDespachadores.Text, ",")
            If Lista <> "" Then Lista &= ","
            Lista &= CLng(Parte).ToString
        Next
        Return Lista
    End Function

    ''' <summary>
    ''' Builds the grid from TDespachadores for the listed numbers, dropping non-positive numbers,
    ''' rows named 'BORRADO.' and dispatchers with any TPosCarga row in state 7. One open cut
    ''' (Estado = 0) supplies the cut number and start date, both formatted by Convert style 20 as
    ''' yyyy-mm-dd hh:mi:ss.
    ''' </summary>
    Protected Sub DoDataBind()
        ' Connect to the database
        Dim MyConnection As SqlConnection = Nothing
        Dim AdaptadorDatos As SqlDataAdapter = Nothing
        Dim StrConn As String = Application("Conexion")
        Dim SQL As String = ""

        Try
            MyConnection = New SqlConnection(StrConn)
            MyConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumDesp, Nombre, SobreNombre, " & _
            "FechaUltCorte=Convert(Char(19), FechaUltCorte, 20), Saldo, " & _
            "NumCorteTurno = (Select Top 1 NumCorteTurno From TCortesTurno " & _
            "Where NumDespachador = TDespachadores.NumDesp and Estado = 0), " & _
            "FechaIni = (Select Top 1 Convert(Char(19), FechaIni, 20) From TCortesTurno " & _
            "Where NumDespachador = TDespachadores.NumDesp and Estado = 0) " & _
            "From TDespachadores " & _
            "Where NumDesp > 0 and Nombre <> 'BORRADO.' and NumDesp in (" & ListaDespachadores() & ") " & _
            "and (Select Count(*) From TPosCarga Where EstadoActual = 7 and NumDespachador = TDespachadores.NumDesp) = 0" & _
            "Order By Nombre "

            ' The connection is already open when the adapter fills, so the Finally below is what
            ' closes it.
            AdaptadorDatos = New SqlDataAdapter(SQL, MyConnection)

            Dim DS As New DataSet()
            AdaptadorDatos.Fill(DS, "TDespachadores")
            ' Binding the DefaultView lets the DataGrid page through the rows using
            ' CurrentPageIndex.
            DatosDespachadores.DataSource = DS.Tables("TDespachadores").DefaultView
            DatosDespachadores.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            MyConnection.Close()
            MyConnection = Nothing
        End Try


        ' Styling happens after DataBind and compares rendered text, so only a cell that renders
        ' exactly "$0.00" matches; such rows turn grey with white text and cell 3 is blanked.
        For i As Integer = 0 To (DatosDespachadores.Items.Count - 1)
            If DatosDespachadores.Items(i).Cells(4).Text = "$0.00" Then
                DatosDespachadores.Items(i).BackColor = Color.LightGray
                DatosDespachadores.Items(i).ForeColor = Color.White
                DatosDespachadores.Items(i).Cells(3).Text = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' Paging rebinds from the database with the new index; it relies on CDespachadores still
    ''' holding the list from the earlier render.
    ''' </summary>
    Private Sub DatosDespachadores_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosDespachadores.PageIndexChanged
        DatosDespachadores.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    ''' <summary>
    ''' The grid's Delete command opens the shift-cut page for the row's dispatcher, passing cell 6
    ''' as the cut number and the current list so that page can return with it.
    ''' </summary>
    Private Sub DatosDespachadores_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDespachadores.DeleteCommand
        ' This is a string comparison, so "12" passes because "1" sorts after "0", while "0" and
        ' an empty cell do not.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/corte_turno.aspx?NumDespachador=" & e.Item.Cells(0).Text & "&NumCorteTurno=" & e.Item.Cells(6).Text & "&Despachadores=" & CDespachadores.Text)
        End If
    End Sub


    ''' <summary>
    ''' Looks up the station number, then the earliest FechaUltCorte among the listed dispatchers,
    ''' and writes a script that opens the initial report with those values and the list.
    ''' </summary>
    Private Sub BtnReporteInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReporteInicial.Click
        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Registro As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")
        Dim NumEs As Integer
        Dim FechaIni As String = ""

        Try
            Conexion = New SqlConnection(StrConn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
            Comando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)

            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader
            Registro.Read()

            NumEs = Registro("NumEs")

            Registro.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' The same command is reused on a new connection; its @Identificador parameter stays
        ' attached but this SQL text does not use it.
        Try
            Conexion = New SqlConnection(StrConn)
            Conexion.Open()
            Comando.Connection = Conexion

            SQL = "Set DateFormat dmy " & _
            "Select Min(FechaUltCorte) as FechaUltCorte From TDespachadores " & _
            "Where NumDesp in (" & ListaDespachadores() & ")"

            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader
            Registro.Read()

            ' When no listed dispatcher has a date, Min returns NULL and this assignment throws;
            ' the empty Catch keeps FechaIni as "" and the report still opens.
            FechaIni = Registro("FechaUltCorte")

            Registro.Close()
        Catch
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' The list is URL-encoded and then JavaScript-string-encoded so it survives inside the
        ' query string and the single-quoted script literal; the fixed window name makes later
        ' clicks reuse the same popup.
        Response.Write("<script>window.open('/privivan/gasolinera/administracion/corteturno/reporte_inicial.asp?NumEs=" & NumEs.ToString & "&Despachadores=" & System.Web.HttpUtility.JavaScriptStringEncode(Server.UrlEncode(CDespachadores.Text)) & "&FechaInicial=" & Fechas.FechaHora(FechaIni) & "','ReporteCorteInicial','resizable=no,width=1023,height=690,left=0,top=0');</script>")


    End Sub

    ''' <summary>
    ''' Same station lookup as the initial report, but the final report receives only the station
    ''' number and the dispatcher list, with no date.
    ''' </summary>
    Private Sub BtnReporteFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReporteFinal.Click
        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Registro As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")
        Dim NumEs As Integer

        Try
            Conexion = New SqlConnection(StrConn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
            Comando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)

            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader
            Registro.Read()

            NumEs = Registro("NumEs")

            Registro.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        Response.Write("<script>window.open('/privivan/gasolinera/administracion/corteturno/reporte_final.asp?NumEs=" & NumEs.ToString & "&Despachadores=" & System.Web.HttpUtility.JavaScriptStringEncode(Server.UrlEncode(CDespachadores.Text)) & "','ReporteCorteFinal','resizable=no,width=1023,height=690,left=0,top=0');</script>")

    End Sub

    ''' <summary>
    ''' Closes the open cut of every grid row in its own transaction, skipping dispatchers still
    ''' assigned to a pump position in state 7. It then stores a message in the session and reloads
    ''' this page with DespAut, so the list is rebuilt from current data.
    ''' </summary>
    Private Sub BtnRecibir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecibir.Click
        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim i, j As Integer
        Dim Registro As SqlDataReader
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")
        Dim Transaccion As SqlTransaction = Nothing
        ' Passed as the last argument of CorteTurnoDesp for every dispatcher closed in this loop.
        Dim EstadoOperDespachador As Integer = 2

        Registro = Nothing

        ' Connect to the database
        Try
            Conexion = New SqlConnection(StrConn)
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
        ' BuscarMovs opens its own connection, so its reads run outside the transaction begun on
        ' each pass of this loop.
        For i = 0 To (DatosDespachadores.Items.Count - 1)
            Try
                ' Each row gets a new transaction on the shared connection; rows committed on
                ' earlier passes stay committed if a later row fails and redirects.
                Transaccion = Conexion.BeginTransaction
                Comando.Connection = Conexion
                Comando.Transaction = Transaccion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' The row's dispatcher number is copied into CNumDespachador because the SQL below and
            ' the queries in BuscarMovs read it from there.
            CNumDespachador.Text = DatosDespachadores.Items(i).Cells(0).Text

            Try
                ' NumPosCarga is 0 through isnull when the dispatcher has no position in state 7;
                ' the two subqueries return the open cut's number and start date, as in
                ' DoDataBind.
                SQL = "Select Nombre, SobreNombre, Saldo, FechaUltCorte, " & _
                "NumCorteTurno = (Select Top 1 NumCorteTurno From TCortesTurno Where NumDespachador = TDespachadores.NumDesp and Estado = 0), " & _
                "FechaIni = (Select Top 1 Convert(Char(19), FechaIni, 20) From TCortesTurno Where NumDespachador = TDespachadores.NumDesp and Estado = 0), " & _
                "NumPosCarga = isnull((Select NumPosCarga From TPosCarga Where EstadoActual = 7 and NumDespachador = TDespachadores.NumDesp), 0) " & _
                "From TDespachadores " & _
                "Where NumDesp = " & CNumDespachador.Text
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registro = Comando.ExecuteReader

                Registro.Read()

                ' A dispatcher still at a pump position is skipped: the reader closes, the empty
                ' transaction rolls back and control jumps to siguiente, just before Next.
                If CInt(Registro("NumPosCarga")) > 0 Then
                    Registro.Close()
                    Transaccion.Rollback()
                    GoTo siguiente
                Else
                    ' The end bound is taken once, as Now, so BuscarMovs and the later TMovs
                    ' update use the same range for this dispatcher.
                    LFechaIni.Text = Fechas.FechaHoraMinutosSegundos(Registro("FechaIni"))
                    LFechaFin.Text = Fechas.FechaHoraMinutosSegundos(Now)
                    LFechaUltCorte.Text = Fechas.FechaHoraMinutosSegundos(Registro("FechaUltCorte"))

                    CNumCorteTurno.Text = Registro("NumCorteTurno")
                    Registro.Close()
                End If
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Fills DatosVentas and the credit, debit, partial-payment and cash boxes that the
                ' steps below read.
                BuscarMovs(CNumDespachador.Text)
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' If detail rows already exist for this cut, FinalizarTurno runs with the cut, the
                ' dispatcher and 0. Otherwise each DatosVentas row becomes one detail row with
                ' Tipo 0, position -1, zero totalizers, and the summed amount and volume.
                SQL = "Select Count(*) as Cuantos From TCortesTurnoDetalle Where NumCorteTurno = " & CNumCorteTurno.Text
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Registro = Comando.ExecuteReader
                Registro.Read()

                If CInt(Registro("Cuantos")) > 0 Then
                    Registro.Close()
                    Try
                        SQL = "Exec FinalizarTurno " & CNumCorteTurno.Text & ", " & CNumDespachador.Text & ", 0"
                        Comando.CommandTimeout = TimeOutCommand
                        Comando.CommandText = SQL
                        Comando.ExecuteNonQuery()
                    Catch
                        Transaccion.Rollback()
                        Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                    End Try
                Else
                    Registro.Close()
                    For j = 0 To (DatosVentas.Items.Count - 1)
                        Try
                            SQL = "Insert Into TCortesTurnoDetalle (NumCorteTurno, Tipo, NumPosCarga, Producto, TotalizadorInicial, TotalizadorFinal, MontoVentas, VolumenVentas) Values (" & CNumCorteTurno.Text & ", 0, -1, " & DatosVentas.Items(j).Cells(2).Text & ", 0, 0, " & DatosVentas.Items(j).Cells(1).Text & ", " & DatosVentas.Items(j).Cells(0).Text & ")"
                            Comando.CommandTimeout = TimeOutCommand
                            Comando.CommandText = SQL
                            Comando.ExecuteNonQuery()
                        Catch
                            Transaccion.Rollback()
                            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                        End Try
                    Next
                End If

            Catch
                ' SqlTransaction.Connection becomes Nothing after a commit or rollback, so this
                ' check avoids a second rollback of a transaction an inner Catch already ended.
                If Not Registro.IsClosed Then Registro.Close()
                If Not Transaccion.Connection Is Nothing Then Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Closing sets Estado to 2, while the open-cut lookups look for Estado 0; the cash
                ' total fills both Dinero and VentaContado, and vouchers, card and other are
                ' zeroed.
                SQL = "Update TCortesTurno Set Descripcion = '', " & _
                "Dinero = " & CTotalContado.Text & ", Vales = 0 , Tarjeta = 0 , Otros = 0 ," & _
                " Fecha = GetDate() , Estado = 2 ," & _
                " VentaCredito = " & CTotalCredito.Text & ", VentaDebito = " & CTotalDebito.Text & ", VentaContado = " & CTotalContado.Text & _
                " Where NumCorteTurno = " & CNumCorteTurno.Text
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            ' The net figure is cash minus partial payments; with cash 1500 and partial payments
            ' 200, CTotal becomes 1300.
            CTotal.Text = (CDbl(CTotalContado.Text) - CDbl(CAbonosParciales.Text)).ToString

            Try
                ' The procedure receives the station, dispatcher, user, net total, the fixed text
                ' 'Corte de Turno' and the state value 2.
                SQL = "Exec  CorteTurnoDesp " & CInt(CNumEs.Text).ToString & ", " & CNumDespachador.Text & ", " & CNumUsuario.Text & ", " & CTotal.Text & ", 'Corte de Turno', " & EstadoOperDespachador.ToString
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Stamps the cut number on this dispatcher's movements of types 0, 1, 2, 3 and 5
                ' inside the cut's range that still have NumCorteTurno 0; BuscarMovs only sums
                ' rows with 0, so stamped movements are not counted again by a later cut.
                SQL = "Set dateformat dmy " & _
                "Update TMovs Set NumCorteTurno = " & CNumCorteTurno.Text & " Where " & vbTab & "Fecha >= '" & LFechaIni.Text & _
                "' and Fecha <= '" & LFechaFin.Text & _
                "' and NumDespachador = " & CNumDespachador.Text & "  and TipoMov in (0, 1, 2, 3, 5) " & _
                "and NumCorteTurno = 0  "

                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Commit is the last step for the row; a failure rolls back and goes to the error
                ' page.
                Transaccion.Commit()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
' Target of the skip above; it leaves the row's data unchanged.
siguiente:
        Next
        Finally
            ' The Finally closes the shared connection whether the loop ends normally or a
            ' redirect leaves it.
            Conexion.Close()
        End Try
        Conexion = Nothing

        ' The reloaded page takes the non-postback path with DespAut, so the grid is rebuilt from
        ' current data after these cuts.
        Session("mensaje") = "1"
        Session("mensaje1") = "Corte de Turno Finalizado"
        Session("mensaje2") = ""
        Session("mensaje3") = ""

        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno.aspx?DespAut=" & CDespachadores.Text)
    End Sub

    ''' <summary>
    ''' Using its own connection, it runs five queries on TMovs for the dispatcher in
    ''' CNumDespachador and the range in the date boxes. The sales sum binds to DatosVentas; credit
    ''' and debit are type 3 sums split by company type 2 or 1, partial payments are type 0 minus
    ''' type 1 from the last cut, and cash is the type 2 sum.
    ''' </summary>
    Protected Sub BuscarMovs(ByVal NumDespachador As String)
        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Registro As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim StrConn As String = Application("Conexion")

        Try
            Conexion = New SqlConnection(StrConn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Set dateformat dmy " & _
            "Select " & vbTab & "Sum(Volumen) as Volumen, " & _
            "Sum(Monto) as Monto, " & _
            "Producto, " & _
            "DescProducto = (Select Descripcion From TProductos Where Producto = TMovs.Producto) " & _
            "From TMovs " & _
            "Where " & vbTab & "Fecha >= '" & LFechaIni.Text & _
            "' and Fecha <= '" & LFechaFin.Text & _
            "' and NumDespachador = " & CNumDespachador.Text & "  " & _
            "and TipoMov in (2, 3) and NumCorteTurno = 0  " & _
            "Group By Producto"

            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader

            ' The grid reads the rows straight from the open reader during DataBind, which is why
            ' the reader is only closed in the Finally.
            DatosVentas.DataSource = Registro
            DatosVentas.DataBind()
        Catch
            ' Only a failure of the sales query is rethrown; BtnRecibir catches it, rolls back and
            ' redirects.
            Conexion.Close()
            Throw
        Finally
            If Not Registro Is Nothing Then Registro.Close()
        End Try
        Try
            SQL = "Set dateformat dmy " & _
            "Select Sum(Monto) as Monto From TMovs " & _
            "Where " & vbTab & "Fecha >= '" & LFechaIni.Text & _
            "' and Fecha <= '" & LFechaFin.Text & _
            "' and NumEmpresa in (Select NumEmpresa From TEmpresas Where TipoEmpresa = 2) and NumDespachador = " & _
            CNumDespachador.Text & " and TipoMov = 3 and NumCorteTurno = 0  "

            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader


            Registro.Read()
            ' When no row matches, Sum returns NULL, assigning DBNull throws, and the Catch stores
            ' "0"; the debit and cash totals below behave the same way.
            CTotalCredito.Text = Registro("Monto")
        Catch
            CTotalCredito.Text = "0"
        Finally
            Registro.Close()
        End Try

        Try
            SQL = "Set dateformat dmy " & _
            "Select Sum(Monto) as Monto From TMovs " & _
            "Where " & vbTab & "Fecha >= '" & LFechaIni.Text & _
            "' and Fecha <= '" & LFechaFin.Text & _
            "' and NumEmpresa in (Select NumEmpresa From TEmpresas Where TipoEmpresa = 1) and NumDespachador = " & _
            CNumDespachador.Text & " and TipoMov = 3 and NumCorteTurno = 0  "
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader


            Registro.Read()
            CTotalDebito.Text = Registro("Monto")
        Catch
            CTotalDebito.Text = "0"
        Finally
            Registro.Close()
        End Try


        ' This range starts at LFechaUltCorte, and grouping by TipoMov gives at most two rows, one
        ' per type.
        Try
            SQL = "Set dateformat dmy " & _
            "Select Sum(Monto) as Monto, TipoMov From TMovs " & _
            "Where " & vbTab & "Fecha >= '" & LFechaUltCorte.Text & _
            "' and Fecha <= '" & LFechaFin.Text & _
            "' and NumDespachador = " & CNumDespachador.Text & _
            " and TipoMov in (0, 1) and NumCorteTurno = 0  Group By TipoMov "
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader

            ' Each read has its own empty Catch, so a missing row leaves its variable at 0; with
            ' only a type 0 row of 300, the second Read fails silently and the result is 300 - 0 =
            ' 300.
            Dim Abonos, Cargos As Double
            Try
                Registro.Read()
                If Registro("TipoMov") = "0" Then
                    Abonos = Registro("Monto")
                ElseIf Registro("TipoMov") = "1" Then
                    Cargos = Registro("Monto")
                End If
            Catch

            End Try

            Try
                Registro.Read()
                If Registro("TipoMov") = "0" Then
                    Abonos = Registro("Monto")
                ElseIf Registro("TipoMov") = "1" Then
                    Cargos = Registro("Monto")
                End If
            Catch

            End Try
            ' Any comma in the difference's text is removed before it is stored, because CDbl in
            ' BtnRecibir reads this text later.
            CAbonosParciales.Text = Replace((Abonos - Cargos).ToString, ",", "")
        Catch
            CAbonosParciales.Text = "0"
        Finally
            Registro.Close()
        End Try

        Try
            SQL = "Set dateformat dmy " & _
            "Select Sum(Monto) as Monto From TMovs " & _
            "Where " & vbTab & "Fecha >= '" & LFechaIni.Text & _
            "' and Fecha <= '" & LFechaFin.Text & _
            "' and NumDespachador = " & CNumDespachador.Text & " and TipoMov = 2 and NumCorteTurno = 0"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = SQL
            Registro = Comando.ExecuteReader

            Registro.Read()
            ' The cash total feeds Dinero, VentaContado and, through CTotal, the net amount passed
            ' to CorteTurnoDesp.
            CTotalContado.Text = Registro("Monto")
        Catch
            CTotalContado.Text = "0"
        Finally
            ' This last Finally also closes and releases the connection that all five queries
            ' shared.
            Registro.Close()
            Conexion.Close()
            Conexion = Nothing
        End Try

    End Sub


End Class
