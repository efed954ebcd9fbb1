' Edits one kiosk's configuration row in TKioscosSelvoto and the charge positions assigned to it.
' Each request first checks the user's permission. On the first load the page fills the station,
' series, printer and dispatcher lists, then reads the kiosk by the station and kiosk number
' passed in the query string. Those original keys are kept in CNumEsAnt and CNumKioscoSelvotoAnt,
' and every later handler uses them to find the row even after the user edits the number or the
' station. Saving runs the duplicate check, the kiosk update, the position changes and the log
' insert inside one transaction, so a failure at any step rolls all of them back.
Imports System.Data.SqlClient
Partial Class selvoto_kiosco
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Debe modificarse mediante el Diseñador de Web Forms.
    'No lo modifique con el editor de código.
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the permission check below also guards the
    ''' button and list handlers. Only the first load reads the database to fill the form.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Nuevo Identificador
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The value returned here is stored in the session and also copied into the hidden
            ' idenvalidar field. On the next post it comes back through Request("idenvalidar2")
            ' and feeds this same call.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while building the identifier sends the user to the error page with code
            ' 1100. The line-break-free error text goes in the query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim clase As New ClassSelvoto
        ' Permission 91 is checked for the current session. Result 0 goes to the database error
        ' page, -1 and 2 set the four session messages and redirect to selvoto_configuracion, and
        ' only 1 fills the user labels and lets the page continue. Any other value falls through
        ' with the labels left empty.
        Select Case clase.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Dispensarios"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=" & 1)
            Case 1
                LUsuario.Text = clase.SobreNombre
                ' CNumUsuario keeps the user number for the TBitacora insert done when the kiosk
                ' is saved.
                CNumUsuario.Text = clase.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=" & 1)
        End Select

        If Not Page.IsPostBack Then
            ' The query string carries the kiosk's current station and number. Once copied into
            ' these controls, they stay with the page across postbacks, so the save can still find
            ' the row by its original keys.
            CNumEsAnt.Text = Request("NumEs")
            CNumKioscoSelvotoAnt.Text = Request("NumKioscoSelvoto")

            'Abre conexion con Base de datos
            Dim selectCMD As SqlCommand = New SqlCommand()
            Dim conn As SqlConnection = Nothing
            Dim DtResultados As SqlDataReader = Nothing
            Dim sqlQuery As String = ""
            Dim StrConn As String = CStr(Application("Conexion"))
            Try
                conn = New SqlConnection(StrConn)
                conn.Open()
                selectCMD.Connection = conn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            ' Both parameters are added once and reused by every query below on this same command.
            ' Queries that don't mention a parameter ignore it.
            selectCMD.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
            selectCMD.Parameters.AddWithValue("@NumKioscoSelvotoAnt", CNumKioscoSelvotoAnt.Text)
            Try
                ' Stations with NumEs 0 or less are left out, and the list is sorted by Siglas.
                ' Each query reuses DtResultados, so each reader has to be closed before the next
                ' ExecuteReader on this connection.
                sqlQuery = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                CNumEs.DataSource = DtResultados
                CNumEs.DataBind()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            Finally
                If DtResultados IsNot Nothing Then DtResultados.Close()
            End Try
            Try
                ' Series that belong to the kiosk's original station or to station 0 are listed.
                ' Str() turns NumFacturaSerie into padded text that is appended to the description
                ' shown. The same command runs twice because a data reader can be bound only once,
                ' and the two series lists need their own copies.
                sqlQuery = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEsAnt or NumEs = 0)"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                CSerie1.DataTextField = "Descripcion"
                CSerie1.DataValueField = "NumSerie"
                CSerie1.DataSource = DtResultados
                CSerie1.DataBind()
                DtResultados.Close()
                DtResultados = selectCMD.ExecuteReader()
                CSerie2.DataTextField = "Descripcion"
                CSerie2.DataValueField = "NumSerie"
                CSerie2.DataSource = DtResultados
                CSerie2.DataBind()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=59&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            Finally
                DtResultados.Close()
            End Try
            Try
                ' Only printers of the kiosk's original station with a number above zero are
                ' offered.
                sqlQuery = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEsAnt"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                CNumImpresora.DataSource = DtResultados
                CNumImpresora.DataBind()
                DtResultados.Close()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            End Try
            Try
                ' Dispatchers with number 0 or less, and rows whose SobreNombre is 'BORRADO.', are
                ' left out of the list.
                sqlQuery = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' Order By SobreNombre "
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                CNumDesp.DataTextField = "SobreNombre"
                CNumDesp.DataValueField = "NumDesp"
                CNumDesp.DataSource = DtResultados
                CNumDesp.DataBind()
                DtResultados.Close()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            End Try
            Try
                ' Reads the kiosk by its original number and station. Read is not checked. If no
                ' row matches, the first Item access throws and the Catch sends the user to the
                ' error page.
                sqlQuery = "Select NumEs, NumKioscoSelvoto, Descripcion, NumImpresora, NumSerie1, NumSerie2, Identificador, PermitirTickets, PermitirFactura, PermitirPV, NumDespKiosco, TipoImpresora  From TKioscosSelvoto Where NumKioscoSelvoto = @NumKioscoSelvotoAnt and NumEs = @NumEsAnt"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                DtResultados.Read()
                CNumKioscoSelvoto.Text = Trim(DtResultados.Item("NumKioscoSelvoto"))
                CDescripcion.Text = Trim(DtResultados.Item("Descripcion"))
                ' FindByValue returns Nothing when the stored value is not in the list. IndexOf
                ' then gives -1, which leaves that list with no selection.
                CNumEs.SelectedIndex = CNumEs.Items.IndexOf(CNumEs.Items.FindByValue(DtResultados.Item("NumEs")))
                CNumImpresora.SelectedIndex = CNumImpresora.Items.IndexOf(CNumImpresora.Items.FindByValue(DtResultados.Item("NumImpresora")))
                CSerie1.SelectedIndex = CSerie1.Items.IndexOf(CSerie1.Items.FindByValue(DtResultados.Item("NumSerie1")))
                CSerie2.SelectedIndex = CSerie2.Items.IndexOf(CSerie2.Items.FindByValue(DtResultados.Item("NumSerie2")))
                CTipoImpresora.SelectedIndex = CTipoImpresora.Items.IndexOf(CTipoImpresora.Items.FindByValue(DtResultados.Item("TipoImpresora")))
                CIdentificador.Text = Trim(DtResultados.Item("Identificador"))
                ' The three permission flags are read as integers. Only the value 1 ticks a box;
                ' any other value leaves the box in its default state.
                Dim tickets As Integer = DtResultados.Item("PermitirTickets")
                Dim facturas As Integer = DtResultados.Item("PermitirFactura")
                Dim pv As Integer = DtResultados.Item("PermitirPV")
                CNumDesp.SelectedIndex = CNumDesp.Items.IndexOf(CNumDesp.Items.FindByValue(DtResultados.Item("NumDespKiosco")))
                If tickets = 1 Then
                    ChkPermitirTickets.Checked = True
                End If
                If facturas = 1 Then
                    ChkPermitirFactura.Checked = True
                End If
                If pv = 1 Then
                    ChkPermitirPV.Checked = True
                End If
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            Finally
                DtResultados.Close()
            End Try
            Try
                ' Positions of the original station that are currently assigned to this kiosk fill
                ' the "assigned" list.
                sqlQuery = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEsAnt and NumKioscoSelvoto = @NumKioscoSelvotoAnt"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                PosicionesAut.DataValueField = "NumPosCarga"
                PosicionesAut.DataTextField = "Descripcion"
                PosicionesAut.DataSource = DtResultados
                PosicionesAut.DataBind()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            Finally
                DtResultados.Close()
            End Try
            Try
                ' NumKioscoSelvoto = 0 marks a position held by no kiosk. The updates below use
                ' the same value to free positions.
                sqlQuery = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEsAnt and NumKioscoSelvoto = 0"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                PosicionesDisp.DataValueField = "NumPosCarga"
                PosicionesDisp.DataTextField = "Descripcion"
                PosicionesDisp.DataSource = DtResultados
                PosicionesDisp.DataBind()
            Catch
                ' This block also closes the connection, in its Finally. The blocks above close it
                ' only in their Catch branches.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
            Finally
                DtResultados.Close()
                conn.Close()
                conn = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the form. It opens one connection with a transaction and attaches both to selectCMD,
    ''' so every statement below runs inside it. Every Catch rolls back, closes the connection and
    ''' redirects. Only when all steps succeed does the Commit run and the user return to the kiosk
    ''' list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        'Abre conexion con Base de datos
        Dim selectCMD As SqlCommand = New SqlCommand()
        Dim conn As SqlConnection = Nothing
        Dim DtResultados As SqlDataReader = Nothing
        Dim sqlQuery As String = ""
        Dim StrConn As String = CStr(Application("Conexion"))
        Dim tran As SqlTransaction = Nothing
        Dim EstadoKR As Integer
        Dim PermitirFactura As Integer
        Dim PermitirTickets As Integer
        Dim PermitirPV As Integer
        Try
            conn = New SqlConnection(StrConn)
            conn.Open()
            tran = conn.BeginTransaction
            selectCMD.Connection = conn
            selectCMD.Transaction = tran
        Catch
            If conn IsNot Nothing Then conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' The duplicate check runs only when an identifier was entered. An empty identifier can be
        ' shared by any number of kiosks.
        If Not Me.CIdentificador.Text = "" Then
            Try
                ' The check leaves out only the kiosk being edited, found by its original number
                ' and station.
                sqlQuery = "Select * From TKioscosSelvoto Where Identificador = @Identificador and not (NumKioscoSelvoto = @NumKioscoSelvotoAnt and NumEs = @NumEsAnt)"
                selectCMD.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
                selectCMD.Parameters.AddWithValue("@NumKioscoSelvotoAnt", CNumKioscoSelvotoAnt.Text)
                selectCMD.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                DtResultados = selectCMD.ExecuteReader()
                ' When no other kiosk has the identifier, Read finds no row and Item throws. The
                ' Catch then only closes the reader and the save goes on. When a row is found, the
                ' transaction is rolled back and the user is sent to the error page with the
                ' "already assigned" message, with the clashing identifier passed in place of a
                ' query.
                DtResultados.Read()
                sqlQuery = DtResultados.Item("Identificador")
                DtResultados.Close()
                tran.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=El Codigo de el Identificador ya esta Asignado a un Kiosco Selvoto&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))

            Catch
                DtResultados.Close()
            End Try
        End If
        ' EstadoKR is derived from the identifier alone: 0 when the field is empty and 1 when it
        ' has any text.
        If (Me.CIdentificador.Text = "") Then
            EstadoKR = 0
        Else
            EstadoKR = 1
        End If

        ' The three checkboxes become 0 or 1. These values are written into the UPDATE text as
        ' quoted literals rather than as parameters.
        If (Me.ChkPermitirTickets.Checked = True) Then
            PermitirTickets = 1
        Else
            PermitirTickets = 0
        End If

        If (Me.ChkPermitirFactura.Checked = True) Then
            PermitirFactura = 1
        Else
            PermitirFactura = 0
        End If

        If (Me.ChkPermitirPV.Checked = True) Then
            PermitirPV = 1
        Else
            PermitirPV = 0
        End If

        Try
            ' The row is found by its original number and station, and NumKioscoSelvoto and NumEs
            ' are written from the form. So the same statement both edits the kiosk and can move
            ' it to a new key.
            sqlQuery = "Update TKioscosSelvoto Set  " & _
                        " NumKioscoSelvoto = @NumKioscoSelvoto" & _
                        ", NumEs = @NumEs" & _
                        ", Descripcion = @Descripcion " & _
                        ", EstadoKR = " & EstadoKR.ToString() & _
                        " , NumImpresora = @NumImpresora" & _
                        ", NumSerie1 = @NumSerie1" & _
                        ", NumSerie2 = @NumSerie2" & _
                        ", Identificador = @Identificador, PermitirTickets = '" & PermitirTickets.ToString() & "', PermitirFactura = '" & PermitirFactura.ToString() & "', PermitirPV = '" & PermitirPV.ToString() & "', NumDespKiosco = @NumDesp , TipoImpresora = @TipoImpresora Where NumKioscoSelvoto = @NumKioscoSelvotoAnt and NumEs = @NumEsAnt"
            ' Clear is required because @Identificador and @NumKioscoSelvotoAnt may already be on
            ' the command from the duplicate check. Adding a name twice makes the command fail.
            selectCMD.Parameters.Clear()
            selectCMD.Parameters.AddWithValue("@NumKioscoSelvoto", Me.CNumKioscoSelvoto.Text)
            ' SelectedItem is read from each drop-down list. If a list has no selected item, this
            ' throws and the Catch rolls back.
            selectCMD.Parameters.AddWithValue("@NumEs", Me.CNumEs.SelectedItem.Value.ToString())
            selectCMD.Parameters.AddWithValue("@Descripcion", Me.CDescripcion.Text)
            selectCMD.Parameters.AddWithValue("@NumImpresora", Me.CNumImpresora.SelectedItem.Value.ToString())
            selectCMD.Parameters.AddWithValue("@NumSerie1", Me.CSerie1.SelectedItem.Value.ToString())
            selectCMD.Parameters.AddWithValue("@NumSerie2", Me.CSerie2.SelectedItem.Value.ToString())
            selectCMD.Parameters.AddWithValue("@Identificador", Me.CIdentificador.Text)
            selectCMD.Parameters.AddWithValue("@NumDesp", Me.CNumDesp.SelectedItem.Value.ToString)
            selectCMD.Parameters.AddWithValue("@TipoImpresora", Me.CTipoImpresora.SelectedItem.Value.ToString())
            selectCMD.Parameters.AddWithValue("@NumKioscoSelvotoAnt", CNumKioscoSelvotoAnt.Text)
            selectCMD.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
            selectCMD.CommandTimeout = Variables.TimeOutCommand
            selectCMD.CommandText = sqlQuery
            selectCMD.ExecuteNonQuery()
        Catch
            tran.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        End Try
        Try
            ' The raw posted value is read instead of the list's selected items. When one field
            ' name carries several values, they arrive joined by commas, for example "3,7".
            Dim PosAut As String = Request("PosicionesAut")

            If PosAut <> "" Then
                ' Each comma-separated piece is parsed as a Long and written back, so only plain
                ' numbers reach the IN list built into the SQL text. For example, "3, 7" becomes
                ' "3,7". Text that does not parse throws, and the Catch rolls back the whole save.
                PosAut = String.Join(",", Array.ConvertAll(PosAut.Split(","c), Function(p) Long.Parse(p).ToString()))
                selectCMD.Parameters.Clear()
                selectCMD.Parameters.AddWithValue("@NumKioscoSelvoto", Me.CNumKioscoSelvoto.Text)
                selectCMD.Parameters.AddWithValue("@NumEs", Me.CNumEs.SelectedItem.Value.ToString())
                ' Listed positions are assigned to the kiosk's new number and station. Only
                ' positions of the newly selected station match.
                sqlQuery = "Update TPosCarga Set NumKioscoSelvoto = @NumKioscoSelvoto Where NumPosCarga in (" & PosAut & ") and NumEs = @NumEs"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                selectCMD.ExecuteNonQuery()
                selectCMD.Parameters.Clear()
                selectCMD.Parameters.AddWithValue("@NumKioscoSelvotoAnt", CNumKioscoSelvotoAnt.Text)
                selectCMD.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                ' Positions still held by the kiosk's old number and station but not in the list
                ' are freed by setting their kiosk number to 0. This runs after the assignment, so
                ' when the number and station are unchanged, the positions just assigned are in
                ' the list and stay assigned.
                sqlQuery = "Update TPosCarga Set NumKioscoSelvoto = 0 Where NumPosCarga not in (" & PosAut & ") and NumKioscoSelvoto = @NumKioscoSelvotoAnt and NumEs = @NumEsAnt"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                selectCMD.ExecuteNonQuery()
            Else
                ' An empty list frees every position the kiosk held under its original keys.
                selectCMD.Parameters.Clear()
                selectCMD.Parameters.AddWithValue("@NumKioscoSelvotoAnt", CNumKioscoSelvotoAnt.Text)
                selectCMD.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                sqlQuery = "Update TPosCarga Set NumKioscoSelvoto = 0 Where NumKioscoSelvoto = @NumKioscoSelvotoAnt and NumEs = @NumEsAnt"
                selectCMD.CommandTimeout = Variables.TimeOutCommand
                selectCMD.CommandText = sqlQuery
                selectCMD.ExecuteNonQuery()
            End If
        Catch
            tran.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        End Try
        Try
            selectCMD.Parameters.Clear()
            selectCMD.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            selectCMD.Parameters.AddWithValue("@NumKioscoSelvoto", CNumKioscoSelvoto.Text)
            ' A log row is written in the same transaction, using the user number from the
            ' permission check and the kiosk's new number. A logging failure rolls back the kiosk
            ' changes as well.
            sqlQuery = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,'Modificacion Kiosco ' + @NumKioscoSelvoto)"
            selectCMD.CommandTimeout = Variables.TimeOutCommand
            selectCMD.CommandText = sqlQuery
            selectCMD.ExecuteNonQuery()
        Catch
            tran.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        End Try
        Try
            ' Commit makes all the statements above permanent together. If it fails, the rollback
            ' is tried and the error page uses code 145; in either case the Finally closes the
            ' connection.
            tran.Commit()
        Catch
            tran.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        Finally
            conn.Close()
            conn = Nothing
        End Try
        ' The redirect happens only after the transaction has been committed and the connection
        ' closed.
        Response.Redirect("/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves without touching the database. Nothing changed on the form is saved.
        Response.Redirect("/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx")
    End Sub

    ''' <summary>
    ''' When the station changes, both series lists and the printer list are reloaded for the new
    ''' station. The previous selections are lost, and the charge position lists are not reloaded.
    ''' </summary>
    Private Sub CNumEs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumEs.SelectedIndexChanged
        'Abre conexion con Base de datos
        Dim selectCMD As SqlCommand = New SqlCommand()
        Dim conn As SqlConnection = Nothing
        Dim DtResultados As SqlDataReader = Nothing
        Dim sqlQuery As String = ""
        Dim StrConn As String = CStr(Application("Conexion"))
        Try
            conn = New SqlConnection(StrConn)
            conn.Open()
            selectCMD.Connection = conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            sqlQuery = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEs or NumEs = 0)"
            ' @NumEs is added once and serves both queries in this handler, since they share
            ' selectCMD.
            selectCMD.Parameters.AddWithValue("@NumEs", Me.CNumEs.SelectedItem.Value.ToString)
            selectCMD.CommandTimeout = Variables.TimeOutCommand
            selectCMD.CommandText = sqlQuery
            DtResultados = selectCMD.ExecuteReader()
            CSerie1.DataTextField = "Descripcion"
            CSerie1.DataValueField = "NumSerie"
            CSerie1.DataSource = DtResultados
            CSerie1.DataBind()
            DtResultados.Close()
            ' The series query runs a second time because the first reader was used up binding
            ' CSerie1.
            DtResultados = selectCMD.ExecuteReader()
            CSerie2.DataTextField = "Descripcion"
            CSerie2.DataValueField = "NumSerie"
            CSerie2.DataSource = DtResultados
            CSerie2.DataBind()
        Catch
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=59&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        Finally
            If DtResultados IsNot Nothing Then DtResultados.Close()
        End Try
        Try
            ' Printers are filtered by the newly selected station only. Unlike the series, this
            ' query has no station-0 rows.
            sqlQuery = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEs"
            selectCMD.CommandTimeout = Variables.TimeOutCommand
            selectCMD.CommandText = sqlQuery
            DtResultados = selectCMD.ExecuteReader()
            CNumImpresora.DataSource = DtResultados
            CNumImpresora.DataBind()
            DtResultados.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        Finally
            conn.Close()
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a series in CSerie1 rebuilds CSerie2 without that series, so the same series can't
    ''' be picked in both lists. CSerie2's current value is saved first and selected again after
    ''' binding when it is still in the list.
    ''' </summary>
    Private Sub CSerie1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSerie1.SelectedIndexChanged
        Dim DaSeries As SqlDataAdapter = Nothing
        Dim Serie As Integer
        Dim conn As SqlConnection = Nothing
        Dim DtsSeries As System.Data.DataSet
        Dim sqlQuery As String = ""
        Dim StrConn As String = CStr(Application("Conexion"))
        Try
            conn = New SqlConnection(StrConn)
            conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        DaSeries = Nothing
        DtsSeries = New System.Data.DataSet
        Try
            Serie = Me.CSerie2.SelectedItem.Value
            sqlQuery = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEs or NumEs = 0) "
            ' The value 0 in CSerie1 adds no exclusion. @NumSerie is added below in every case,
            ' and the query ignores it when the clause is absent.
            If Me.CSerie1.SelectedItem.Value <> 0 Then
                sqlQuery = sqlQuery + "and NumSerie not in (@NumSerie)"
            End If
            DaSeries = New SqlDataAdapter(sqlQuery, conn)
            DaSeries.SelectCommand.Parameters.AddWithValue("@NumEs", Me.CNumEs.SelectedItem.Value)
            DaSeries.SelectCommand.Parameters.AddWithValue("@NumSerie", Me.CSerie1.SelectedItem.Value)
            ' A DataSet is filled here instead of a data reader. Through its DefaultView, the
            ' result can be bound and then searched by FindByValue after the connection is closed.
            DaSeries.Fill(DtsSeries, "TSeriesFact")
            CSerie2.DataTextField = "Descripcion"
            CSerie2.DataValueField = "NumSerie"
            CSerie2.DataSource = DtsSeries.Tables("TSeriesFact").DefaultView
            CSerie2.DataBind()
            ' If the saved series was the one just excluded, FindByValue returns Nothing, IndexOf
            ' gives -1 and CSerie2 is left with no selection.
            CSerie2.SelectedIndex = CSerie2.Items.IndexOf(CSerie2.Items.FindByValue(Serie))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=59&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        Finally
            conn.Close()
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the CSerie1 handler: CSerie2's choice is removed from CSerie1, and CSerie1's
    ''' previous value is selected again when it is still present.
    ''' </summary>
    Private Sub CSerie2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSerie2.SelectedIndexChanged
        Dim DaSeries As SqlDataAdapter = Nothing
        Dim Serie As Integer
        Dim conn As SqlConnection = Nothing
        Dim DtsSeries As System.Data.DataSet
        Dim sqlQuery As String = ""
        Dim StrConn As String = CStr(Application("Conexion"))
        Try
            conn = New SqlConnection(StrConn)
            conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        DaSeries = Nothing
        DtsSeries = New System.Data.DataSet
        Try
            ' Serie is an Integer. A list value that is not numeric makes this assignment throw,
            ' and the user goes to the error page with code 59.
            Serie = Me.CSerie1.SelectedItem.Value
            sqlQuery = "Select NumSerie, Descripcion=Descripcion+Str(NumFacturaSerie) From TSeriesFact Where (NumEs = @NumEs or NumEs = 0) "
            If Me.CSerie2.SelectedItem.Value <> 0 Then
                sqlQuery = sqlQuery + "and NumSerie not in (@NumSerie)"
            End If
            DaSeries = New SqlDataAdapter(sqlQuery, conn)
            DaSeries.SelectCommand.Parameters.AddWithValue("@NumEs", Me.CNumEs.SelectedItem.Value)
            DaSeries.SelectCommand.Parameters.AddWithValue("@NumSerie", Me.CSerie2.SelectedItem.Value.ToString)
            DaSeries.Fill(DtsSeries, "TSeriesFact")
            CSerie1.DataTextField = "Descripcion"
            CSerie1.DataValueField = "NumSerie"
            CSerie1.DataSource = DtsSeries.Tables("TSeriesFact").DefaultView
            CSerie1.DataBind()
            CSerie1.SelectedIndex = CSerie1.Items.IndexOf(CSerie1.Items.FindByValue(Serie))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=59&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
        Finally
            conn.Close()
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the identifier box with the value held in Session("IDSession"). Nothing is saved until
    ''' Aceptar runs the duplicate check and the update.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            Me.CIdentificador.Text = Session("IDSession")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub

End Class
