Imports System.Data.SqlClient
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports privivan.Facturas
Imports privivan.Fechas

Partial Class facturacion_cobrar1porciento_cobrar1porciento
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, first-time load and postback alike. Clearing lblEjecutar means a
    ''' popup script placed there by an earlier invoice is sent only with the response that produced
    ''' it, not with later postbacks.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblEjecutar.Text = ""

        Try
            ' The identifier is recomputed from the session, the stored value and the posted
            ' idenvalidar2 field. It is then copied into the hidden idenvalidar control so the
            ' next post carries it back. Any exception sends the user to the error page with code
            ' 1100.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' An invoice series must be chosen before anything else. Without one, this page's path is
        ' stored in Session("Regresar") and the user is sent to the series selector.
        If Session("NumSerie1") = "" Then
            Session("Regresar") = "/privivan/facturacion/cobrar1porciento/cobrar1porciento.aspx"
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End If

        Dim ClsPermiso As New privivan.ClassSelvoto
        ' Permission 77 is checked on each request. Code 0 is treated as a database failure, -1 as
        ' a missing privilege and 2 as a suspended user; each of these redirects. Only 1 lets the
        ' page continue.
        Select Case ClsPermiso.Permiso(Application("Conexion"), Session("idenvalidar"), 77)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Err.Description)
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Facturar 1%"
                Session("mensaje3") = "Opcion: Facturacion Credito"
                Response.Redirect("/privivan/selvoto_operacion.asp?mensaje=1")
            Case 1
                ' The user number shown here is later passed to dbo.CargoEmpresa and stored on the
                ' new invoice, so it must be filled before any invoice is made.
                LUsuario.Text = ClsPermiso.SobreNombre
                CNumUsuario.Text = ClsPermiso.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.asp?mensaje=1")

        End Select

        ' Setup that only the first GET needs. Controls keep these values in view state on
        ' postbacks.
        If Not Page.IsPostBack Then
            ' Hides the pay button in the browser as soon as it is clicked, so it cannot be
            ' pressed again while the post is running.
            BtnPagarEstasFacturas.Attributes.Add("onclick", "this.style.display = 'none';")
            ' Key presses in the search box call the page's submitbuscar script for BtnBuscar and
            ' set the form's Avance field to 1. The invoice-number box below does the same for
            ' BtnBuscarFactura.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")
            privivan.Javascript.SetFocusControl("CBusqueda", Page)
            CNumFacturaBuscar.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarFactura');document.forma.Avance.value=1")
            ' One connection and one command are reused for the three lookups that follow, and the
            ' connection is closed after the last one.
            Dim Conn As SqlConnection = Nothing
            Dim Cmd As SqlCommand = New SqlCommand
            Dim DR As SqlDataReader = Nothing
            Dim Sql As String
            Dim conexion As String = Application("Conexion")
            Sql = ""
            Try
                Conn = New SqlConnection(conexion)
                Conn.Open()
                Cmd.Connection = Conn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Err.Description)
            End Try

            Try
                ' Takes the first workstation with a positive number. If no row exists, reading
                ' the column throws, and the user is sent to the workstation setup page instead of
                ' the error page.
                Sql = "Select NumEs From TEstaciones Where NumEs > 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                DR = Cmd.ExecuteReader
                DR.Read()
                CNumEs.Text = DR("NumEs")
                DR.Close()
            Catch
                Conn.Close()
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            End Try

            Try
                ' Fills the payment-type list from TTPago, showing Descripcion and posting
                ' TipoPago. The item whose value is "1" is preselected; RealizarFactura later
                ' stores the selected value as the invoice's payment type.
                Sql = "Select * From TTPago "
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                DR = Cmd.ExecuteReader
                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = DR
                CTipoPago.DataBind()
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue("1"))
                DR.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=68&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            Try
                ' Loads the selected series. LFactura shows the series description followed by the
                ' next invoice number, so a description "A" with NumFacturaSerie 120 displays
                ' "A120".
                Sql = "Select 	NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " & _
                   "Where NumSerie = " + Session("NumSerie1")
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                DR = Cmd.ExecuteReader
                DR.Read()
                CNumFactura.Text = DR("NumFacturaSerie")
                CNumSerie.Text = DR("NumSerie")
                LFactura.Text = DR("Descripcion") + DR("NuMFacturaSerie").ToString
                CDescripcionSerie.Text = DR("Descripcion")
                DR.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Err.Description)
            End Try

            ' The connection is closed only after all three lookups; each failure path above has
            ' already redirected.
            Conn.Close()
            Conn = Nothing
            ' The emission date survives between visits through Session("FechaEmision"). When the
            ' session has none, today's short date is used.
            If Session("FechaEmision") = "" Then
                CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
            Else
                CFechaEmision.Value = Session("FechaEmision")
            End If
            ' The two validators bound the emission date: not before the value
            ' FechaFacturacionInicial(-1) returns, and not after today.
            REFechaEmision.ValueToCompare = FechaFacturacionInicial(-1)
            REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
        End If

        ' Keeps the session copy of the emission date in step with the field on every request,
        ' including postbacks where the user changed it.
        If CFechaEmision.Value <> "" Then
            Session("FechaEmision") = CFechaEmision.Value
        End If

    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' Search button entry point. All search work is in BuscarEmpresas.
        BuscarEmpresas()
    End Sub

    ''' <summary>
    ''' Hides the company, list and movement panels before searching, so stale results from an
    ''' earlier search are not left visible. The search text goes into Session, where DoDataBind
    ''' reads it.
    ''' </summary>
    Protected Sub BuscarEmpresas()
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
        Session("CBusqueda") = CBusqueda.Text
        DoDataBind()
    End Sub

    Protected Sub DoDataBind()
        Dim Conn As SqlConnection = Nothing
        Dim DA As SqlDataAdapter
        Dim DS As DataSet
        Dim Sql As String
        Dim conexion As String = Application("Conexion")

        Sql = ""
        Try
            Conn = New SqlConnection(conexion)
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Err.Description)
        End Try

        Try
            ' Returns at most three type-2 companies with a positive number, skipping rows named
            ' 'BORRADO.'. The term is matched as a substring of the name, siglas or RFC through a
            ' parameter, and results are ordered by name. With more matches, only the first three
            ' alphabetically are offered.
            Sql = "Select Top 3 NumEmpresa, Siglas, RazonSocial, RFC," & _
               " Round(Saldo,2) as Saldo, EstadoOper From TEmpresas Where TipoEmpresa in (2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " & _
               "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
               "Order By RazonSocial"
            DA = New SqlDataAdapter(Sql, Conn)
            DA.SelectCommand.Parameters.AddWithValue("@Busqueda", Session("CBusqueda"))
            DS = New DataSet()
            DA.Fill(DS, "TEmpresas")
            DatosEmpresa.DataSource = DS.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            ' Colours rows by the text of each row's second cell. "0" gives a red background with
            ' white text, "2" gives a white background with red text, and any other value keeps
            ' the default style.
            For ContRenglon As Integer = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(ContRenglon).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(ContRenglon).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(ContRenglon).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(ContRenglon).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(ContRenglon).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(ContRenglon).ForeColor = Drawing.Color.Red
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Err.Description & "&sql=" & Sql)
        End Try

        ' With no match an alert is shown. With exactly one match the company is selected
        ' directly, the same way DatosEmpresa_ItemCommand does, and its open invoices are listed
        ' from page 0. With two or three matches the list panel is shown so the user can pick one.
        If DatosEmpresa.Items.Count = 0 Then
            Mensaje.alert("No se Encontro Ninguna Empresa")
        ElseIf DatosEmpresa.Items.Count = 1 Then
            PanelResultadosFacturas.Visible = False
            PanelResultadosMonto.Visible = False
            CNumEmpresa.Text = DatosEmpresa.Items(0).Cells(0).Text
            LSiglas.Text = DatosEmpresa.Items(0).Cells(2).Text
            LRazonSocial.Text = DatosEmpresa.Items(0).Cells(3).Text
            PanelEmpresas.Visible = False
            PanelEmpresa.Visible = True
            PanelMovimiento.Visible = True
            DoDataBindFacturas(CNumEmpresa.Text, 0, False)
        Else
            PanelEmpresas.Visible = True
        End If
        ' Closed here rather than in a Finally block, so it runs only when neither Try above
        ' redirected.
        Conn.Close()
        Conn = Nothing
    End Sub

    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        ' This is a string comparison, not a numeric one. "15" > "0" is True, while "0", an empty
        ' cell and "-1" (since '-' sorts before '0') are all False, so such rows do nothing.
        If e.Item.Cells(0).Text > "0" Then
            PanelResultadosFacturas.Visible = False
            PanelResultadosMonto.Visible = False
            CNumEmpresa.Text = e.Item.Cells(0).Text
            LRazonSocial.Text = e.Item.Cells(3).Text
            LSiglas.Text = e.Item.Cells(2).Text
            PanelEmpresas.Visible = False
            PanelEmpresa.Visible = True
            PanelMovimiento.Visible = True
            DoDataBindFacturas(CNumEmpresa.Text, 0, False)
        End If
    End Sub

    ''' <summary>
    ''' Issues one 1% invoice for the invoice whose number, series and date the caller has put in
    ''' CNumFacturaANT, CNumSerieANT and CFechaEmisionANT. Monto is the amount to bill. All writes
    ''' share one transaction, and each step's Catch rolls it back and redirects. The returned
    ''' string comes from ImprimirFactura; callers treat "0" and "1" as failures.
    ''' </summary>
    Protected Function RealizarFactura(ByVal Monto As Double) As String
        Dim conn As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim sql As String
        Dim conexion As String = Application("Conexion")
        Dim transaction As SqlTransaction = Nothing
        sql = ""
        Dim Descripcion As String = ""
        Dim descripcioniva As String = ""
        Dim TasaIVA As Double

        Try
            conn = New SqlConnection(conexion)
            conn.Open()
            ' The transaction is attached to the shared command, so every statement below runs
            ' inside it and commits or rolls back together.
            transaction = conn.BeginTransaction()
            cmd.Connection = conn
            cmd.Transaction = transaction
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Err.Description)
        End Try

        Try
            ' UpdLock holds the series row until commit or rollback. Two concurrent invoices in
            ' the same series therefore cannot read the same NumFacturaSerie. The value read
            ' becomes this invoice's number and is incremented further down.
            sql = "Select 	NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " & _
               "With (UpdLock) Where NumSerie = " + Session("NumSerie1")
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            dr.Read()
            CNumFactura.Text = dr("NumFacturaSerie")
            CNumSerie.Text = dr("NumSerie")
            CDescripcionSerie.Text = dr("Descripcion")
            dr.Close()
        Catch
            If dr IsNot Nothing Then dr.Close()
            transaction.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Err.Description)
        End Try

        Try
            ' The product coded IVA1 supplies two values. Its Precio is stored as the rate in
            ' TFacturas.IVA, and its Descripcion becomes the text of the first invoice line.
            sql = "Select Descripcion, Precio From TProductos Where Codigo = 'IVA1'"
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            dr.Read()
            TasaIVA = dr("Precio")
            descripcioniva = dr("Descripcion")
            dr.Close()
        Catch
            If dr IsNot Nothing Then dr.Close()
            transaction.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Err.Description)
        End Try

        Try
            ' Two lines are written in one batch. The first carries Monto in both Monto and
            ' TotalIVA. The second is a zero-amount line reading "<previous number> DE FECHA
            ' <previous date>". Descripcion collects both texts, each preceded by a space, and
            ' becomes the invoice concept.
            sql = "Insert Into TArticulosFactura (NumFactura, NumSerie, Descripcion, Monto, TotalIVA) " & _
               "Values (" & CNumFactura.Text & ", " & CNumSerie.Text & ", @DescripcionIVA, " & Monto.ToString & ", " & Monto.ToString & ")"
            ' Parameters accumulate on the shared command and are never cleared. The TFacturas
            ' insert below relies on @NumEmpresa and @NumUsuario added for the CargoEmpresa call,
            ' so this order of steps must be kept.
            cmd.Parameters.AddWithValue("@DescripcionIVA", descripcioniva)
            Descripcion = Descripcion & " " & descripcioniva
            descripcioniva = CNumFacturaANT.Text & " DE FECHA " & CFechaEmisionANT.Text
            sql = sql & " " & "Insert Into TArticulosFactura (NumFactura, NumSerie, Descripcion, Monto, TotalIVA) " & _
                  "Values (" & CNumFactura.Text & ", " & CNumSerie.Text & ", @DescripcionANT, 0, 0)"
            cmd.Parameters.AddWithValue("@DescripcionANT", descripcioniva)
            Descripcion = Descripcion & " " & descripcioniva
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&sql=" & sql)
        End Try

        Try
            ' DateFormat dmy is set in the same batch so the procedure reads the date string from
            ' privivan.Fechas.FechaHora(Now) as day-month-year. The charge is described as "CARGO
            ' 1% DE FACT. " followed by the original invoice number.
            sql = "Set DateFormat dmy Exec dbo.CargoEmpresa @NumEs, @NumEmpresa, @NumUsuario, '" & privivan.Fechas.FechaHora(Now) & "', " & Monto.ToString & ", @Cargo"
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@Cargo", "CARGO 1% DE FACT. " & CNumFacturaANT.Text)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&sql=" & sql)
        End Try

        Try
            ' @@IDENTITY returns the last identity value generated on this connection. Right after
            ' dbo.CargoEmpresa, that is taken as the movement row to tag with the new invoice
            ' number and series, so nothing that inserts rows may run between the two steps.
            sql = "Declare @NumMov as int" & _
               " Select @NumMov = @@IDENTITY" & _
               " Update TMovs Set NumFactura = " & CNumFactura.Text & ", NumSerie = " & CNumSerie.Text & " Where NumMov = @NumMov"
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&sql=" & sql)
        End Try

        Try
            ' Three statements run in one batch. The invoice is inserted as TipoFactura 8 with
            ' nothing paid yet. The series counter moves to the number just used plus one, so 120
            ' becomes 121. The original invoice gets NumFacturaIVA and NumSerieIVA set to the new
            ' invoice, which is what the listings use to mark it as already charged.
            sql = "Set DateFormat DMY" & _
               " Insert Into TFacturas (NumFactura, NumEmpresa, fecha_emision, concepto, NumUsuario," & _
               " monto, montopagado, tipopago, NumSerie, TipoFactura, IVA, infoadicional)" & _
               " Values(" & CNumFactura.Text & ", @NumEmpresa, @FechaEmision, @Concepto, " & _
               "@NumUsuario, " & Monto.ToString & ", 0, @TipoPago, " & CNumSerie.Text & ", 8, " & TasaIVA.ToString & ", '-')" & _
               " Update TSeriesFact Set NumFacturaSerie = " & CNumFactura.Text & " + 1 Where NumSerie = " & CNumSerie.Text & _
               " Update TFacturas Set NumFacturaIVA = " & CNumFactura.Text & ", NumSerieIVA = " & CNumSerie.Text & " Where NumFactura = @NumFacturaANT and NumSerie = @NumSerieANT"
            cmd.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value)
            cmd.Parameters.AddWithValue("@Concepto", Descripcion)
            cmd.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString)
            cmd.Parameters.AddWithValue("@NumFacturaANT", CNumFacturaANT.Text)
            cmd.Parameters.AddWithValue("@NumSerieANT", CNumSerieANT.Text)

            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&sql=" & sql)
        End Try

        Try
            ' Re-reads the series inside the transaction so LFactura shows the number the next
            ' invoice will get.
            sql = "Select 	NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " & _
               "Where NumSerie = " + Session("NumSerie1")
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            dr.Read()
            LFactura.Text = dr("Descripcion") + dr("NuMFacturaSerie").ToString
            dr.Close()
        Catch
            If dr IsNot Nothing Then dr.Close()
            transaction.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Err.Description)
        End Try

        Try
            ' Commit makes all the steps above permanent. The Finally block closes the connection
            ' whether the commit succeeds or fails.
            transaction.Commit()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=501&error=" & Err.Description & "&sql=" & sql)
        Finally
            conn.Close()
            conn = Nothing
        End Try
        ' Printing happens only after the commit, on its own connection string, for the invoice
        ' number and series held in the page controls.
        Return ImprimirFactura(Application("Conexion"), CNumFactura.Text, CNumSerie.Text, 5, CFechaEmision.Value, True, Application("BD_FEC"), True, False)
    End Function

    Private Sub BtnBuscarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFactura.Click
        ' The button causes no validation, so the invoice number's range validator is checked here
        ' before the number is converted to an Integer.
        Rangevalidator1.Validate()
        ' Blank input lists every open invoice of the company from page 0. Otherwise the text is
        ' converted to the Integer parameter, which filters to that one invoice number.
        If Not Rangevalidator1.IsValid Then Exit Sub

        PanelResultadosFacturas.Visible = True
        PanelResultadosMonto.Visible = False
        If CNumFacturaBuscar.Text.Trim = "" Then
            DoDataBindFacturas(CNumEmpresa.Text, 0, False)
        Else
            DoDataBindFacturas(CNumEmpresa.Text, CNumFacturaBuscar.Text, False)
        End If
    End Sub

    ''' <summary>
    ''' Band True keeps the page index stored in Session. This is used only by paging. Every other
    ''' caller passes False, which restarts at page 0.
    ''' </summary>
    Protected Sub DoDataBindFacturas(ByVal NumEmpresa As Integer, ByVal NumFactura As Integer, ByVal Band As Boolean)
        If Not (IsNumeric(Session("CurrentPageIndex"))) Or Band = False Then
            Session("CurrentPageIndex") = 0
        End If
        DatosFacturas.CurrentPageIndex = Session("CurrentPageIndex")
        PanelResultadosFacturas.Visible = True
        Dim Conn As SqlConnection = Nothing
        Dim DA As SqlDataAdapter
        Dim DS As DataSet
        Dim Sql As String = ""
        Dim conexion As String = Application("Conexion")

        Try
            Conn = New SqlConnection(conexion)
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Err.Description)
        End Try
        Try
            ' Both queries list only invoices that are not cancelled, have more than 0.01 still
            ' owed and are not TipoFactura 8. This keeps 1% invoices themselves out of the list. A
            ' positive NumFactura narrows the list to that number. Rows are ordered by emission
            ' date.
            If NumFactura > 0 Then
                Sql = "Set DateFormat dmy Select NumFactura, TFacturas.NumSerie, Monto, NumFacturaIVA, " & _
                      "Adeudo = Monto-MontoPagado, " & _
                      " Factura = LTrim(RTrim(TSeriesFact.Descripcion)) + LTrim(RTrim(Str(NumFactura))) COLLATE Modern_Spanish_CI_AI, " + _
                      "FechaEmision = Convert(Char(10), Fecha_Emision, 21), TTFactura.Descripcion, " + _
                      "UnoPorciento=dbo.Dame1PorCiento(TFacturas.NumFactura, TFacturas.NumSerie)" & _
                      " From TFacturas, TSeriesFact, TTFactura" & _
                      " Where 	TFacturas.NumSerie = TSeriesFact.NumSerie and TTFactura.TipoFactura = TFacturas.TipoFactura and NumEmpresa = " & NumEmpresa.ToString & " and NumFactura = " & NumFactura.ToString & " and Cancelada = 0 and Monto-MontoPagado > 0.01 and TFacturas.TipoFactura <> 8 " & _
                      " Order By Fecha_Emision"
            Else
                Sql = "Set DateFormat dmy Select 	NumFactura, TFacturas.NumSerie, Monto, NumFacturaIVA, Adeudo = Monto-MontoPagado," & _
                      " Factura = LTrim(RTrim(TSeriesFact.Descripcion)) + LTrim(RTrim(Str(NumFactura))) COLLATE Modern_Spanish_CI_AI, " + _
                      "FechaEmision = Convert(Char(10), Fecha_Emision, 21), TTFactura.Descripcion, " + _
                      "UnoPorciento=dbo.Dame1PorCiento(TFacturas.NumFactura, TFacturas.NumSerie)" & _
                      " From TFacturas, TSeriesFact, TTFactura" & _
                      " Where 	TFacturas.NumSerie = TSeriesFact.NumSerie and TTFactura.TipoFactura = TFacturas.TipoFactura and NumEmpresa = " & NumEmpresa.ToString & " and Cancelada = 0 and Monto-MontoPagado > 0.01 and TFacturas.TipoFactura <> 8 " & _
                      " Order By Fecha_Emision"
            End If
            DA = New SqlDataAdapter(Sql, Conn)
            DS = New DataSet()
            DA.Fill(DS, "TFacturas")
            DatosFacturas.DataSource = DS.Tables("TFacturas").DefaultView
            ' If the list shrank and the stored page index no longer exists, DataBind throws. The
            ' grid and Session are then reset to page 0 and bound again.
            Try
                DatosFacturas.DataBind()
            Catch
                DatosFacturas.CurrentPageIndex = 0
                Session("CurrentPageIndex") = 0
                DatosFacturas.DataBind()
            End Try
            ' A value other than "0" in the ninth cell disables the tenth cell, so that row cannot
            ' be invoiced again. A "0" is blanked so no number is shown. DatosFacturas_ItemCommand
            ' sets the same pair after invoicing.
            For ContRenglon As Integer = 0 To DatosFacturas.Items.Count - 1
                If DatosFacturas.Items(ContRenglon).Cells(8).Text <> "0" Then
                    DatosFacturas.Items(ContRenglon).Cells(9).Enabled = False
                End If
                If DatosFacturas.Items(ContRenglon).Cells(8).Text = "0" Then
                    DatosFacturas.Items(ContRenglon).Cells(8).Text = ""
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills the checkbox grid used for billing several invoices at once. The reader is bound
    ''' directly and the connection is closed in Finally after binding.
    ''' </summary>
    Protected Sub DoDataBindFacturasPorMonto(ByVal NumEmpresa As Integer)
        PanelResultadosMonto.Visible = True
        Dim conn As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim sql As String = ""
        Dim conexion As String = Application("Conexion")
        Dim iIndex As Integer

        Try
            conn = New SqlConnection(conexion)
            conn.Open()
            cmd.Connection = conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Err.Description)
        End Try

        Try
            ' Same filters as DoDataBindFacturas, limited to the ten oldest invoices. It also
            ' keeps only invoices whose IVA differs from the IVA of the workstation with a
            ' positive number. MontoAPagar is always returned as 0.
            sql = "Select Top 10 NumFactura, NumFacturaIVA, " & _
                  "NumSerie = TFacturas.NumSerie, Monto, " & _
                  "Adeudo = Monto-MontoPagado, " & _
                  " Factura = LTrim(RTrim(TSeriesFact.Descripcion)) + LTrim(RTrim(Str(NumFactura))) COLLATE Modern_Spanish_CI_AI, " + _
                  "FechaEmision = Convert(Char(10), Fecha_Emision, 21), TTFactura.Descripcion, " & _
                  "MontoAPagar=0, UnoPorciento=dbo.Dame1PorCiento(TFacturas.NumFactura, TFacturas.NumSerie) " & _
                  "From TFacturas, TSeriesFact, TTFactura" & _
                  " Where 	TFacturas.NumSerie = TSeriesFact.NumSerie and TTFactura.TipoFactura = TFacturas.TipoFactura and NumEmpresa = " & NumEmpresa.ToString & " and Cancelada = 0 and Monto-MontoPagado > 0.01 and TFacturas.TipoFactura <> 8" & _
                  " and IVA <> (Select IVA From TEstaciones Where NumEs > 0)" & _
                  " Order By Fecha_Emision"

            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            DatosFacturasPorPagos.DataSource = dr
            DatosFacturasPorPagos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            conn.Close()
            conn = Nothing
        End Try

        ' Rows whose tenth cell is not "0" get their ChkPagar box cleared and disabled, so
        ' BtnPagarEstasFacturas skips them.
        For iIndex = 0 To DatosFacturasPorPagos.Items.Count - 1
            If DatosFacturasPorPagos.Items(iIndex).Cells(9).Text <> "0" Then
                CType(DatosFacturasPorPagos.Items(iIndex).FindControl("ChkPagar"), CheckBox).Checked = False
                CType(DatosFacturasPorPagos.Items(iIndex).FindControl("ChkPagar"), CheckBox).Enabled = False
            End If
        Next

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Leaves the page for the operations menu without changing any data.
        Response.Redirect("/privivan/selvoto_operacion.asp")
    End Sub

    ''' <summary>
    ''' Bills the 1% invoice for the clicked row and then shows the electronic invoice or a message.
    ''' </summary>
    Private Sub DatosFacturas_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFacturas.ItemCommand
        Dim resultado As String
        ' Same string test as in DatosEmpresa_ItemCommand: "0", blank and negative numbers are
        ' ignored.
        If e.Item.Cells(0).Text > "0" Then

            Dim ArchivoFac As String = ""
            Dim str As String = ""
            Dim CarpetaEnFE_PDF As String

            ' The PDF folder is the emission date's year followed by its month padded to two
            ' digits. A month of 3 gives "03" after the four-digit year.
            CarpetaEnFE_PDF = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString, CDate(CFechaEmision.Value).Month.ToString.PadLeft(2, "0"c))
            ' RealizarFactura reads the original invoice from these controls, so they must be
            ' filled before the call. The eighth cell's text is converted to Double as the amount.
            CNumFacturaANT.Text = e.Item.Cells(0).Text
            CNumSerieANT.Text = e.Item.Cells(1).Text
            CFechaEmisionANT.Text = e.Item.Cells(3).Text
            resultado = RealizarFactura(e.Item.Cells(7).Text)
            Try
                Select Case resultado
                    Case "0"
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case "1"
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=911&ref=en el select case&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case Else
                        ' The invoice text file is named "F" plus the trimmed series description
                        ' with a .txt extension, inside the FolderFacturas application folder.
                        ArchivoFac = Server.MapPath(Application("FolderFacturas") & "F" & Trim(CDescripcionSerie.Text) & ".txt")

                        ' A result starting "00" yields the file name after those two characters,
                        ' so "00abc.pdf" gives "abc.pdf". A result starting "01" or "MENSAJE"
                        ' yields "MENSAJE " plus everything after the first two characters.
                        If Left(resultado, 2) = "00" Then
                            str = Right(resultado, resultado.Length - 2)
                        End If
                        If Left(resultado, 2) = "01" Or Left(resultado, 7) = "MENSAJE" Then
                            str = "MENSAJE " & Right(resultado, resultado.Length - 2)
                        End If
                        privivan.Facturas.GenerarArchivoFactura(ArchivoFac, Trim(CDescripcionSerie.Text), resultado, Request.ServerVariables("REMOTE_ADDR"))
                End Select
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=911&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            ' Marks the row in place with the new invoice number and disables its action cell.
            ' This mirrors what DoDataBindFacturas shows when the list is next loaded.
            e.Item.Cells(8).Text = CNumFactura.Text
            e.Item.Cells(9).Enabled = False
            lblEjecutar.Text = ""
            ' An empty str means neither prefix matched, so only an alert is shown. A str starting
            ' "ERROR" opens the message window. Any other value opens the PDF under
            ' /FE-PDF/<folder>/ using the window options in Session("VentanaFE").
            If str <> "" Then
                If Left(str, 5) = "ERROR" Then
                    lblEjecutar.Text = "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Error del WS&Mensaje2=" & str & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                Else
                    lblEjecutar.Text = "<script>" & _
                                "window.open('" & "/FE-PDF/" + CarpetaEnFE_PDF + "/" + str.Trim & "','FacturaElectronica','" & Session("VentanaFE") & "');" & _
                                "</script>"
                End If
            Else
                Mensaje.alert("Factura Realizada")
            End If
        End If
    End Sub

    Private Sub BtnBuscarPorMonto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarPorMonto.Click
        ' Swaps the single-invoice list for the checkbox list of the selected company.
        PanelResultadosFacturas.Visible = False
        PanelResultadosMonto.Visible = True
        DoDataBindFacturasPorMonto(CNumEmpresa.Text)
    End Sub

    Private Sub BtnPagarEstasFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPagarEstasFacturas.Click

        Dim resultado As String = ""
        Dim resultado2 As String = ""
        Dim Aux As String = ""
        Dim ArchivoFac As String

        ' Each checked row is billed in its own RealizarFactura transaction. If one returns "0" or
        ' "1", resultado2 is replaced by that code and the loop stops; invoices already billed
        ' stay committed. Otherwise each result is appended with a line break.
        For iIndex As Integer = 0 To DatosFacturasPorPagos.Items.Count - 1
            If CType(DatosFacturasPorPagos.Items(iIndex).FindControl("ChkPagar"), CheckBox).Checked Then
                CNumFacturaANT.Text = DatosFacturasPorPagos.Items(iIndex).Cells(0).Text
                CNumSerieANT.Text = DatosFacturasPorPagos.Items(iIndex).Cells(1).Text
                CFechaEmisionANT.Text = DatosFacturasPorPagos.Items(iIndex).Cells(3).Text
                resultado = RealizarFactura(DatosFacturasPorPagos.Items(iIndex).Cells(7).Text)
                If resultado = "0" Or resultado = "1" Then
                    resultado2 = resultado
                    Exit For
                End If
                resultado2 = resultado2 & resultado & vbCrLf
                Aux = Aux + DatosFacturasPorPagos.Items(iIndex).Cells(2).Text
            End If
        Next
        Try
            ' Only a stopping failure leaves resultado2 exactly "0" or "1". Any other content,
            ' including an empty string when nothing was checked, is written as one invoice file.
            Select Case resultado2
                Case "0"
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=911&ref=en el select case&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case Else
                    ArchivoFac = Server.MapPath(Application("FolderFacturas") & "F" & Trim(CDescripcionSerie.Text) & ".txt")
                    privivan.Facturas.GenerarArchivoFactura(ArchivoFac, Trim(CDescripcionSerie.Text), resultado2, Request.ServerVariables("REMOTE_ADDR"))
            End Select
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=911&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Clears the search and hides all company panels, so the user starts a new search after
        ' paying.
        CBusqueda.Text = ""
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
    End Sub

    Private Sub DatosFacturas_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFacturas.PageIndexChanged
        ' Stores the new page before rebinding with Band True. Without it, DoDataBindFacturas
        ' would reset the grid to page 0.
        Session("CurrentPageIndex") = e.NewPageIndex
        DoDataBindFacturas(CNumEmpresa.Text, 0, True)
    End Sub
End Class
