' Lets an authorised user close a shift for a set of dispensers and open the related reports. On
' every request, Page_Load refreshes the session keys idenvalidar and adaptador, mirrors them into
' hidden fields and checks the shift-close permission, so no handler runs for a user without it.
' DoDataBind loads the rows of TDespachadores whose numbers come from the DespAut request value
' and shows them in DatosDespachadores. A row command posts one movement through CorteTurnoDesp
' inside a transaction and then rebinds the grid. The report buttons read the dispenser numbers
' back from the grid's first column and open a browser window. The workstation number NumEs is
' looked up by adaptador in three places.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class corte_turno2
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente método
    'Se debe modificar mediante el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs before any button or grid event on a postback, so the redirects below stop those
    ''' handlers from running.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The returned token is saved back into the session and into the hidden field
            ' idenvalidar, which BtnAtras later sends to corte_turno1.aspx.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100" & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' adaptador holds the session identifier. The command and report handlers use it as
            ' the Identificador key that finds this workstation in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100" & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As ClassSelvoto = New ClassSelvoto
        ' Only codes 0, -1, 1 and 2 are handled. Any other value matches no case, so the page goes
        ' on without filling LUsuario or CNumUsuario.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Corte de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' CNumUsuario.Text is the value later sent as @NumUsuario to CorteTurnoDesp, so a
                ' movement can be saved only after this case has run on the same request.
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Binding happens only on the first load, so on postbacks the grid is rebuilt from view
        ' state and keeps what the user typed into the row controls.
        ' DatosDespachadores_ItemCommand rebinds explicitly after it runs.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Reads DespAut from the current request each time it is called, so both the first load and
    ''' the rebind after a row command query the same dispenser list.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim sConexion As String = Application("Conexion")
        Dim myConnection As SqlConnection = Nothing
        Dim myDataAdapter As SqlDataAdapter = Nothing
        Dim myDataSet As DataSet = New DataSet
        Dim SQL As String = ""

        myDataSet.Clear()

        Try
            myConnection = New SqlConnection(sConexion)
            myConnection.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' ListaNumeros keeps only integers for the IN list. Cantidad is a suggested amount
            ' equal to the negated balance: Saldo 125.456 gives Cantidad -125.46. If no number
            ' survives, the clause becomes "in ()", which SQL Server rejects, and the Catch
            ' redirects with err=39.
            SQL = "Select NumDesp, SobreNombre, Saldo, Cantidad = -Round(Saldo,2) From TDespachadores Where NumDesp in (" & ListaNumeros(Request("DespAut")) & ") Order by SobreNombre"
            myDataAdapter = New SqlDataAdapter(SQL, myConnection)
            myDataAdapter.Fill(myDataSet, "TDespachadores")

            With DatosDespachadores
                .DataSource = myDataSet.Tables("TDespachadores").DefaultView
                .DataBind()
            End With

            Dim i As Integer = 0

            For i = 0 To DatosDespachadores.Items.Count - 1
                ' Matches only when the third cell renders exactly "$0.00", so the test depends on
                ' the column's display format and culture. Setting a TableCell's Text discards any
                ' child controls it held, so a zero-balance row keeps no inputs in cells 3 to 6.
                If DatosDespachadores.Items(i).Cells(2).Text = "$0.00" Then
                    DatosDespachadores.Items(i).BackColor = System.Drawing.Color.LightGray
                    DatosDespachadores.Items(i).ForeColor = System.Drawing.Color.White
                    DatosDespachadores.Items(i).Cells(3).Text = ""
                    DatosDespachadores.Items(i).Cells(4).Text = ""
                    DatosDespachadores.Items(i).Cells(5).Text = ""
                    DatosDespachadores.Items(i).Cells(6).Text = ""
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            myConnection.Close()
            myConnection = Nothing
        End Try
    End Sub

    Private Sub BtnAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAtras.Click
        ' Sends the token and the current DespAut list back to the first step under the parameter
        ' name DespAutBack.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/corte_turno1.aspx?idenvalidar=" & idenvalidar.Value & "&DespAutBack=" & Request("DespAut"))
    End Sub

    ''' <summary>
    ''' Fires for any command raised inside a grid row. The row's dispenser number is read from the
    ''' first cell.
    ''' </summary>
    Private Sub DatosDespachadores_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDespachadores.ItemCommand
        ' Both operands are strings, so this is a text comparison: "5" and "10" pass, while "0",
        ' "" and "-3" do not ('-' sorts before '0'). Rows that fail the test do nothing, not even
        ' a rebind.
        If e.Item.Cells(0).Text > "0" Then
            Dim sConexion As String = Application("Conexion")
            Dim myCommand As SqlCommand = New SqlCommand
            Dim myConnection As SqlConnection = Nothing
            Dim myTransaction As SqlTransaction = Nothing
            Dim myDataReader As SqlDataReader = Nothing

            Dim NumEs As Int32
            Dim SQL As String = ""

            Dim bSuspender As Integer
            SQL = ""

            ' IsNumeric guards the CDec conversion below. When either check fails, nothing is
            ' written, but the grid is still rebound.
            If Not IsNumeric(CType(e.Item.FindControl("Cantidad"), TextBox).Text) Then
                Mensaje.alert("Debe Asignar una Cantidad para el Movimiento")
            ElseIf CType(e.Item.FindControl("Descripcion"), TextBox).Text = "" Then
                Mensaje.alert("Debe Asignar una Descripcion para el Movimiento")
            Else
                ' The flag is inverted: a checked Suspender box sends 0 as the procedure's last
                ' argument, and an unchecked one sends 1.
                If CType(e.Item.FindControl("Suspender"), CheckBox).Checked Then
                    bSuspender = 0
                Else
                    bSuspender = 1
                End If

                Try
                    myConnection = New SqlConnection(sConexion)
                    myConnection.Open()
                    ' The workstation lookup and the procedure call share this transaction, so a
                    ' failure in either one is rolled back before the redirect.
                    myTransaction = myConnection.BeginTransaction
                    myCommand.Connection = myConnection
                    myCommand.Transaction = myTransaction
                Catch
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                End Try

                Try
                    SQL = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
                    myCommand.Parameters.Clear()
                    myCommand.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())

                    myCommand.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                    myCommand.CommandText = SQL
                    myDataReader = myCommand.ExecuteReader

                    ' The result of Read is not tested. If no workstation matches adaptador,
                    ' reading NumEs throws and the Catch rolls back and redirects with err=19.
                    myDataReader.Read()

                    NumEs = myDataReader("NumEs")

                    myDataReader.Close()
                Catch
                    If myDataReader IsNot Nothing Then myDataReader.Close()
                    myTransaction.Rollback()
                    myConnection.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try

                Try
                    ' Arguments in order: workstation, dispenser from the first cell, user,
                    ' amount, description and the suspend flag. The user, amount and description
                    ' travel as parameters, while the three numeric values are written into the
                    ' text.
                    SQL = "Exec CorteTurnoDesp " & NumEs.ToString & ", " & e.Item.Cells(0).Text & ", @NumUsuario, @Cantidad, @Descripcion, " & bSuspender.ToString
                    myCommand.Parameters.Clear()
                    myCommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                    ' CDec uses the current culture, the same way IsNumeric judged the text above.
                    myCommand.Parameters.AddWithValue("@Cantidad", CDec(CType(e.Item.FindControl("Cantidad"), TextBox).Text))
                    myCommand.Parameters.AddWithValue("@Descripcion", CType(e.Item.FindControl("Descripcion"), TextBox).Text)

                    myCommand.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                    myCommand.CommandText = SQL
                    myCommand.ExecuteNonQuery()
                Catch
                    myTransaction.Rollback()
                    myConnection.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=380" & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try

                ' Commit has its own Try, so a commit failure still rolls back. The Finally closes
                ' the connection whichever way the Try ends.
                Try
                    myTransaction.Commit()
                Catch
                    myTransaction.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=380" & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                Finally
                    myConnection.Close()
                    myConnection = Nothing
                End Try
            End If

            ' Reloads balances and suggested amounts from the database, which also replaces any
            ' values typed into other rows.
            DoDataBind()
        End If
    End Sub

    Private Sub BtnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSiguiente.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' Collects the listed dispensers, finds this workstation and the earliest last-cut date among
    ''' those dispensers, then opens the initial report in a new window.
    ''' </summary>
    Private Sub BtnReporteInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReporteInicial.Click
        Dim sConexion As String = Application("Conexion")
        Dim myCommand As SqlCommand = New SqlCommand
        Dim myConnection As SqlConnection = Nothing
        Dim myDataReader As SqlDataReader = Nothing

        Dim NumEs As Integer
        Dim SQL As String = ""

        Dim NumDesp As String = ""
        Dim i As Integer
        Dim FechaUltCorte As String = ""

        NumDesp = ""

        ' Joins the first cell of every row with commas: rows 3 and 7 give "3,7". Grayed
        ' zero-balance rows are included too.
        For i = 0 To DatosDespachadores.Items.Count - 1
            If NumDesp <> "" Then
                NumDesp = NumDesp & ","
            End If

            NumDesp = NumDesp & DatosDespachadores.Items(i).Cells(0).Text
        Next

        Try
            myConnection = New SqlConnection(sConexion)
            myConnection.Open()
            myCommand.Connection = myConnection
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
            myCommand.Parameters.Clear()
            myCommand.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())

            myCommand.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            myCommand.CommandText = SQL
            myDataReader = myCommand.ExecuteReader

            myDataReader.Read()

            NumEs = myDataReader("NumEs")

            myDataReader.Close()
        Catch
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            ' Set DateFormat dmy changes how this connection reads date strings. Min returns the
            ' oldest FechaUltCorte across the listed dispensers.
            SQL = "Set DateFormat dmy Select Min(FechaUltCorte) as FechaUltCorte From TDespachadores Where NumDesp in (" & ListaNumeros(NumDesp) & ")"
            myCommand.Parameters.Clear()

            myCommand.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            myCommand.CommandText = SQL
            myDataReader = myCommand.ExecuteReader

            myDataReader.Read()

            FechaUltCorte = myDataReader("FechaUltCorte")

            myDataReader.Close()
        Catch
        Finally
            myConnection.Close()
            myConnection = Nothing
        End Try

        ' Response.Write during a postback event puts this script ahead of the page markup, so the
        ' window opens in the browser when the returned page loads. The date is turned into text
        ' by the current culture.
        Response.Write("<script>window.open('/privivan/gasolinera/administracion/corteturno/reporte_inicial.asp" & "?NumEs=" & NumEs.ToString & "&Despachadores=" & NumDesp & "&FechaInicial=" & FechaUltCorte & "','ReporteCorteInicial','resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

    ''' <summary>
    ''' Works like the initial report but needs no date: it collects the grid's dispenser numbers,
    ''' finds the workstation and opens the final report.
    ''' </summary>
    Private Sub BtnReporteFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReporteFinal.Click
        Dim sConexion As String = Application("Conexion")
        Dim myCommand As SqlCommand = New SqlCommand
        Dim myConnection As SqlConnection = Nothing
        Dim myDataReader As SqlDataReader = Nothing

        Dim NumEs As Integer
        Dim SQL As String = ""

        Dim NumDesp As String = ""
        Dim i As Integer

        NumDesp = ""

        For i = 0 To DatosDespachadores.Items.Count - 1
            If NumDesp <> "" Then
                NumDesp = NumDesp & ","
            End If

            NumDesp = NumDesp & DatosDespachadores.Items(i).Cells(0).Text
        Next

        Try
            myConnection = New SqlConnection(sConexion)
            myConnection.Open()
            myCommand.Connection = myConnection
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
            myCommand.Parameters.Clear()
            myCommand.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())

            myCommand.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            myCommand.CommandText = SQL
            myDataReader = myCommand.ExecuteReader

            myDataReader.Read()

            NumEs = myDataReader("NumEs")

            myDataReader.Close()
        Catch
            ' Response.Redirect aborts the thread, but the Finally still runs and closes the
            ' connection.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            myConnection.Close()
            myConnection = Nothing
        End Try

        Response.Write("<script>window.open('/privivan/gasolinera/administracion/corteturno/reporte_final.asp" & "?NumEs=" & NumEs.ToString & "&Despachadores=" & NumDesp & "','ReporteCorteFinal','resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

    ''' <summary>
    ''' Rebuilds a comma list keeping only parts that parse as Long. Appending "" turns Nothing into
    ''' an empty string so Split never fails. For example, "007, 12,abc,-5" gives "7,12,-5", and
    ''' empty input gives "".
    ''' </summary>
    Private Function ListaNumeros(ByVal valor As String) As String
        Dim partes As New List(Of String)
        Dim n As Long

        For Each parte As String In (valor & "").Split(","c)
            If Long.TryParse(parte.Trim(), n) Then
                partes.Add(n.ToString())
            End If
        Next

        Return String.Join(",", partes)
    End Function

End Class
