' Lists scheduled processes in a paged DataGrid, but only after checking that the caller's
' identifier holds this page's permission. Page_Load refreshes the session identifier, copies it
' into the idenvalidar hidden field, and branches on the permission result. Data is bound only on
' the first, non-postback request. DoDataBind opens one connection, fills a station-name label
' from TEstaciones, then fills the grid from TProcesos with repetition and result codes turned
' into text, and colours cancelled rows. The paging and edit handlers reuse the hidden identifier,
' so redirects to the process pages carry it along.
Partial Class listar_procesos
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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Try

            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is recomputed on each request from the session ID, its previous value
            ' and the idenvalidar2 request item. It is then mirrored into the hidden field that
            ' the edit and add redirects read.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Dim Permisos As New ClassSelvoto
        ' Permission code 91 is checked. A result of 0 goes to the error page with the database
        ' and server names. Results of -1 and 2 set three session messages and return to the
        ' configuration page with mensaje=1. A result of 1 shows the user's nickname and number.
        ' Any other value falls through with both labels unset.
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Datos de Estacion de Servicio"
                Session("mensaje3") = "Opcion: Procesos Selvoto"
                Response.Redirect("/privivan/selvoto_configuracion.aspx" & "?mensaje=1")
            Case 1
                LUsuario.Text = Permisos.SobreNombre
                CNumUsuario.Text = Permisos.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx" & "?mensaje=1")
        End Select

        ' Postbacks rebuild the grid from view state, so only the first request binds here; the
        ' paging handler rebinds on its own.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If

    End Sub

    Protected Sub DoDataBind()

        Dim Cnn As SqlClient.SqlConnection = Nothing
        Dim CmdX As New SqlClient.SqlCommand
        Dim DaX As SqlClient.SqlDataAdapter = Nothing
        Dim DsX As DataSet
        Dim RowX As SqlClient.SqlDataReader = Nothing
        Dim sSql As String

        Dim Conexion As String, Cuenta As Integer

        'Asignación de cadena de conexión
        Conexion = Application("Conexion")

        sSql = ""
        'Inicio de Conexión
        Try
            Cnn = New SqlClient.SqlConnection(Conexion)
            Cnn.Open()
            CmdX.Connection = Cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            sSql = "Select NumEs, RazonSocial From TEstaciones Where NumEs >0"
            CmdX.CommandTimeout = TimeOutCommand
            CmdX.CommandText = sSql
            RowX = CmdX.ExecuteReader()
            ' Only the first row is read. If the query returns no rows, the indexer throws, the
            ' empty Catch absorbs it and the label keeps its previous text.
            RowX.Read()
            LRazonSocialES.Text = RowX("RazonSocial")
            RowX.Close()
        Catch
        Finally
            If RowX IsNot Nothing AndAlso Not RowX.IsClosed Then RowX.Close()
        End Try



        'Definición de llenado del DataGrid.

        Try
            ' Numeric codes become labels in SQL. For example, Repeticion 2 with IntervaloRep 3
            ' yields Str(3), a 10-character right-justified number, followed by ' Dia(s)'. Codes
            ' outside the listed ones show as the number itself. FechaUP in style 21, cut to 16
            ' characters, keeps the year through the minute.
            sSql = "Select 	NumProceso, Descripcion,  Repeticion = Case When Repeticion = 0 Then ' Una Vez'" & _
            " Else Case When Repeticion = 1 Then Str(IntervaloRep)+' Hora(s)'" & _
            " Else Case When Repeticion = 2 Then Str(IntervaloRep)+' Dia(s)'" & _
            " Else Case When Repeticion = 3 Then Str(IntervaloRep)+' Semana(s)'" & _
            " Else Case When Repeticion = 4 Then Str(IntervaloRep)+' Mes(es)'" & _
            " Else Str(Repeticion) End End End End End, " & _
            " FechaUP = Convert(Char(16),FechaUP,21), DescripcionUP," & _
            " ResultadoUP = Case When ResultadoUP = 0 Then 'Pendiente' " & _
            "Else Case When ResultadoUP = 1 Then	'Ok Repetir' " & _
            "Else Case When ResultadoUP = 2 Then 'Error Repetir'	" & _
            "Else Case When ResultadoUP = 3 Then	'Ok Fin' " & _
            "Else Case When ResultadoUP = 4 Then	'Error Fin' " & _
            "Else Case When ResultadoUP = 5 Then	'Cancelado' " & _
            "Else Str(ResultadoUP) End End End End End End" & _
            " From TProcesos"
            DaX = New SqlClient.SqlDataAdapter(sSql, Cnn)
            DsX = New DataSet
            DaX.Fill(DsX, "TProcesos")
            DatosProcesos.DataSource = DsX.Tables("TProcesos").DefaultView
            DatosProcesos.DataBind()

        Catch
            ' The error page receives back=-2 and the failing SQL text alongside the error
            ' description.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSql))
        Finally
            ' The Finally block closes the connection whether the fill succeeded or failed.
            Cnn.Close()
            Cnn = Nothing
        End Try
        ' This loop runs after every bind, so the colours are reapplied on each page change. Rows
        ' whose sixth cell holds 'Cancelado', the text the query gives ResultadoUP 5, are painted
        ' white on red.
        For I As Integer = 0 To (DatosProcesos.Items.Count - 1)
            If DatosProcesos.Items(I).Cells(5).Text = "Cancelado" Then
                DatosProcesos.Items(I).BackColor = Drawing.Color.Red
                DatosProcesos.Items(I).ForeColor = Drawing.Color.White
            End If

        Next

    End Sub

    Private Sub DatosProcesos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosProcesos.PageIndexChanged
        ' The grid keeps no data source between requests, so it must be refilled for the new page.
        DatosProcesos.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub DatosProcesos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosProcesos.EditCommand
        ' The comparison is between strings, so the first cell's number is tested as text: "12"
        ' passes, while an empty cell does not.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/gasolinera/configuracion/procesos/proceso.aspx?NumProceso=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value)

        End If
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/gasolinera/configuracion/procesos/alta_proceso.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub
End Class
