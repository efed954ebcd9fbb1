Imports System.Data.SqlClient

Partial Class kilometraje_manual
    Inherits System.Web.UI.Page

    Protected idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente marcador de posición de declaración.
    'No se debe eliminar ni mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stored before the company check, so it is set on every load, including requests that
        ' never reach the form setup below.
        Session("Action") = "/privivan/remoto/reportesremoto/reportes_remoto.aspx?nada=0"
        ' With Bandera=1 the request carries an RFC and a remote access code; the company they
        ' resolve to is written to session and is then the only company whose vehicles this page
        ' lists or records against.
        If Request("Bandera") = "1" Then
            Dim Empresa As New Remoto
            Empresa.ValidarEmpresa(CStr(Application("Conexion")), Request("CRFC"), Request("CCodAccesoRem"))
            Session("Empresa_Remoto") = Empresa.NumEmpresa
            Session("RazonSocial") = Empresa.RazonSocial
        End If
        ' Every setup and focus step depends on a numeric company number in session; without one,
        ' the page loads with none of it.
        If IsNumeric(Session("Empresa_Remoto")) Then
            If Not Page.IsPostBack Then
                Titulo.Text = "Captura Manual de " + Session("Kilometraje")
                LKilometraje.Text = Session("Kilometraje")
                CNumEmpresa.Text = Session("Empresa_Remoto")
                ' The keypress handlers chain the inputs. A key in the search box calls
                ' submitbuscar for BtnBuscar and sets the hidden Avance field to 1. Volume moves
                ' focus to mileage, mileage moves it to description, and description calls
                ' submitbuscar for BtnAceptar.
                CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")
                CVolumen.Attributes.Add("onkeypress", "javascript: ponerfocus('CKilometraje');")
                CKilometraje.Attributes.Add("onkeypress", "javascript: ponerfocus('CDescripcion');")
                CDescripcion.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")
                Javascript.SetFocusControl("CBusqueda", Page)
                ' Reuses the date and hour saved by the last successful capture (see
                ' BtnAceptar_Click), so consecutive entries keep the same timestamp; the first
                ' capture in a session defaults to the current date and time.
                If Session("FechaFacturacion") <> "" Then
                    CFecha.Value = Session("FechaFacturacion")
                    CHora.Text = Session("HoraFacturacion")
                Else
                    CFecha.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                    CHora.Text = Fechas.Hora4(FormatDateTime(Now(), DateFormat.ShortTime))
                End If
            End If
            ' Avance is a hidden field that tracks the step. When it is "1" (set client-side from
            ' the search box or after a save), focus goes to CMonto and the field moves to "2".
            ' When it is "2", focus returns to the search box.
            Select Case Avance.Value
                Case "1" : Javascript.SetFocusControl("CMonto", Page)
                    Avance.Value = "2"
                Case "2" : Javascript.SetFocusControl("CBusqueda", Page)
            End Select
        End If
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        BuscarVehiculos()
    End Sub

    ''' <summary>
    ''' Binds the grid, then copies the first matching row into the labels. When nothing matched,
    ''' Items(0) throws, so the catch hides the panels. This alert is in addition to the one
    ''' DoDataBind already raised.
    ''' </summary>
    Protected Sub BuscarVehiculos()
        DoDataBind()
        Try
            NumVehiculo.Text = DatosVehiculos.Items(0).Cells(0).Text
            LPlacas.Text = DatosVehiculos.Items(0).Cells(2).Text
            LDescripcion.Text = DatosVehiculos.Items(0).Cells(3).Text
            LEstadoOper.Text = DatosVehiculos.Items(0).Cells(5).Text
            PanelEmpresa.Visible = True
            PanelEmpresas.Visible = True
            PanelMovimiento.Visible = True

        Catch
            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End Try
    End Sub

    ''' <summary>
    ''' Loads up to three vehicles of the session company into DatosVehiculos. A connection or query
    ''' failure redirects to the error page and carries the error text.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim Conn As SqlClient.SqlConnection = Nothing
        da = Nothing

        Dim Conexion As String = Application("Conexion")
        Dim sSQL As String = ""
        Try
            Conn = New SqlClient.SqlConnection(Conexion)
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The search text is matched as a substring of description, plates or identifier. For
            ' example, "AB" finds plates "XAB12". An empty search box matches every vehicle of the
            ' company, so the first three by description come back.
            sSQL = "" _
    & "Select Top 3 NumVehiculo, Placas, Descripcion, EstadoOper, " _
    & "EstadoOperVehi=(Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TVehiculos.EstadoOper) " _
    & "From TVehiculos " _
    & "Where NumEmpresa = @NumEmpresa and (Descripcion Like '%' + @Busqueda + '%' or Placas Like '%' + @Busqueda + '%' or Identificador Like '%' + @Busqueda + '%') Order By Descripcion"

            da = New SqlClient.SqlDataAdapter(sSQL, Conn)
            da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CStr(Session("Empresa_Remoto")))
            da.SelectCommand.Parameters.AddWithValue("@Busqueda", CBusqueda.Text)
            ds = New DataSet()
            da.Fill(ds, "TEmpresas")
            DatosVehiculos.DataSource = ds.Tables("TEmpresas").DefaultView
            DatosVehiculos.DataBind()
            ' Any row whose second cell reads exactly "0" is shown white on red.
            For I As Integer = 0 To DatosVehiculos.Items.Count - 1
                If DatosVehiculos.Items(I).Cells(1).Text = "0" Then
                    DatosVehiculos.Items(I).BackColor = System.Drawing.Color.Red
                    DatosVehiculos.Items(I).ForeColor = System.Drawing.Color.White()
                End If
            Next

        Catch
            ' Closed before redirecting because Response.Redirect ends the request and the final
            ' Close below would not run.
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try

        If DatosVehiculos.Items.Count > 0 Then
        Else
            Mensaje.alert("No se Encontro Ninguna Vehiculo")
        End If
        Conn.Close()
        Conn = Nothing
    End Sub

    ''' <summary>
    ''' A command from any grid row selects that vehicle into the labels. The cell text is compared
    ''' as a string, so an empty cell or "0" is ignored.
    ''' </summary>
    Private Sub DatosVehiculos_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosVehiculos.ItemCommand
        If e.Item.Cells(0).Text > "0" Then
            NumVehiculo.Text = e.Item.Cells(0).Text
            LDescripcion.Text = e.Item.Cells(3).Text
            LPlacas.Text = e.Item.Cells(2).Text
            LEstadoOper.Text = e.Item.Cells(5).Text
        End If
    End Sub

    ''' <summary>
    ''' Records one mileage movement inside a single transaction, using one command object in this
    ''' order: pick a station, insert into TMovs, read the new identity, run the Kilometraje
    ''' procedure, commit. A failure at any step rolls back, closes the connection and redirects, so
    ''' no partial movement remains.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Conn As System.Data.SqlClient.SqlConnection = Nothing
        Dim Cmd As New System.Data.SqlClient.SqlCommand
        Dim dr As System.Data.SqlClient.SqlDataReader = Nothing
        Dim iNumEstacion, iIdent As Integer
        Dim dtFecha As String
        Dim Sql As String = ""
        Dim ConexionPrivivan As String = Application("Conexion")
        ' Builds the timestamp from the date field plus the first and last two characters of the
        ' hour. For example, hour "1415" gives "<date> 14:15". The insert reads it with DateFormat
        ' dmy.
        dtFecha = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)
        Dim Trans As SqlTransaction = Nothing
        Try
            Conn = New System.Data.SqlClient.SqlConnection(ConexionPrivivan)
            Conn.Open()
            Trans = Conn.BeginTransaction()
            Cmd.Connection = Conn
            Cmd.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Takes the first station number above zero that the server returns. If there are
            ' none, dr.Read finds no row, reading the column throws, and the transaction is rolled
            ' back.
            Sql = "Select Top 1 NumEs From TEstaciones Where NumEs > 0 "
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            dr = Cmd.ExecuteReader
            dr.Read()
            iNumEstacion = dr("NumEs")
            dr.Close()
        Catch
            If dr IsNot Nothing Then dr.Close()
            ' A transaction that is still pending has a non-null Connection; after a commit or
            ' rollback it is Nothing, so this check avoids a second rollback.
            If Trans.Connection IsNot Nothing Then Trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The movement is written as type 14, with dispatcher, user, amount, balance and
            ' previous balance all zero. The description is prefixed with "VMX-", so "oil" is
            ' stored as "VMX-oil".
            Sql = "Set DateFormat dmy " _
            & "Insert Into TMovs (NumEs, NumEmpresa, NumDespachador, NumVehiculo, NumUsuario, TipoMov, " _
            & "Fecha, Descripcion, Volumen, Monto, Saldo, SaldoAnt, Kilometraje) " _
            & "Values (@NumEs, @NumEmpresa, 0, @NumVehiculo, 0, 14, " _
            & "@Fecha, " _
            & "'VMX-' + @Descripcion, @Volumen, 0, 0, 0, " _
            & "@Kilometraje)"
            ' The command is shared by every step, so the parameters of the earlier step are
            ' cleared first.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", iNumEstacion)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CStr(Session("Empresa_Remoto")))
            Cmd.Parameters.AddWithValue("@NumVehiculo", NumVehiculo.Text)
            Cmd.Parameters.AddWithValue("@Fecha", dtFecha)
            Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Cmd.Parameters.AddWithValue("@Volumen", CVolumen.Text)
            Cmd.Parameters.AddWithValue("@Kilometraje", CKilometraje.Text)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch
            If Trans.Connection IsNot Nothing Then Trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            Cmd.Parameters.Clear()
            Cmd.CommandTimeout = Variables.TimeOutCommand
            ' Runs on the same connection and transaction right after the insert, so it returns
            ' the identity value that insert produced. That value is the key passed to the
            ' Kilometraje procedure.
            Cmd.CommandText = "Select @@IDENTITY as ident"
            dr = Cmd.ExecuteReader
            dr.Read()
            iIdent = dr("ident")
            dr.Close()
        Catch
            dr.Close()
            If Trans.Connection IsNot Nothing Then Trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Passes the new movement key and the mileage typed by the user to the Kilometraje
            ' stored procedure, still inside the transaction.
            Sql = "Exec Kilometraje @Ident, @Kilometraje"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Ident", iIdent)
            Cmd.Parameters.AddWithValue("@Kilometraje", CKilometraje.Text)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch
            If Trans.Connection IsNot Nothing Then Trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            Trans.Commit()
        Catch
            Trans.Rollback()

            Response.Redirect(Application("PaginaError") + "?back=-1&err=501&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' Re-runs the vehicle search with the current search text, so the grid is refreshed after
        ' the save.
        DoDataBind()
        Session("UltimoMovimiento") = "Captura Kilometraje: " & LDescripcion.Text & ", " & "Kilometraje:" & CKilometraje.Text
        LUltimoMovimiento.Text = Session("UltimoMovimiento")

        ' Saved so that Page_Load offers the same date and hour for the next capture.
        Session("FechaFacturacion") = CFecha.Value
        Session("HoraFacturacion") = CHora.Text

        ' Clears the movement inputs and hides the panels. Setting Avance to "1" makes the next
        ' load move focus as described in Page_Load.
        CVolumen.Text = ""
        CKilometraje.Text = ""
        CDescripcion.Text = ""
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
        Avance.Value = "1"
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves without saving and goes to the company list of the mileage section.
        Response.Redirect("/privivan/gasolinera/operacion/kilometraje/listar_empresas_kilometraje.aspx")
    End Sub

End Class
