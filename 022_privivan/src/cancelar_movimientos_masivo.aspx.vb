' Lets the user pick an origin company and then a destination company, collect credit-sale
' movements of the origin company by folio, and move the checked ones to the destination company.
' The lblBusquedaEmpresa label acts as the selection state: "Origen" fills the origin fields and
' switches to "Destino", which fills the destination and its department. BuscaMov validates each
' folio and appends it to the comma-separated list in lblNumMovs. DoDataBindTicketsTransferir
' rebuilds the ticket grid from that list. BtnTransferir_Click then processes the checked rows in
' one transaction and reloads the page. Session("EmpSql") and Session("CBusqueda") keep the
' company search so that grid paging can repeat it.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class gasolinera_operacion_cancelarnotas_cancelar_movimientos_masivo
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Runs on every request, postbacks included, so the identity check and permission check come
    ''' before any button handler. A failed check redirects, which ends the request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Validar usuario
        Try
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is rebuilt from the session and the posted idenvalidar2 value. It is
            ' then kept both in the session and in the idenvalidar field on the page, so the next
            ' postback carries it.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificar Permisos
        Dim Selvoto As New privivan.ClassSelvoto
        ' Permission 107 returns 0 for a database error, -1 for denied, 1 for granted and 2 for
        ' suspended. Any other value matches no case, so no user fields are filled and the page
        ' carries on.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 107)
            Case 0
                'Error de Base de datos
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'Usuario NO tiene permiso
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Transferencia de Movimientos"
                Session("mensaje3") = "Opcion: Ajuste de Saldo por Facturar"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' BtnTransferir_Click sends this value as @NumUsuario, so it must be set on every
                ' request, not only the first.
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                'Usuario esta suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' On first load the search box is empty, so the LIKE patterns become '%%' and the grid
        ' lists the first 50 eligible companies.
        If Not Page.IsPostBack Then
            BuscarEmpresas()
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarEmpresa');")
            CBusquedaMov.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If
        ' Cleared on each request so a department warning from an earlier destination choice does
        ' not stay on screen.
        lblMensajeEmpresas.Text = ""
    End Sub

    Protected Sub BtnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBuscar.Click
        'Buscar el Movimiento
        Dim NumMovBuscado As Integer
        ' The text is trimmed before parsing, so " 1234 " is looked up as 1234. Empty or
        ' non-numeric text only sets the message.
        If Integer.TryParse(CBusquedaMov.Text.Trim, NumMovBuscado) Then
            BuscaMov(NumMovBuscado)
        Else
            lblMensaje.Text = "Capture un Folio Valido"
        End If
    End Sub

    ''' <summary>
    ''' Looks up one movement and appends it to the transfer list only if every check passes. Each
    ''' later failing check overwrites the message, so only the last reason shows. For example, a
    ''' movement with TipoMov 3, NumPosCarga 0 and NumFactura 5 reports "ya esta Facturado".
    ''' </summary>
    Protected Sub BuscaMov(ByVal NumMov As Integer)
        Dim Cmd As New SqlCommand
        Dim dtr As SqlDataReader = Nothing
        Dim Sql As String
        Dim DbConn As SqlConnection = Nothing
        Dim Cadena As String = Application("Conexion")
        Sql = ""
        Try
            DbConn = New SqlConnection(Cadena)
            DbConn.Open()
            Cmd.Connection = DbConn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' NumMov is an Integer, so the concatenated WHERE clause only ever holds digits.
            ' Related names come from scalar subqueries, and each one yields NULL when no row
            ' matches.
            Sql = "Select TipoMov, NumEs, NumEmpresa, Cancelado, NumPosCarga, Kilometraje=isnull(Kilometraje,0), Precio, IEPS, " & _
                  "Descripcion, FechaIni, Fecha, FechaFact, Volumen, Monto, MontoAut, Saldo, Totalizador, " & _
                  "FolioCR, NumMovFact, NumFactura, RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
                  "RFC=(Select RFC From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
                  "Departamento=(Select Descripcion From TDeptos Where NumDepto = TMovs.NumDepto), " & _
                  "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " & _
                  "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " & _
                  "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                  "SecDespacho=(Select Descripcion From TTSecDespacho Where SecDespacho = TMovs.SecDespacho), " & _
                  "Factura=LTrim(RTrim(str(NumFactura)))+(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie), " & _
                  "TipoVenta=(Select Descripcion From TTipoVenta Where TipoVenta = TMovs.TipoVenta), " & _
                  "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " & _
                  "From TMovs Where NumMov = " & NumMov.ToString
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            dtr = Cmd.ExecuteReader()
            If dtr.Read() Then
                ' While CNumEmpresa holds "0", the first movement found fixes the origin company.
                ' Every later folio must then belong to that same company.
                If CNumEmpresa.Text = "0" Then
                    CNumEmpresa.Text = dtr("NumEmpresa")
                End If
                lblMensaje.Text = ""
                ' A movement of another company is rejected before any other check, and its
                ' company data is not shown.
                If CNumEmpresa.Text <> dtr("NumEmpresa") Then  'Verificar que pertenezca a la empresa seleccionada'
                    lblMensaje.Text = "Este Movimiento NO pertenece a esta Empresa"
                Else
                    'Verificar Datos del Ticket---
                    LRazonSocial.Text = dtr("RazonSocial")
                    LSiglas.Text = dtr("Siglas")
                    LRFC.Text = dtr("RFC")
                    '--------------------------------------------------------
                    'Verificar que el Movimiento sea Soporte de Venta Real'
                    If dtr("TipoMov") <> 3 Then
                        lblMensaje.Text = "Este Movimiento no es una Venta de Credito"
                    End If
                    If dtr("NumPosCarga") = 0 Then
                        lblMensaje.Text = "Este Movimiento no es una Venta realizada con Chip"
                    End If
                    '-----------------------------------------------------------------------
                    'Verificar que si esta Facturado'
                    If dtr("NumFactura") > 0 Then
                        lblMensaje.Text = "Este Movimiento ya esta Facturado"
                    End If
                    '--------------------------------'
                    'Verificar si ya esta Cancelado'
                    If dtr("Cancelado") <> 0 Then
                        lblMensaje.Text = "Este Movimiento ya esta Cancelado o Transferido"
                    End If
                    '------------------------------'
                    'Agregar al grid de Transferencia el Movimiento'
                    If lblMensaje.Text = "" Then
                        ' The list grows as " 1234", then " 1234, 5678", and it is placed as is
                        ' inside IN (...). Adding the same folio twice still gives one grid row,
                        ' because IN matches each row once.
                        If lblNumMovs.Text <> "" Then
                            lblNumMovs.Text = lblNumMovs.Text & ","
                        End If
                        lblNumMovs.Text = lblNumMovs.Text & " " & NumMov.ToString
                        DoDataBindTicketsTransferir()
                        BtnTransferir.Visible = True
                    End If
                    '------------------------------------'
                End If
                dtr.Close()
                ' The panel is shown whenever the folio exists, even if it was rejected, so the
                ' message can be seen.
                Panel.Visible = True
            Else
                lblMensaje.Text = "No se Encontro el Movimiento"
            End If
        Catch
            ' Any read error becomes the message instead of a redirect. The Finally block still
            ' closes the connection.
            lblMensaje.Text = Err.Description
        Finally
            DbConn.Close()
            DbConn = Nothing
        End Try
        ' Clearing and refocusing the box lets the next folio be entered straight away.
        CBusquedaMov.Text = ""
        CBusquedaMov.Focus()
    End Sub

    ''' <summary>
    ''' Rebinds the ticket grid from every folio in lblNumMovs, not just the newest one.
    ''' BtnTransferir_Click reads NumMov, Monto, Fecha, NumPosCarga and NumEs back by cell position,
    ''' so the grid's column order must stay in step with them.
    ''' </summary>
    Protected Sub DoDataBindTicketsTransferir()
        Dim DbConn As SqlConnection = Nothing
        Dim DbAdapter As SqlDataAdapter = Nothing
        Dim DS As DataSet
        Dim Sql As String
        Dim Cadena As String = Application("Conexion")
        Sql = ""
        Try
            DbConn = New SqlConnection(Cadena)
            DbConn.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Style 20 cut to char(16) keeps the date down to minutes in year-first order, so
            ' ordering by this text stays chronological.
            Sql = "Select NumEs, NumMov, NumPosCarga, Volumen, Monto, " & _
                  "Fecha=convert(char(16),Fecha,20), " & _
                  "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador) " & _
                  "From TMovs Where NumMov in (" & lblNumMovs.Text & ") Order By Fecha"
            DbAdapter = New SqlDataAdapter(Sql, DbConn)
            DS = New DataSet()
            DbAdapter.Fill(DS, "TMovs")
            DatosTicketsFacturar.DataSource = DS.Tables("TMovs").DefaultView
            DatosTicketsFacturar.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DbConn.Close()
            DbConn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' All checked rows share one transaction. Each row runs the two procedures, reads the new
    ''' movement's number, and then marks both movements. A failure at any step rolls back every row
    ''' done so far and redirects to the error page. Commit happens only after the loop.
    ''' </summary>
    Protected Sub BtnTransferir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTransferir.Click
        Dim Cmd As New SqlCommand
        Dim dtr As SqlDataReader = Nothing
        Dim Sql As String
        Dim DbConn As SqlConnection = Nothing
        Dim Cadena As String = Application("Conexion")
        Sql = ""
        Dim i As Integer
        Dim NumMovOrigen, NumMovDestino, NumPosCarga As Integer
        Dim Fecha As String
        Dim Monto As Double
        Dim bandera As Boolean = False
        Dim tr As SqlTransaction = Nothing
        Try
            DbConn = New SqlConnection(Cadena)
            DbConn.Open()
            tr = DbConn.BeginTransaction
            Cmd.Connection = DbConn
            Cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        For i = 0 To DatosTicketsFacturar.Items.Count - 1
            ' Unchecked rows are skipped. If no row is checked, an empty transaction is committed
            ' and the page simply reloads.
            If CType(DatosTicketsFacturar.Items(i).FindControl("ChkTransferir"), CheckBox).Checked Then
                NumMovOrigen = DatosTicketsFacturar.Items(i).Cells(1).Text
                NumPosCarga = DatosTicketsFacturar.Items(i).Cells(7).Text
                Fecha = DatosTicketsFacturar.Items(i).Cells(6).Text
                ' Currency formatting is stripped before conversion, so "$1,234.50" becomes
                ' "1234.50" and then 1234.5.
                Monto = CDbl(Replace(Replace(DatosTicketsFacturar.Items(i).Cells(5).Text, "$", ""), ",", ""))
                ' One batch sets the day-month-year date format and runs both procedures in order.
                ' The first gets the origin movement, the destination company and its department.
                ' The second gets the station and the origin company, with the same user, date and
                ' amount.
                Sql = "Set Dateformat dmy " & _
                      " Exec VentaManualTicket @NumMovOrigen, @NumEmpresaDestino, @NumDeptoDestino, 0, 0, @NumUsuario, @Fecha, 'Venta Ticket Automatico', @Monto" & _
                      " Exec AbonoEmpresaMasivo @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @Monto, 'Canc. Venta Real Automatico' "
                Try
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Sql
                    ' Parameters are cleared because the same command object is reused for every
                    ' row and every step.
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumMovOrigen", NumMovOrigen)
                    Cmd.Parameters.AddWithValue("@NumEmpresaDestino", CNumEmpresaDestino.Text)
                    Cmd.Parameters.AddWithValue("@NumDeptoDestino", CNumDeptoDestino.Text)
                    Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                    Cmd.Parameters.AddWithValue("@Fecha", privivan.Fechas.FechaHora(Fecha))
                    Cmd.Parameters.AddWithValue("@Monto", Monto)
                    Cmd.Parameters.AddWithValue("@NumPosCarga", NumPosCarga)
                    Cmd.Parameters.AddWithValue("@NumEs", DatosTicketsFacturar.Items(i).Cells(8).Text)
                    Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    Cmd.ExecuteNonQuery()
                Catch
                    tr.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
                Try
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.Parameters.Clear()
                    ' Runs on the same connection and transaction right after the batch. The last
                    ' identity value it returns is taken as the number of the movement created for
                    ' the destination.
                    Cmd.CommandText = "Select @@IDENTITY as ident"
                    dtr = Cmd.ExecuteReader
                    dtr.Read()
                    NumMovDestino = dtr("ident")
                    dtr.Close()
                Catch
                    tr.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
                Try
                    ' Both the origin movement and the new one are marked with NumFactura -100 and
                    ' Cancelado 1. Both numbers are Integers, so the IN list holds only digits.
                    Sql = "Update TMovs Set NumFactura = -100, Cancelado = 1 Where NumMov in (" & NumMovOrigen.ToString & ", " & NumMovDestino.ToString & ")"
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Sql
                    Cmd.ExecuteNonQuery()
                Catch
                    tr.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
        Next
        Try
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DbConn.Close()
            DbConn = Nothing
        End Try
        ' Redirecting to the page itself starts a fresh first load, which clears the folio list
        ' and both company selections.
        Response.Redirect("/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos_masivo.aspx")
    End Sub

    Protected Sub btnBuscarEmpresa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscarEmpresa.Click
        ' Reruns the search with the current box text and goes back to the first grid page.
        BuscarEmpresas()
    End Sub

    Protected Sub BuscarEmpresas()
        Dim Sql As String = ""
        ' Stored so that paging requests bind @Busqueda to this same text, even if the box has
        ' changed since.
        Session("CBusqueda") = CBusqueda.Text
        ' Only company types 1 and 2 are listed, with a positive number and not named 'BORRADO.',
        ' and the search text may match the name, acronym or RFC. Null dates are replaced with a
        ' fixed default. NumDepto is one department of the company, or 0 when it has none.
        ' DatosEmpresa_EditCommand uses that 0 to refuse a destination.
        Sql = "Set DateFormat dmy " & _
              "Select top 50 NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, " & _
              "FechaUltCargo=isnull(FechaUltCargo,'01-01-2003'), " & _
              "FechaUltAbono=isnull(FechaUltAbono,'01-01-2003'), " & _
              "TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa), " & _
              "NumDepto=isnull((Select Top 1 NumDepto From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa), 0) " & _
              "From TEmpresas Where TipoEmpresa in (1,2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & _
              "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
              "Order By RazonSocial"
        ' The SQL text is saved with its @Busqueda placeholder, not the search value, so paging
        ' can run it again.
        Session("EmpSql") = Sql
        ' A new search always starts on the first page, because the old page index may not exist
        ' in the new result.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBindEmpresas(Sql)
        privivan.Javascript.SetFocusControl("CBusqueda", Page)
    End Sub

    Protected Sub DoDataBindEmpresas(ByVal Sql As String)
        Dim DbConn As SqlConnection = Nothing
        Dim DbAdapter As SqlDataAdapter = Nothing
        Dim DS As DataSet
        Dim Cadena As String = Application("Conexion")
        Try
            DbConn = New SqlConnection(Cadena)
            DbConn.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '-----------------------------------------------------
        Try
            DbAdapter = New SqlDataAdapter(Sql, DbConn)
            DbAdapter.SelectCommand.Parameters.AddWithValue("@Busqueda", Convert.ToString(Session("CBusqueda")))
            DS = New DataSet()

            DbAdapter.Fill(DS, "TEmpresas")
            DatosEmpresa.DataSource = DS.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            Dim i As Integer
            ' Rows are colored by the text in cell 1. "0" gives white text on red and "2" gives
            ' red text on white, and any other value keeps the default colors.
            For i = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(i).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(i).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(i).ForeColor = Drawing.Color.Red
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DbConn.Close()
            DbConn = Nothing
        End Try

    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' The new page index must be set before rebinding, or the grid would show the old page.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBindEmpresas(Session("EmpSql"))
    End Sub

    Private Sub DatosEmpresa_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        ' This is a string comparison, so "0" and an empty cell are ignored while "15" passes.
        If e.Item.Cells(0).Text > "0" Then
            Select Case lblBusquedaEmpresa.Text
                ' Choosing the origin moves the state to "Destino" and reloads the full company
                ' list. The next selection therefore picks the destination.
                Case "Origen"
                    CNumEmpresa.Text = e.Item.Cells(0).Text
                    LSiglas.Text = e.Item.Cells(2).Text
                    LRazonSocial.Text = e.Item.Cells(3).Text
                    LRFC.Text = e.Item.Cells(4).Text
                    lblBusquedaEmpresa.Text = "Destino"
                    lblSeleccioneEmpresa.Text = "Seleccione Empresa DESTINO"
                    CBusqueda.Text = ""
                    BuscarEmpresas()
                Case "Destino"
                    CNumEmpresaDestino.Text = e.Item.Cells(0).Text
                    lblSiglasDestino.Text = e.Item.Cells(2).Text
                    lblRazonSocialDestino.Text = e.Item.Cells(3).Text
                    lblRFCDestino.Text = e.Item.Cells(4).Text
                    ' Cell 8 is the NumDepto column, whose value is sent to the transfer as
                    ' @NumDeptoDestino.
                    CNumDeptoDestino.Text = e.Item.Cells(8).Text
                    ' A destination without departments keeps the company grid open and shows the
                    ' warning. Picking again in the "Destino" state replaces the destination.
                    If CNumDeptoDestino.Text.Trim = "0" Then
                        lblMensajeEmpresas.Text = "<br>Empresa Destino NO tiene departamentos, agrege uno para poder transferirle movimientos"
                    Else
                        ' The movement panels open only once both companies are chosen and the
                        ' destination has a department.
                        PanelEmpresas.Visible = False
                        Panel.Visible = True
                        pnlTransferencia.Visible = True
                    End If
            End Select
        End If
    End Sub
End Class
