Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Public Class despachadoresenPC
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled only by DoDataBind, which each request path here calls at most once. DataTable.Load
    ''' adds to any rows already present, so a second call in the same request would stack a second
    ''' copy of the rows.
    ''' </summary>
    Protected DT As DataTable = New DataTable()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' ObtenerIdentificador receives the stored value, the posted idenvalidar2 value and
            ' the connection string; its result replaces the session value and is copied into the
            ' idenvalidar control. Any exception in these three steps sends the user to the error
            ' page with code 1100.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' The error text goes through QuitarCambioDeLinea before it is put into the error
            ' page's query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim usr As New ClassSelvoto

        ' Each request is checked against the CorteTurnoE permission. Each redirect branch ends
        ' the response. Only USR_OK shows the user's name. A status not listed here falls through,
        ' and the page keeps loading.
        Select Case usr.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case ESTADO_USR.ERR_DB 'Perdida o falla de la conexion
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))

            Case ESTADO_USR.SIN_PERMISO
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Despachadores en Posiciones de Carga"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

            Case ESTADO_USR.USR_OK
                LUsuario.Text = usr.SobreNombre

            Case ESTADO_USR.USR_SUSPENDIDO
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Postbacks skip this block, so the side filter and the list are set up only on the first
        ' request. After that, the event handlers rebind the list themselves.
        If Not Page.IsPostBack Then
            Dim cnn As SqlClient.SqlConnection = Nothing
            Dim cmd As New SqlClient.SqlCommand
            Dim rdr As SqlClient.SqlDataReader = Nothing
            Dim FuenteDatos As String = ""
            Dim Conexion As String = Application("Conexion")

            Try
                cnn = New SqlClient.SqlConnection(Conexion)
                cnn.Open()
                cmd.Connection = cnn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Count(*) always returns exactly one row, so the single Read below always has a
                ' row to read. If any user has TipoPantalla above 0, the side selector is shown
                ' and the filter starts on side A. Otherwise LadoGasolinera keeps its markup
                ' value.
                FuenteDatos = "Select UsuariosLadoAB = Count(*) From TUsuarios Where TipoPantalla > 0 "
                cmd.CommandTimeout = TimeOutCommand
                cmd.CommandText = FuenteDatos

                rdr = cmd.ExecuteReader()
                rdr.Read()
                If rdr("UsuariosLadoAB") > 0 Then
                    rbLado.Visible = True
                    LadoGasolinera.Text = "A"
                End If
            Catch ex As Exception
                ' This block is reached only if the connection opened, because the failure path
                ' above redirects, which ends the response.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, FuenteDatos))
            Finally
                cnn.Close()
            End Try

            ' This runs after the LadoGasolinera default is set, so the first bind already uses
            ' the chosen side.
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from the database for the current side in LadoGasolinera. Each row
    ''' is one dispensary with its side-1 and side-2 load positions, their descriptions and prepaid
    ''' identifiers, and the dispatcher linked to each one. The result is loaded into DT and bound
    ''' to dlPosCargas, keeping the current EditItemIndex.
    ''' </summary>
    Protected Sub DoDataBind()

        Dim cnn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim FuenteDatos As String = ""
        Dim Conexion As String = Application("Conexion")

        Try
            cnn = New SqlClient.SqlConnection(Conexion)
            cnn.Open()
            cmd.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Any leftover #DespachadoresPC in this connection's session is dropped first, because
            ' SELECT INTO fails if the table already exists. SELECT INTO takes its column types
            ' from the first select, so the space-padded literals fix the widths: 30 characters
            ' for descriptions and names, 16 for idPrepago. NumDespachador starts at 0. The side
            ' filter uses characters 11–20 of the dispensary description. With @Lado = 'A', a
            ' description with A anywhere in those ten characters is kept. With an empty @Lado the
            ' pattern is '%%', which keeps every row whose description is not null. Dispatcher
            ' numbers are looked up only when idPrepago is neither blank nor sixteen zeros, and
            ' isnull turns "no match" into 0. Names are looked up only for numbers above 0, so
            ' rows without a dispatcher keep the blank padding. A lookup subquery that finds more
            ' than one row raises an error, which the Catch below turns into a redirect.
            FuenteDatos = _
            "if object_id(N'tempdb..#DespachadoresPC') is not null " & _
            " Drop Table #DespachadoresPC " & _
            " Select Descripcion as Dispensario, " & _
            " NumPosCarga1 = (Select NumPosCarga From TPosCarga Where NumDispensario = TDispensarios.NumDispensario and NumLadoDisp = 1), " & _
            " NumPosCarga2 = (Select NumPosCarga From TPosCarga Where NumDispensario = TDispensarios.NumDispensario and NumLadoDisp = 2), " & _
            "PosCarga1 = '                              ', " & _
            " PosCarga2 = '                              ', " & _
            "idPrepago1 = '                ', " & _
            "idPrepago2 = '                ', " & _
            "NumDespachador1 = 0, " & _
            "NumDespachador2 = 0, " & _
            "Despachador1 = '                              ', " & _
            "Despachador2 = '                              ' " & _
            "into #DespachadoresPC " & _
            "From TDispensarios " & _
            " Where NumDispensario > 0 and Substring(Descripcion, 11, 10) like '%' + @Lado + '%' " & _
            " Update #DespachadoresPC Set " & _
            "PosCarga1 = (Select Descripcion From TPosCarga Where NumPosCarga = #DespachadoresPC.NumPosCarga1), " & _
            " PosCarga2 = (Select Descripcion From TPosCarga Where NumPosCarga = #DespachadoresPC.NumPosCarga2), " & _
            "idPrepago1 = (Select idPrepago From TPosCarga Where NumPosCarga = #DespachadoresPC.NumPosCarga1), " & _
            " idPrepago2 = (Select idPrepago From TPosCarga Where NumPosCarga = #DespachadoresPC.NumPosCarga2)	" & _
            " Update #DespachadoresPC  Set NumDespachador1 = isnull((Select NumDesp From TDespachadores Where Identificador = #DespachadoresPC.idPrepago1), 0) " & _
            "Where ltrim(Rtrim(#DespachadoresPC.idPrepago1)) <> '' and ltrim(Rtrim(#DespachadoresPC.idPrepago1)) <> '0000000000000000' " & _
            "Update #DespachadoresPC Set NumDespachador2 = isnull((Select NumDesp From TDespachadores Where Identificador = #DespachadoresPC.idPrepago2),0) " & _
            "Where ltrim(Rtrim(#DespachadoresPC.idPrepago2)) <> '' and ltrim(Rtrim(#DespachadoresPC.idPrepago2)) <> '0000000000000000' " & _
            "Update #DespachadoresPC Set Despachador1 = (Select LTrim(RTrim(SobreNombre)) From TDespachadores Where NumDesp = #DespachadoresPC.NumDespachador1) " & _
            "Where NumDespachador1 > 0 " & _
            "Update #DespachadoresPC Set Despachador2 = (Select LTrim(RTrim(SobreNombre)) From TDespachadores Where NumDesp = #DespachadoresPC.NumDespachador2) " & _
            "Where NumDespachador2 > 0 " & _
            "Select * From #DespachadoresPC "

            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = FuenteDatos
            ' The side value is trimmed and passed as a parameter to the LIKE pattern.
            cmd.Parameters.AddWithValue("@Lado", LadoGasolinera.Text.Trim())

            rdr = cmd.ExecuteReader()
            ' SELECT INTO and the UPDATEs return no result sets, so the reader holds only the
            ' final SELECT *.
            DT.Load(rdr)
            dlPosCargas.DataSource = DT
            dlPosCargas.DataBind()

        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, ""))
        Finally
            cnn.Close()
        End Try
    End Sub


    Protected Sub dlPosCargas_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles dlPosCargas.CancelCommand
        ' Leaves edit mode and redraws the list from the database.
        dlPosCargas.EditItemIndex = -1
        DoDataBind()
    End Sub
    Protected Sub dlPosCargas_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles dlPosCargas.EditCommand
        ' The clicked item becomes the edited row. Rebinding is needed so the DataList renders
        ' that item with its edit template.
        dlPosCargas.EditItemIndex = e.Item.ItemIndex
        DoDataBind()
    End Sub
    Protected Sub dlPosCargas_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles dlPosCargas.UpdateCommand
        ' Leaves edit mode and rebinds. Nothing is written to the database here; saving is done by
        ' btnAceptar.
        dlPosCargas.EditItemIndex = -1
        DoDataBind()
    End Sub


    ''' <summary>
    ''' Saves the dispatcher typed for each side of every listed dispensary, one stored-procedure
    ''' call per side, all on one open connection. Each call reports its own result in the row's
    ''' message label, and a failure does not stop the loop. At the end the list is rebuilt from the
    ''' database.
    ''' </summary>
    Protected Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim cnn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim Desp1, indice, PosCarga1, PosCarga2, Desp2 As Integer
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim FuenteDatos As String = ""
        Dim Conexion As String = Application("Conexion")


        Try
            cnn = New SqlClient.SqlConnection(Conexion)
            cnn.Open()
            cmd.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        indice = 0
        PosCarga1 = 0
        PosCarga2 = 0
        Desp1 = 0
        Desp2 = 0
        For indice = 0 To dlPosCargas.Items.Count - 1
            ' The label texts are converted to Integer implicitly. These are the position numbers
            ' that DoDataBind bound into the row.
            PosCarga1 = CType(dlPosCargas.Items(indice).FindControl("lblNumPosCarga1"), Label).Text
            PosCarga2 = CType(dlPosCargas.Items(indice).FindControl("lblNumPosCarga2"), Label).Text
            Try
                ' Only the text before the first comma is parsed. For example, "12, Pedro" gives
                ' 12. Empty text gives 0, which is still sent to the procedure. Any other text
                ' that is not a number gives -1, and that side is skipped.
                Desp1 = CInt(CType(dlPosCargas.Items(indice).FindControl("txtDespachador1"), TextBox).Text.Split(",")(0))
            Catch ex As Exception
                If CType(dlPosCargas.Items(indice).FindControl("txtDespachador1"), TextBox).Text.Trim() = "" Then
                    Desp1 = 0
                Else
                    Desp1 = -1
                End If
            End Try
            Try
                Desp2 = CInt(CType(dlPosCargas.Items(indice).FindControl("txtDespachador2"), TextBox).Text.Split(",")(0))
            Catch ex As Exception
                If CType(dlPosCargas.Items(indice).FindControl("txtDespachador2"), TextBox).Text.Trim() = "" Then
                    Desp2 = 0
                Else
                    Desp2 = -1
                End If
            End Try

            ' Both values are integers, so the command text is just the two numbers, for example
            ' "Exec dbo.sp_Update_DespPC 7, 12".
            If Desp1 >= 0 Then
                FuenteDatos = "Exec dbo.sp_Update_DespPC " & PosCarga1.ToString() & ", " & Desp1.ToString()


                Try
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = FuenteDatos

                    cmd.ExecuteNonQuery()
                    ' The label shows the database error text on failure, and OK in black on
                    ' success.
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).Text = "OK"
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).ForeColor = Drawing.Color.Black
                Catch ex As Exception
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).Text = ex.Message
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).ForeColor = Drawing.Color.Red
                End Try
            Else
                ' A -1 from the parse above lands here. That side is not sent, and the label says
                ' so in red.
                CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).Text = "SIN CAMBIO"
                CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).ForeColor = Drawing.Color.Red
            End If

            If Desp2 >= 0 Then
                FuenteDatos = "Exec dbo.sp_Update_DespPC " & PosCarga2.ToString() & ", " & Desp2.ToString()
                Try
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = FuenteDatos

                    cmd.ExecuteNonQuery()
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).Text = "OK"
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).ForeColor = Drawing.Color.Black
                Catch ex As Exception
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).Text = ex.Message
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).ForeColor = Drawing.Color.Red
                End Try
            Else
                CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).Text = "SIN CAMBIO"
                CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).ForeColor = Drawing.Color.Red
            End If

        Next

        ' The connection is shared by every call in the loop, so it is closed only after all rows
        ' are processed.
        cnn.Close()

        ' Rebinding reloads names and dispatcher numbers, so the list shows what the procedure
        ' stored.
        DoDataBind()
    End Sub

    ''' <summary>
    ''' Assigns one dispatcher, typed in txtDespachadorTodos, to both positions of every dispensary
    ''' currently listed. It uses the same stored procedure as btnAceptar.
    ''' </summary>
    Protected Sub btnTodos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTodos.Click
        Dim cnn As SqlClient.SqlConnection = Nothing
        Dim cmd As New SqlClient.SqlCommand
        Dim indice, Desp1, PosCarga1, PosCarga2 As Integer
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim FuenteDatos As String = ""
        Dim Conexion As String = Application("Conexion")


        Try
            cnn = New SqlClient.SqlConnection(Conexion)
            cnn.Open()
            cmd.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        indice = 0
        PosCarga1 = 0
        PosCarga2 = 0
        Desp1 = 0

        Try
            ' Parsed like the per-row fields, using the part before the first comma. Here both
            ' empty and invalid text become 0.
            Desp1 = CInt(txtDespachadorTodos.Text.Split(",")(0))
        Catch ex As Exception
            Desp1 = 0
        End Try

        ' Only a number above 0 starts the loop, so empty or invalid input changes nothing and
        ' calls no procedure.
        If Desp1 > 0 Then
            For indice = 0 To dlPosCargas.Items.Count - 1
                PosCarga1 = CType(dlPosCargas.Items(indice).FindControl("lblNumPosCarga1"), Label).Text
                PosCarga2 = CType(dlPosCargas.Items(indice).FindControl("lblNumPosCarga2"), Label).Text
                FuenteDatos = "Exec dbo.sp_Update_DespPC " & PosCarga1.ToString() & ", " & Desp1.ToString()

                Try
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = FuenteDatos

                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' Only failures write to the message labels. A successful call leaves the
                    ' label as it was.
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).Text = ex.Message
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje1"), Label).ForeColor = Drawing.Color.Red
                End Try

                FuenteDatos = "Exec dbo.sp_Update_DespPC " & PosCarga2.ToString() & ", " & Desp1.ToString()
                Try
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = FuenteDatos

                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).Text = ex.Message
                    CType(dlPosCargas.Items(indice).FindControl("lblMensaje2"), Label).ForeColor = Drawing.Color.Red
                End Try

            Next
        End If
        ' The list is rebuilt after the connection closes, showing the new assignments.
        cnn.Close()
        DoDataBind()
    End Sub

    ''' <summary>
    ''' The selected value is uppercased and becomes the side filter. Rebinding is needed because
    ''' Page_Load binds only on the first request.
    ''' </summary>
    Protected Sub rbLado_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLado.SelectedIndexChanged
        LadoGasolinera.Text = rbLado.SelectedItem.Value.ToUpper()
        DoDataBind()
    End Sub
End Class
