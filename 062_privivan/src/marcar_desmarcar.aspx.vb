Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class marcar_desmarcar
    Inherits System.Web.UI.Page


#Region " Código generado por el Diseñador de Web Forms "

    'Llamada requerida por el Diseñador de Web Forms.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente método
    'El cual no puede modificarse con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, postbacks included, so the identifier and permission check are
    ''' refreshed before any button handler runs. Response.Redirect ends the response, so after any
    ''' redirect here nothing below it executes.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The identifier is stored in Session before the permission check reads it back from
            ' Session("idenvalidar"). It is also copied into the hidden field so the next postback
            ' can send it as idenvalidar2.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), _
                                                                           Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Obj As New ClassSelvoto
        ' Permission 107 is checked for the current identifier. Obj.Permiso returns 0 on a lookup
        ' error, -1 when access is denied, 1 when access is granted, and 2 for a suspended user.
        ' Any other value matches no case, so the user labels stay unset.
        Select Case Obj.Permiso(Application("Conexion"), Session("idenvalidar"), 107)
            Case 0 'Ocurrió un error al verificar el permiso
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" & "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene permiso para usar esta opcion
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ajustar Saldo por Facturar"
                Session("mensaje3") = "Opcion: Ajustar Saldo por Facturar"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' The user number shown here is later written, negated, into NumFactura and into
                ' TBitacora. Every marking update therefore depends on this label being filled.
                LUsuario.Text = Obj.SobreNombre
                CNumUsuario.Text = Obj.NumUsuario
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        ' Company data and default dates are loaded only on the first request. On postbacks the
        ' text boxes keep the values the user edited.
        If Not Page.IsPostBack Then
            ' The company number comes from the query string. It is then replaced by the value
            ' read from TEmpresas.
            CNumEmpresa.Text = Request("NumEmpresa")
            Dim Cmd As SqlCommand = New SqlCommand()
            Dim Cnx As SqlConnection = Nothing
            Dim Rs As SqlDataReader = Nothing
            Dim strSql As String = ""
            Dim BaseDatos As String = Application("Conexion")
            Try
                Cnx = New SqlConnection(BaseDatos)
                Cnx.Open()
                Cmd.Connection = Cnx
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" & "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' The address column joins the trimmed street and neighbourhood with the city and
                ' the state description. The state description comes from a subquery on TEstados.
                strSql = "Select" & vbTab & "NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+" & _
                         "(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where NumEmpresa = @NumEmpresa"
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = strSql
                Rs = Cmd.ExecuteReader
                ' The result of Read is not checked. If no company matches, the field reads below
                ' throw, and the catch sends the user to the error page with the company number as
                ' reference.
                Rs.Read()
                CNumEmpresa.Text = Rs("NumEmpresa")
                LRazonSocial.Text = Rs("RazonSocial")
                LSiglas.Text = Rs("Siglas")
                LRFC.Text = Rs("RFC")
                LDireccion.Text = Rs("Direccion")
                ' The default range is today to today, at the current hour.
                CFechaInicial.Text = FormatDateTime(Now, DateFormat.ShortDate)
                CFechaFinal.Text = CFechaInicial.Text
                ' The hour is stored as four characters, the first two and last two of the short
                ' time. For example, a short time of 09:45 gives 0945. Fechas.Hora5 turns this
                ' back into the time part when a query runs.
                CHoraInicial.Text = Left(FormatDateTime(Now, DateFormat.ShortTime), 2) & Right(FormatDateTime(Now, DateFormat.ShortTime), 2)
                CHoraFinal.Text = CHoraInicial.Text
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
            Finally
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
                ' The Finally block closes the reader and connection even after the redirect in
                ' the catch.
                Cnx.Close()
                Cnx = Nothing
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Leaves without saving. Checkbox changes are written only by BtnMarcar.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        DoDatabind()
    End Sub

    ''' <summary>
    ''' Rebuilds the movement grid for the chosen company and date range, and sets each row's
    ''' checkbox from its NumFactura text. It runs after Aceptar and again after each save, so the
    ''' grid always shows the values now in the database.
    ''' </summary>
    Protected Sub DoDatabind()
        Dim Cnx As SqlConnection = Nothing
        Dim Adp As SqlDataAdapter = Nothing
        Dim I As Integer
        Dim BaseDatos As String = Application("Conexion")
        Dim strSql As String = ""
        Dim Ds As DataSet
        Try
            Cnx = New SqlConnection(BaseDatos)
            Cnx.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" & "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Set Dateformat dmy makes SQL Server read the date strings as day/month/year. This
            ' matters because the date parameters are plain text in the form date plus space plus
            ' time. Between includes both ends of the range.
            strSql = "Set Dateformat dmy " & _
                 "Select NumMov, Fecha, FechaFact, Monto, NumFactura, TipoMov, Descripcion " & _
                 "From TMovs Where " & vbTab & "NumEmpresa = @NumEmpresa and Fecha Between @FechaInicial" & _
                 " and @FechaFinal and TipoMov in (0,1,3,7,8,11,12) Order By Fecha"
            Adp = New SqlDataAdapter(strSql, Cnx)
            Adp.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Adp.SelectCommand.Parameters.AddWithValue("@FechaInicial", CFechaInicial.Text & " " & Fechas.Hora5(CHoraInicial.Text))
            Adp.SelectCommand.Parameters.AddWithValue("@FechaFinal", CFechaFinal.Text & " " & Fechas.Hora5(CHoraFinal.Text))
            Ds = New DataSet
            Adp.Fill(Ds, "TMovs")
            Movs.DataSource = Ds.Tables("TMovs").DefaultView
            Movs.DataBind()
            For I = 0 To Movs.Items.Count - 1
                ' Cell 5 is compared as text, not as a number. A value starting with "-", which
                ' the marking updates write as the negated user number, orders before "0". Such
                ' rows come out checked and still editable.
                If Movs.Items(I).Cells(5).Text < "0" Then
                    CType(Movs.Items(I).FindControl("chk"), CheckBox).Checked = True
                ElseIf Movs.Items(I).Cells(5).Text > "0" Then
                    CType(Movs.Items(I).FindControl("chk"), CheckBox).Checked = True
                    CType(Movs.Items(I).FindControl("chk"), CheckBox).Enabled = False
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            Cnx.Close()
            Cnx = Nothing
        End Try
        ' Marcar is offered only when the range returned rows, because its work depends on the
        ' grid's checkboxes.
        If Movs.Items.Count > 0 Then
            BtnMarcar.Visible = True
        Else
            BtnMarcar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Collects the cell 1 values of rows that are checked and enabled, joined by commas. For
    ''' example, checked rows 10 and 12 give "10,12". An empty string means there is nothing to
    ''' mark.
    ''' </summary>
    Protected Function BuscaChkFacturados() As String
        Dim I As Integer
        Dim FacsMarcados As String = ""
        For I = 0 To Movs.Items.Count - 1
            If CType(Movs.Items(I).FindControl("Chk"), CheckBox).Checked = True And CType(Movs.Items(I).FindControl("Chk"), CheckBox).Enabled = True Then
                If FacsMarcados <> "" Then
                    FacsMarcados = FacsMarcados & ","
                End If
                FacsMarcados = FacsMarcados & Movs.Items(I).Cells(1).Text
            End If
        Next
        Return FacsMarcados
    End Function

    ''' <summary>
    ''' This mirrors BuscaChkFacturados for rows that are unchecked and enabled. Disabled rows never
    ''' appear in either list.
    ''' </summary>
    Protected Function BuscaChkNoFacturados() As String
        Dim I As Integer
        Dim FacsDesmarcados As String = ""
        For I = 0 To Movs.Items.Count - 1
            If CType(Movs.Items(I).FindControl("Chk"), CheckBox).Checked = False And CType(Movs.Items(I).FindControl("Chk"), CheckBox).Enabled = True Then
                If FacsDesmarcados <> "" Then
                    FacsDesmarcados = FacsDesmarcados & ","
                End If
                FacsDesmarcados = FacsDesmarcados & Movs.Items(I).Cells(1).Text
            End If
        Next
        Return FacsDesmarcados
    End Function

    Private Function ParametrosLista(ByVal Cmd As SqlCommand, ByVal Lista As String) As String
        Dim Nombres As String = ""
        Dim Valores As String() = Lista.Split(","c)
        For J As Integer = 0 To Valores.Length - 1
            If Nombres <> "" Then
                Nombres = Nombres & ","
            End If
            Nombres = Nombres & "@Mov" & J
            Cmd.Parameters.AddWithValue("@Mov" & J, Valores(J))
        Next
        Return Nombres
    End Function

    ''' <summary>
    ''' Saves the grid in a fixed order: first mark the checked rows, then reset the unchecked rows,
    ''' then log the action, then rebind. All three commands share one SqlCommand and one
    ''' connection.
    ''' </summary>
    Private Sub BtnMarcar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMarcar.Click
        Dim FacsMarcados As String
        Dim FacsDesmarcados As String
        Dim Cmd As SqlCommand = New SqlCommand()
        Dim Cnx As SqlConnection = Nothing
        Dim strSql As String = ""
        Dim BaseDatos As String = Application("Conexion")
        Try
            Cnx = New SqlConnection(BaseDatos)
            Cnx.Open()
            Cmd.Connection = Cnx
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" & "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            FacsMarcados = BuscaChkFacturados()
            If FacsMarcados <> "" Then
                ' The shared command must be cleared before ParametrosLista runs. Otherwise
                ' parameter names such as @Mov0 from an earlier command would clash.
                Cmd.Parameters.Clear()
                strSql = "Set DateFormat dmy " & _
                    "Update TMovs Set NumFactura = -CONVERT(int, @NumUsuario) Where NumMov in (" & ParametrosLista(Cmd, FacsMarcados) & ") "
                Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = strSql
                Cmd.ExecuteNonQuery()
            End If
        Catch
            ' The connection is closed here because the redirect ends the request before the later
            ' Finally could run.
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Try
            FacsDesmarcados = BuscaChkNoFacturados()
            If FacsDesmarcados <> "" Then
                Cmd.Parameters.Clear()
                ' Unchecked editable rows go back to 0, which DoDatabind shows as unchecked. Rows
                ' already at 0 are simply rewritten.
                strSql = "Update TMovs Set NumFactura = 0  Where NumMov in (" & ParametrosLista(Cmd, FacsDesmarcados) & ")"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = strSql
                Cmd.ExecuteNonQuery()
            End If
        Catch
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        ' One log row records the user, the company and the date range shown. It is written even
        ' when neither list had any rows.
        Try
            Cmd.Parameters.Clear()
            strSql = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario, @NumEmpresa, @Descripcion)"
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.Parameters.AddWithValue("@Descripcion", "Marcacion Facturados " & CFechaInicial.Text & " " & Fechas.Hora5(CHoraInicial.Text) & " - " & CFechaFinal.Text & " " & Fechas.Hora5(CHoraFinal.Text))
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = strSql
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            Cnx.Close()
            Cnx = Nothing
        End Try
        ' Rebinding reloads the grid, so the checkboxes match what was saved.
        DoDatabind()
    End Sub

    ''' <summary>
    ''' The radio button chooses the cutoff. Value "1" uses the start date and hour, and value "2"
    ''' uses the end date and hour.
    ''' </summary>
    Private Sub BtnMarcarPorFechas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMarcarPorFechas.Click
        Dim Fecha As String = ""
        Select Case RadioFecha.SelectedItem.Value.ToString
            Case "1"
                Fecha = CFechaInicial.Text & " " & Fechas.Hora5(CHoraInicial.Text)
            Case "2"
                Fecha = CFechaFinal.Text & " " & Fechas.Hora5(CHoraFinal.Text)
        End Select
        MarcarDesmarcar(Fecha)
    End Sub

    ''' <summary>
    ''' Marks, in one update, every movement of the company that is still at 0 and dated strictly
    ''' before the cutoff. It is limited to the same movement types the grid lists. It never unmarks
    ''' anything, and rows already holding any non-zero value are left unchanged.
    ''' </summary>
    Protected Sub MarcarDesmarcar(ByVal Fecha As String)
        Dim Cmd As SqlCommand = New SqlCommand()
        Dim Cnx As SqlConnection = Nothing
        Dim strSql As String = ""
        Dim BaseDatos As String = Application("Conexion")
        Try
            Cnx = New SqlConnection(BaseDatos)
            Cnx.Open()
            Cmd.Connection = Cnx
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" & "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Cmd.Parameters.Clear()
            ' The cutoff is text in day/month/year form, so it relies on the Set DateFormat dmy
            ' sent in the same batch.
            strSql = "Set DateFormat dmy Update TMovs Set NumFactura = -CONVERT(int, @NumUsuario) Where NumEmpresa = @NumEmpresa And  Fecha < @Fecha" & _
                     " And  NumFactura = 0 And  TipoMov in (0, 1, 3, 7, 8, 11, 12) "
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.Parameters.AddWithValue("@Fecha", Fecha)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = strSql
            Cmd.ExecuteNonQuery()
        Catch
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Try
            Cmd.Parameters.Clear()
            strSql = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario, @NumEmpresa, @Descripcion)"
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ' The log text holds the cutoff string exactly as it was passed in.
            Cmd.Parameters.AddWithValue("@Descripcion", "Marcacion Facturados Hasta " & Fecha)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = strSql
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            Cnx.Close()
            Cnx = Nothing
        End Try
        ' Rebinding shows the newly marked rows within the current date range. Rows before that
        ' range are updated but do not appear in the grid.
        DoDatabind()
    End Sub

End Class
