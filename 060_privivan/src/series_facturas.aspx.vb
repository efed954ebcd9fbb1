' Shows the invoice series of the station tied to the current workstation in a DataGrid, and lets
' the user change only a series' next invoice number, logging each change. Page_Load runs on every
' request: it refreshes session identifiers and checks permissions in a fixed chain. It then
' resolves the station number into CNumEs, which DoDataBind uses as its filter. Grid events set
' the page or edit index and then call DoDataBind to rebuild the grid. The update handler runs two
' statements in order on one command, the series update and then the TBitacora log insert,
' clearing parameters between them.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class series_facturas
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    ''' <summary>
    ''' Runs before Page_Load; InitializeComponent has an empty body, so nothing is set up here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs on postbacks too, so the permission chain and the station lookup repeat for every grid
    ''' action; only the first grid bind is limited to the initial request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session.Add("CadenaLID", Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR")))
            ' Both the current session idenvalidar and the posted idenvalidar2 are passed in;
            ' Session.Add replaces the existing entry, so the result overwrites the old value and
            ' is mirrored into the idenvalidar control.
            Session.Add("idenvalidar", Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1))
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            ' Line breaks are stripped from the error text so it can be carried in the query
            ' string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session ID becomes the workstation identifier matched against TEstacionesTrabajo
            ' further down.
            Session.Add("adaptador", Session("IDSession"))
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Permiso As New ClassSelvoto()
        ' Each check returns 0 (error page), 1 (allowed), 2 (user suspended) or -1 (try the next
        ' permission), in the order Formatofactura, FacturaServicio, Facturaartículos,
        ' Seriedefacturas. For example, -1 then 1 grants access after the second check. Only four
        ' -1 results in a row reach the no-privilege message.
        Select Case Permiso.Permiso(Application("Conexion"), Session.Item("idenvalidar"), EnumPermisos.Formatofactura)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Select Case Permiso.Permiso(Application("Conexion"), Session.Item("idenvalidar"), EnumPermisos.FacturaServicio)
                    Case 0
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case -1
                        Select Case Permiso.Permiso(Application("Conexion"), Session.Item("idenvalidar"), EnumPermisos.Facturaartículos)
                            Case 0
                                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                            Case -1
                                Select Case Permiso.Permiso(Application("Conexion"), Session.Item("idenvalidar"), EnumPermisos.Seriedefacturas)
                                    Case 0
                                        Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                                    Case -1
                                        ' The four mensaje session entries are filled before
                                        ' redirecting with mensaje=1.
                                        Session.Add("mensaje1", "Usuario no tiene Privilegios")
                                        Session.Add("mensaje2", "Privilegio Denegado: Series de Facturas")
                                        Session.Add("mensaje3", "Opcion: Facturacion de Contado, Debito, Credito, Rapida")
                                        Session.Add("mensaje4", "")
                                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                    Case 1
                                        ' CNumUsuario is later read as NumUsuario for the
                                        ' TBitacora log row, so it must be set on every request
                                        ' that can reach the update.
                                        LUsuario.Text = Permiso.SobreNombre
                                        CNumUsuario.Text = Permiso.NumUsuario
                                    Case 2
                                        Session.Add("mensaje1", "Usuario Suspendido")
                                        Session.Add("mensaje2", "Pongase en Contacto con")
                                        Session.Add("mensaje3", "el Administrador del Sistema")
                                        Session.Add("mensaje4", "")
                                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                End Select
                            Case 1
                                LUsuario.Text = Permiso.SobreNombre
                                CNumUsuario.Text = Permiso.NumUsuario
                            Case 2
                                Session.Add("mensaje1", "Usuario Suspendido")
                                Session.Add("mensaje2", "Pongase en Contacto con")
                                Session.Add("mensaje3", "el Administrador del Sistema")
                                Session.Add("mensaje4", "")
                                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                        End Select
                    Case 1
                        LUsuario.Text = Permiso.SobreNombre
                        CNumUsuario.Text = Permiso.NumUsuario
                    Case 2
                        Session.Add("mensaje1", "Usuario Suspendido")
                        Session.Add("mensaje2", "Pongase en Contacto con")
                        Session.Add("mensaje3", "el Administrador del Sistema")
                        Session.Add("mensaje4", "")
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                End Select
            Case 1
                LUsuario.Text = Permiso.SobreNombre
                CNumUsuario.Text = Permiso.NumUsuario
            Case 2
                Session.Add("mensaje1", "Usuario Suspendido")
                Session.Add("mensaje2", "Pongase en Contacto con")
                Session.Add("mensaje3", "el Administrador del Sistema")
                Session.Add("mensaje4", "")
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' If the connection cannot be opened, the redirect ends the request before the station
        ' query runs.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim strsql As String = ""
        Dim con As String = Application("Conexion")
        Try
            cn = New SqlConnection(con)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The subquery picks the station of the workstation whose Identificador is the session
            ' ID. If no workstation matches, dr.Read returns False and reading the item throws.
            ' Any failure here, including that one, sends the user to the workstation registration
            ' page.
            strsql = "Select NumEs, RazonSocial From TEstaciones " & _
                "Where NumEs = (" & _
                    "Select NumEs From TEstacionesTrabajo " & _
                    "Where Identificador = @Identificador " & _
                ")"
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = strsql
            cm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            dr = cm.ExecuteReader()
            dr.Read()
            ' CNumEs holds the station number that DoDataBind uses to filter series.
            CNumEs.Text = dr.Item("NumEs")
            LRazonSocialES.Text = dr.Item("RazonSocial")
            dr.Close()
        Catch
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        Finally
            ' The Finally still runs when the Catch redirects, so the connection is closed in both
            ' cases.
            cn.Close()
            cn = Nothing
        End Try
        ' Postbacks are not bound here; each grid event handler calls DoDataBind itself after
        ' changing the grid state.
        If Not Me.Page.IsPostBack Then
            DoDataBind(False, 0)
        End If
    End Sub
    ''' <summary>
    ''' Reloads every series of the station in CNumEs into DatosSeries, keeping the current page and
    ''' edit index, then locks cell 7 on rows whose series already has invoices.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Editar As Boolean, ByVal NumItemEditar As Integer)
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim da As SqlDataAdapter = Nothing
        Dim ds As DataSet
        Dim i As Integer
        Dim dr As SqlDataReader = Nothing
        Dim con As String = Application("Conexion")
        Dim strsql As String = ""
        Try
            cn = New SqlConnection(con)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' SerieElectronica becomes 'NO' when the flag is 0; otherwise it is SI followed by the
            ' trimmed SerieBF in single quotes, so SerieBF 'A1' shows as SI 'A1'. FormatoFactura
            ' holds the format description, and Facturas counts the invoices that use the series.
            strsql = "Select NumSerie, NumEs, LTrim(RTrim(Descripcion)) as Descripcion, " + _
                     "NumFacturaSerie, NumFormatoFactura, " + _
                     "SerieElectronica=Case When SerieElectronica = 0 then 'NO' else 'SI '''+LTrim(RTrim(SerieBF))+'''' end, " + _
                     "FormatoFactura=(Select Descripcion From TTFormatoFactura Where NumFormatoFactura = TSeriesFact.NumFormatoFactura), " + _
                     "Facturas=(Select Count(*) From TFacturas Where NumSerie = TSeriesFact.NumSerie) " + _
                     "From TSeriesFact " + _
                     "Where NumEs = @NumEs" & _
                     " Order by Descripcion, NumFacturaSerie"

            da = New SqlDataAdapter(strsql, cn)
            da.SelectCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            ds = New DataSet
            da.Fill(ds, "TSeriesFact")
            DatosSeries.DataSource = ds.Tables("TSeriesFact").DefaultView
            DatosSeries.DataBind()
        Catch
            ' back=-2 is passed here, unlike the -1 used elsewhere, and the SQL text goes to
            ' QuitarCambioDeLinea with the error.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' Cell indexes follow the grid's column order, so moving a column changes which values are
        ' read and which cell is locked.
        For i = 0 To DatosSeries.Items.Count - 1
            Try
                ' A count of 3 disables cell 7, while 0 leaves it enabled. Text that CInt cannot
                ' convert, such as an empty or non-numeric cell, throws and is also treated as
                ' locked.
                If CInt(DatosSeries.Items(i).Cells(9).Text) > 0 Then
                    DatosSeries.Items(i).Cells(7).Enabled = False
                End If
            Catch
                DatosSeries.Items(i).Cells(7).Enabled = False
            End Try
        Next
    End Sub
    Private Sub DatosSeries_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosSeries.PageIndexChanged
        ' The page index must be set before rebinding so the reload renders the requested page.
        DatosSeries.CurrentPageIndex = e.NewPageIndex
        DoDataBind(False, 0)
    End Sub
    Private Sub DatosSeries_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.EditCommand
        ' Setting EditItemIndex before DoDataBind makes the rebind render this row in edit mode.
        ' Cell 8 of the row is copied into CFormatoAux first, because the rebind recreates the
        ' items.
        DatosSeries.EditItemIndex = e.Item.ItemIndex
        CFormatoAux.Text = e.Item.Cells(8).Text
        DoDataBind(True, e.Item.ItemIndex)
        Try
        Catch
        End Try
    End Sub
    Private Sub DatosSeries_CancelCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.CancelCommand
        ' -1 leaves edit mode, so the rebind shows every row as read-only.
        DatosSeries.EditItemIndex = -1
        DoDataBind(False, 0)
    End Sub
    ''' <summary>
    ''' Only NumFacturaSerie is written, taken from the CNumFacturaSerie text box of the edited row;
    ''' the series key comes from cell 0. The text is sent as a string parameter, so SQL Server must
    ''' convert it, and non-numeric input fails into the Catch.
    ''' </summary>
    Private Sub DatosSeries_UpdateCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.UpdateCommand
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim con As String = Application("Conexion")
        Dim strsql As String = ""
        Try
            cn = New SqlConnection(con)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            strsql = "Update TSeriesFact " & _
                             "Set NumFacturaSerie = @NumFacturaSerie " & _
                             "Where NumSerie = @NumSerie"
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = strsql
            ' Clearing matters because the same command is reused for the log insert, and leftover
            ' parameters would be sent with it.
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumFacturaSerie", DirectCast(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text)
            cm.Parameters.AddWithValue("@NumSerie", e.Item.Cells(0).Text)
            ' An error in this update goes to the error page, and the log insert below does not
            ' run.
            cm.ExecuteNonQuery()
        Catch
            ' The connection is closed before redirecting, because this Try has no Finally.
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=" & "Actualizacion de Serie: " & e.Item.Cells(2).Text & DirectCast(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        End Try
        Try
            ' The log text joins the cell 2 text and the new number with no separator: for
            ' example, cell 2 "Serie A" and 150 give "Actualizacion de Serie: Serie A150".
            strsql = "Insert Into TBitacora (NumUsuario, NumSerie, Descripcion) Values (@NumUsuario, @NumSerie, @Descripcion)"
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = strsql
            cm.Parameters.Clear()
            ' The user number comes from the label filled by this request's permission check.
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cm.Parameters.AddWithValue("@NumSerie", e.Item.Cells(0).Text)
            cm.Parameters.AddWithValue("@Descripcion", "Actualizacion de Serie: " & e.Item.Cells(2).Text & DirectCast(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text)
            cm.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=" & "Actualizacion de Serie: " & e.Item.Cells(2).Text & DirectCast(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' After both statements succeed, the handler leaves edit mode and rebinds, so the new
        ' number shows and the cell 7 lock is applied again.
        DatosSeries.EditItemIndex = -1
        DoDataBind(False, 0)
    End Sub
    ''' <summary>
    ''' No Handles clause is given, so this runs only when the button's markup names it as the click
    ''' handler; it returns to the operations page.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
End Class
