Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Drawing.Color
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Class reportes_remoto
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Load on every request; InitializeComponent is empty, so this handler does no
    ''' work beyond that call.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the company header, product grid, station
    ''' number and report-list marking are rebuilt each time. Only the date and hour inputs and the
    ''' personalised-report setup are limited to the first load, so a user's edits to them survive
    ''' postbacks.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stores this page's address in Session("Action"), where other pages of the remote area
        ' can read it.
        Session("Action") = "/privivan/remoto/reportesremoto/reportes_remoto.aspx?nada=0"

        ' Bandera=1 marks an entry request carrying the company's RFC and access code. The company
        ' number and business name that Remoto resolves are kept in session, so later postbacks
        ' can skip this step and still find the company.
        If Request("Bandera") = "1" Then
            Dim modRemoto As New Remoto
            ' ValidarEmpresa gets the application connection string plus the two request values;
            ' its results are read only through NumEmpresa and RazonSocial below.
            modRemoto.ValidarEmpresa(Application("Conexion"), Request("CRFC"), Request("CCodAccesoRem"))
            Session("Empresa_Remoto") = modRemoto.NumEmpresa
            Session("RazonSocial") = modRemoto.RazonSocial
        End If

        'Verificar Session("Empresa_Remoto") a través de validar si es numero
        If Not IsNumeric(Session("Empresa_Remoto")) Then
            ' Without a numeric company in session the handler stops here. No query runs, and the
            ' page renders with whatever its controls already hold.
            Exit Sub
        End If

        ' CNumEmpresa.Text carries the company number for the rest of the page. Every query and
        ' every report link below reads it from here, not from session.
        CNumEmpresa.Text = Session("Empresa_Remoto")

        ' The connection opened here serves all three queries in this handler. It is closed only
        ' in the last Finally block or in the company-data Catch.
        Dim Cnn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim SQL As String = ""
        ' Application("Conexion") is the connection string shared by every data method on this
        ' page.
        Dim ConexionStr As String = Application("Conexion")
        Try
            Cnn = New SqlConnection(ConexionStr)
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch R As Exception
            ' Response.Redirect(url) ends the response, so a failed connection never reaches the
            ' queries. The error page receives the database and server names from application
            ' state.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            '## Se produjo un error con la conexión a la base.
        End Try

        Try
            ' One row per company, joined through correlated subqueries. TipoEmpresa and
            ' EstadoOper become descriptions from their lookup tables, and NumConductores and
            ' NumVehiculos count the company's rows in TConductores and TVehiculos.
            SQL = "Select RazonSocial, Siglas, RFC, Saldo, FechaUltCorte, TipoEmpresa=(Select Descripcion From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa),NumConductores=(Select Count(*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa),NumVehiculos=(Select Count(*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa),EstadoOper=(Select Descripcion From TTEstadoOper Where EstadoOper = TEmpresas.EstadoOper) From TEmpresas Where NumEmpresa = @NumEmpresa"
            ' TimeOutCommand is applied before each command; it is the same value for every query
            ' in this class.
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            ' Clearing parameters matters because Cmd is reused; a leftover parameter from an
            ' earlier query would be sent again.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ' The command is parameterised, so the company number is passed as a value, not
            ' spliced into the SQL.
            Dr = Cmd.ExecuteReader()
            ' The result of Read is not checked. With no matching company the reads below throw,
            ' and the Catch redirects with error code 160.
            Dr.Read()
            CRazonSocial.Text = Dr("RazonSocial")
            CSiglas.Text = Dr("Siglas")
            CRFC.Text = Dr("RFC")
            ' FormatCurrency uses the server culture, so the balance's symbol and separators
            ' follow that culture.
            CSaldo.Text = FormatCurrency(Dr("Saldo"))
            CTipoEmpresa.Text = Dr("TipoEmpresa")
            ' The counts come back as integers; ToString plus a suffix gives, for example, 3 → "3
            ' Conductores".
            CNumConductores.Text = Dr("NumConductores").ToString & " Conductores"
            CNumVehiculos.Text = Dr("NumVehiculos").ToString & " Vehiculos"
            CEstadoOper.Text = Dr("EstadoOper")

            ' The date range defaults to "from the last cutoff until now", set only on first load
            ' so a postback keeps what the user typed.
            If Not Page.IsPostBack Then
                CFechaInicial.Value = FormatDateTime(Dr("FechaUltCorte"), DateFormat.ShortDate)
                ' The hour field holds four digits with no colon. With a short time of "09:30",
                ' Left 2 gives "09" and Right 2 gives "30", so the field holds "0930". BtnAceptar
                ' puts the colon back.
                CHoraInicial.Text = Left(FormatDateTime(Dr("FechaUltCorte"), DateFormat.ShortTime), 2) & Right(FormatDateTime(Dr("FechaUltCorte"), DateFormat.ShortTime), 2)
                ' The end date and hour default to the server's current time, using the same
                ' four-digit hour format.
                CFechaFinal.Value = FormatDateTime(Now, DateFormat.ShortDate)
                CHoraFinal.Text = Left(FormatDateTime(Now, DateFormat.ShortTime), 2) & Right(FormatDateTime(Now, DateFormat.ShortTime), 2)

                ' The Hasta date and hour feed only report 15, which takes a single cutoff date
                ' instead of a range.
                CFechaHasta.Value = FormatDateTime(Now, DateFormat.ShortDate)
                CHoraHasta.Text = Left(FormatDateTime(Now, DateFormat.ShortTime), 2) & Right(FormatDateTime(Now, DateFormat.ShortTime), 2)
            End If
            'Si no tiene condutores, no sacar reportes
            If Dr("NumConductores") = 0 Then TipoReporte.Items(6).Value = "-1"
            ' The value of list items 6 and 7 is replaced by "-1" for a company without drivers or
            ' vehicles. Both TipoReporte_SelectedIndexChanged and BtnAceptar treat -1 as "not
            ' allowed", show an alert and reset the selection. The positions 6 and 7 must match
            ' the order of items in the list.
            If Dr("NumVehiculos") = 0 Then TipoReporte.Items(7).Value = "-1"

        Catch R As Exception
            ' The connection is closed here because the redirect ends the request before the later
            ' Finally block that would otherwise close it.
            Cnn.Close()
            ' Error code 160 and the company number identify this failure on the error page.
            ' Err.Description and the SQL text go through Codificar.QuitarCambioDeLinea to form
            ' the error parameter.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            '## Error al tomar los datos de la empresa
        Finally
            ' The reader is closed in Finally so the next ExecuteReader on the same connection can
            ' run; one connection allows only one open reader.
            Dr.Close()
        End Try

        ' Fills the product price grid. A failure here is swallowed, so the page still loads with
        ' an empty grid.
        Try
            ' Producto > 0 filters out row zero, and rows are ordered by Tipo descending.
            SQL = "Select Precio, Descripcion From TProductos Where Producto > 0 Order by Tipo Desc"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            ' The grid binds straight to the open reader, so the data must be consumed by DataBind
            ' before the reader is closed in Finally.
            DatosProductos.DataSource = Dr
            DatosProductos.DataBind()
        Catch
        Finally
            Dr.Close()
        End Try

        ' Reads one station number. It is sent as NumEs in every report link built by BtnAceptar
        ' and BtnAcepta.
        Try
            ' Top 1 without an Order By returns whichever qualifying row the server yields first.
            SQL = "Select Top 1 NumEs From TEstacionesTrabajo Where NumEs > 0"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            ' If no station row exists, Dr("NumEs") throws, the empty Catch hides it, and CNumEs
            ' keeps its previous text.
            CNumEs.Text = Dr("NumEs")
        Catch
        Finally
            Dr.Close()
            ' This is the single normal close of the connection opened at the top of the handler.
            Cnn.Close()
            Cnn = Nothing
        End Try
        If Not Page.IsPostBack Then
            ' Personalizados=1 opens the page directly on the custom-report panel. LBD_Click
            ' builds its return address with this flag, so coming back from the database page
            ' lands on the same panel.
            If Request("Personalizados") = "1" Then
                PanelTipoReporte.Visible = False
                PanelPersonalizados.Visible = True
            End If
            ' An unset Session("BD") compares equal to "" in Visual Basic, so both Nothing and an
            ' empty string fall back to "selvoto".
            If Session("BD") = "" Then Session("BD") = "selvoto"
            LBD.Text = Session("BD")
            ' Loads the custom-report list and the text-format list, which in turn runs Change()
            ' for the first custom report. It runs only on first load so the user's choice is not
            ' reset on postback.
            DoDataBindPersonalizados()
        End If

    End Sub

    ''' <summary>
    ''' Leaves the report page for the remote main page; BtnCancela does the same from the
    ''' custom-report panel.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/remoto/selvoto_remoto.aspx")

    End Sub

    ''' <summary>
    ''' Every panel is first reset to one baseline: dates and the detail option shown, everything
    ''' else hidden. Each Case then only turns on what its report needs, so switching reports never
    ''' leaves an earlier report's panels visible.
    ''' </summary>
    Private Sub TipoReporte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoReporte.SelectedIndexChanged
        PanelCondVehi.Visible = False
        PanelBitacora.Visible = False
        PanelDatosCondVehi.Visible = False
        PanelTexto.Visible = False
        PanelTexto2.Visible = False
        PanelFechaFact.Visible = False
        PanelPrecios.Visible = False
        PanelDetallado.Visible = True
        PanelSoloConductores.Visible = False
        PanelSoloVehiculos.Visible = False
        PanelFechas.Visible = True
        PanelTipoReporte.Visible = True
        PanelEnGrafico.Visible = False
        PanelRelacionCredito.Visible = False
        PanelSoloFacturasEmpresas.Visible = False

        ' SelectedItem.Value is a string compared against integer Case labels, so Visual Basic
        ' converts it. A value of "-1", set in Page_Load, reaches Case -1.
        Select Case TipoReporte.SelectedItem.Value
            Case 0
            Case 1
                PanelSoloConductores.Visible = True
            Case 2
                PanelSoloVehiculos.Visible = True
                PanelEnGrafico.Visible = True
            ' Report 9 takes only the date range, matching the link BtnAceptar builds for it
            ' without Detallado.
            Case 9
                PanelDetallado.Visible = False
            ' Reports 0, 3, 4 and 12 need only the baseline panels.
            Case 3
            Case 4
            Case 5
                ' Reports 5, 6 and 10 first need a single driver or vehicle picked from the grid,
                ' so the grid opens on page 0 with an empty search and the report list is hidden
                ' until a row is chosen.
                DatosCondVehi.CurrentPageIndex = 0
                PanelCondVehi.Visible = True
                PanelTipoReporte.Visible = False
                CBusqueda2.Text = ""
                ' DoDataBind("Cond") fills the grid with this company's drivers; CondVehi.Text
                ' remembers the mode for paging and searching.
                DoDataBind("Cond")
                LDatosCondVehi.Text = "Datos Conductor"
                CondVehi.Text = "Cond"
                BtnCambiarCondVehi.Text = "Cambiar Conductor"
                ' CTipoReporteAux records which report asked for the picker, so
                ' DatosCondVehi_ItemCommand can reselect it after a row is chosen.
                CTipoReporteAux.Text = "5"
            Case 6
                DatosCondVehi.CurrentPageIndex = 0
                PanelCondVehi.Visible = True
                PanelTipoReporte.Visible = False
                CBusqueda2.Text = ""
                DoDataBind("Vehi")
                LDatosCondVehi.Text = "Datos Vehiculo"
                CondVehi.Text = "Vehi"
                BtnCambiarCondVehi.Text = "Cambiar Vehiculo"
                CTipoReporteAux.Text = "6"
            ' Report 10 uses the vehicle picker like report 6 but hides the detail option; its
            ' link carries no Detallado.
            Case 10
                DatosCondVehi.CurrentPageIndex = 0
                PanelCondVehi.Visible = True
                PanelTipoReporte.Visible = False
                CBusqueda2.Text = ""
                DoDataBind("Vehi")
                LDatosCondVehi.Text = "Datos Vehiculo"
                CondVehi.Text = "Vehi"
                BtnCambiarCondVehi.Text = "Cambiar Vehiculo"
                PanelDetallado.Visible = False
                CTipoReporteAux.Text = "10"
            Case 7
                ' Report 7 shows the billing-date panel; its link adds the CAgrupado choice.
                PanelFechaFact.Visible = True
            Case 8
                PanelDetallado.Visible = False
                PanelSoloFacturasEmpresas.Visible = True
            ' Report 11 hides the date range entirely and shows the price panel; BtnAceptar has no
            ' Case for 11, so its link carries only the common tail.
            Case 11
                PanelDetallado.Visible = False
                PanelFechas.Visible = False
                PanelPrecios.Visible = True
            Case 12
            Case 13
                PanelTexto.Visible = True
                PanelDetallado.Visible = False
            Case 14
                ' The log report needs the driver and vehicle dropdowns, so they are filled from
                ' the database here.
                PanelBitacora.Visible = True
                PanelDetallado.Visible = False
                DoDataBindCondVehi()
            ' Report 15 replaces the date range with the single Hasta date from the credit panel.
            Case 15
                PanelRelacionCredito.Visible = True
                PanelFechas.Visible = False
                PanelDetallado.Visible = False
            Case 16
                PanelTexto2.Visible = True
                PanelDetallado.Visible = False
            ' Reached when the chosen item's value was replaced by "-1" in Page_Load. The
            ' selection is moved back to the first report.
            Case -1
                Mensaje.alert("Reporte No Valido porque no tiene Conductores o Vehiculos")
                TipoReporte.SelectedIndex = 0
                PanelDetallado.Visible = False

        End Select

    End Sub

    Protected Sub DoDataBindCondVehi()
        Dim Cnn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim ConexionStr As String = Application("Conexion")
        Try
            Cnn = New SqlConnection(ConexionStr)
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch R As Exception
            ' On a connection failure the redirect ends the request, so the queries below never
            ' run with a null connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            '## Se produjo un error con la conexión a la base.
        End Try

        Try

            ' Rows marked with the nickname 'BORRADO.' and the zero row are left out. Ordering by
            ' nickname gives the dropdown's display order.
            SQL = "Select NumConductor, SobreNombre  From TConductores Where NumConductor > 0 and SobreNombre <> 'BORRADO.' and NumEmpresa = @NumEmpresa Order by SobreNombre"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Dr = Cmd.ExecuteReader()

            ' The value field holds the driver number that BtnAceptar sends, and the text field is
            ' what the user sees.
            CNumConductor.DataValueField = "NumConductor"
            CNumConductor.DataTextField = "SobreNombre"
            CNumConductor.DataSource = Dr
            CNumConductor.DataBind()

            ' Inserted after DataBind, because binding replaces the list's items. Inserting before
            ' would lose this entry.
            Dim item As New ListItem("TODOS", "-1")
            CNumConductor.Items.Insert(0, item)
        Catch
            ' A failure while filling either list sends the user to the error page with the SQL
            ' that was running.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Dr.Close()
        End Try

        Try
            ' Same pattern for vehicles: plates 'BORRADO.' and the zero row are excluded, and the
            ' list is ordered by plate.
            SQL = "Select NumVehiculo, Placas From TVehiculos Where NumVehiculo > 0 and Placas <> 'BORRADO.' and NumEmpresa = @NumEmpresa Order By Placas "
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            ' Parameters are cleared and added again even though the value is unchanged, keeping
            ' each query block self-contained.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Dr = Cmd.ExecuteReader()

            CNumVehiculo.DataValueField = "NumVehiculo"
            CNumVehiculo.DataTextField = "Placas"
            CNumVehiculo.DataSource = Dr
            CNumVehiculo.DataBind()

            Dim item As New ListItem("TODOS", "-1")
            CNumVehiculo.Items.Insert(0, item)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Dr.Close()
            ' The connection is closed only after both lists are bound.
            Cnn.Close()
            Cnn = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Leaves the picker and goes back to the first report, restoring the baseline panels.
    ''' </summary>
    Private Sub BtnRegresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegresar.Click
        PanelCondVehi.Visible = False
        PanelTipoReporte.Visible = True
        TipoReporte.SelectedIndex = 0
        PanelCondVehi.Visible = False
        PanelDetallado.Visible = False
        PanelFechas.Visible = True
        PanelTexto.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the picker grid with drivers ("Cond") or vehicles ("Vehi") of the company whose
    ''' identifier, short name or full name contains the search text. Both queries alias their
    ''' columns to the same names (NumCondVehi, SobreNombre, Nombre, CreditoMax, UnidadDeSaldo,
    ''' Depto), so one grid layout and one ItemCommand handler serve both.
    ''' </summary>
    Protected Sub DoDataBind(ByVal CondVehi As String)
        Dim Cnn As SqlConnection = Nothing
        Dim DtAdp As SqlDataAdapter = Nothing
        Dim DtsEmp As DataSet
        Dim SQL As String
        Dim ConexionStr As String = Application("Conexion")
        SQL = ""
        Try
            Cnn = New SqlConnection(ConexionStr)
            Cnn.Open()
        Catch R As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            '## Se produjo un error con la conexión a la base.
        End Try
        Try
            ' Any other mode leaves SQL empty, and the adapter's Fill then fails into the Catch
            ' redirect.
            Select Case CondVehi
                Case "Cond"
                    SQL = "Select NumCondVehi=NumConductor, EstadoOper, SobreNombre, Nombre, CreditoMax, UnidadDeSaldo, " & _
                          "Depto=(Select Descripcion From TDeptos Where NumDepto = TConductores.NumDepto) " & _
                          "From TConductores Where NumEmpresa = @NumEmpresa and (Identificador like @Busqueda or SobreNombre Like @Busqueda or Nombre Like @Busqueda) Order By Nombre"

                Case "Vehi"
                    ' For vehicles the plate stands in as SobreNombre and the description as
                    ' Nombre.
                    SQL = "Select NumCondVehi=NumVehiculo, EstadoOper, SobreNombre=Placas, Nombre=Descripcion, CreditoMax, UnidadDeSaldo, " & _
                          "Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto) " & _
                          "From TVehiculos Where NumEmpresa = @NumEmpresa and (Identificador like @Busqueda or Placas Like @Busqueda or Descripcion Like @Busqueda) Order By Descripcion"

            End Select

            DtAdp = New SqlDataAdapter(SQL, Cnn)
            DtAdp.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ' The search text is wrapped in % for a contains match. "ABC" becomes "%ABC%", and an
            ' empty search becomes "%%", which matches every non-null value.
            DtAdp.SelectCommand.Parameters.AddWithValue("@Busqueda", "%" & CBusqueda2.Text & "%")
            DtsEmp = New DataSet
            ' A disconnected DataSet is used here instead of a reader, because the grid's built-in
            ' paging needs a data source whose row count is known. Both modes are stored under the
            ' table name "TConductores".
            DtAdp.Fill(DtsEmp, "TConductores")
            DatosCondVehi.DataSource = DtsEmp.Tables("TConductores").DefaultView
            DatosCondVehi.DataBind()

            Dim I As Integer
            ' Post-formatting runs over the rendered grid rows. The cell numbers follow the grid's
            ' column layout, so reordering grid columns means updating these indices and the ones
            ' in DatosCondVehi_ItemCommand.
            For I = 0 To DatosCondVehi.Items.Count - 1
                ' An EstadoOper cell of "0" paints the whole row red with white text.
                If DatosCondVehi.Items(I).Cells(1).Text = "0" Then
                    DatosCondVehi.Items(I).BackColor = Red
                    DatosCondVehi.Items(I).ForeColor = White
                End If
                ' When the UnidadDeSaldo cell is "0", the credit limit in cell 4 is shown as
                ' currency. Otherwise it is shown as a number with " lt": 150 becomes "150.00 lt"
                ' under a culture with two decimals.
                If DatosCondVehi.Items(I).Cells(7).Text = "0" Then
                    DatosCondVehi.Items(I).Cells(4).Text = FormatCurrency(DatosCondVehi.Items(I).Cells(4).Text)
                Else
                    DatosCondVehi.Items(I).Cells(4).Text = FormatNumber(DatosCondVehi.Items(I).Cells(4).Text) & " lt"
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            ' The adapter filled the DataSet while the connection was open, so closing it here
            ' does not affect the bound grid.
            Cnn.Close()
            Cnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Handles a row chosen in the picker. The key in cell 0 is compared as a string, so a key such
    ''' as "12" passes and "0" does not.
    ''' </summary>
    Private Sub DatosCondVehi_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCondVehi.ItemCommand
        If e.Item.Cells(0).Text > "0" Then
            ' CNumCondVehi keeps the chosen number for BtnAceptar, which sends it as NumConductor
            ' or NumVehiculo for reports 5, 6 and 10.
            CNumCondVehi.Text = e.Item.Cells(0).Text
            PanelCondVehi.Visible = False
            PanelDatosCondVehi.Visible = True
            PanelTipoReporte.Visible = True
            LSobreNombre.Text = e.Item.Cells(2).Text
            LNombre.Text = e.Item.Cells(3).Text
            ' Cell 4 already holds the formatted credit text set in DoDataBind, currency or
            ' litres, so the label shows it as it was displayed.
            LDisponible.Text = e.Item.Cells(4).Text
            LDepartamento.Text = e.Item.Cells(5).Text
            ' Reselects the report that opened the picker. If that value is not in the list,
            ' FindByValue yields Nothing, IndexOf gives -1, and the selection is cleared.
            TipoReporte.SelectedIndex = TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue(CTipoReporteAux.Text))
        End If
    End Sub

    ''' <summary>
    ''' Grid paging must rebind from the database. CondVehi.Text tells DoDataBind whether the grid
    ''' holds drivers or vehicles.
    ''' </summary>
    Private Sub DatosCondVehi_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosCondVehi.PageIndexChanged
        DatosCondVehi.CurrentPageIndex = e.NewPageIndex
        DoDataBind(CondVehi.Text)
    End Sub

    ''' <summary>
    ''' Builds the query string for the selected standard report and opens it in a popup window
    ''' named ReporteRemoto by writing a script into the response. The order matters: each input is
    ''' turned into its text form first, then the report-specific keys are chosen, then the common
    ''' company keys are appended last.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim A As Integer
        Dim FechaInicial As String , FechaHasta As String = ""
        Dim FechaFinal As String
        Dim Detallado As String
        Dim EnGrafico As String
        Dim SoloConductores As String
        Dim SoloVehiculos As String
        Dim SoloFacturasEmpresas As String
        Dim BitacoraCombinada As Integer
        Dim NumConductor As String
        Dim NumVehiculo As String
        Dim Consumos As String
        Dim Facturacion As String
        Dim TipoMovTexto As String = ""
        Dim Link As String
        Dim Caracteristicas As String

        If ChkBitacoraCombinada.Checked = True Then
            BitacoraCombinada = 1
        Else
            BitacoraCombinada = 0
        End If
        Try
            If CNumConductor.SelectedItem.Value.ToString = "-1" Then
                NumConductor = "0"
            Else
                NumConductor = CNumConductor.SelectedItem.Value.ToString
            End If
        Catch
            NumConductor = "0"
        End Try
        Try
            If CNumVehiculo.SelectedItem.Value.ToString = "-1" Then
                NumVehiculo = "0"
            Else
                NumVehiculo = CNumVehiculo.SelectedItem.Value.ToString
            End If
        Catch
            NumVehiculo = "0"
        End Try
        ' The default popup size and position, cleared to "" for reports 12, 13 and 16 so they
        ' open with the browser's default window features.
        Caracteristicas = "scrollbars=yes,resizable=no,width=1023,height=690,screenX=0,screenY=0"
        ' Rebuilds "hh:mm" from the four-digit hour field. "0930" gives "09:30". A three-digit
        ' entry such as "930" takes one hour digit and gives "9:30".
        If Len(CHoraInicial.Text) = 4 Then
            FechaInicial = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        Else
            FechaInicial = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 1) & ":" & Right(CHoraInicial.Text, 2)
        End If

        If Len(CHoraFinal.Text) = 4 Then
            FechaFinal = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)
        Else
            FechaFinal = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 1) & ":" & Right(CHoraFinal.Text, 2)
        End If


        If Len(CHoraHasta.Text) = 4 Then
            FechaHasta = CFechaHasta.Value & " " & Left(CHoraHasta.Text, 2) & ":" & Right(CHoraHasta.Text, 2)
        Else
            FechaHasta = CFechaHasta.Value & " " & Left(CHoraHasta.Text, 1) & ":" & Right(CHoraHasta.Text, 2)
        End If

        ' URL-encoding is needed because the date text contains spaces, slashes and a colon that
        ' would otherwise break the query string.
        FechaInicial = HttpUtility.UrlEncode(FechaInicial)
        FechaFinal = HttpUtility.UrlEncode(FechaFinal)
        FechaHasta = HttpUtility.UrlEncode(FechaHasta)

        ' Each checkbox becomes the text "1" or "0", which is how the report page receives the
        ' flags.
        If ChkDetallado.Checked = True Then
            Detallado = "1"
        Else
            Detallado = "0"
        End If

        If chkSoloFacturasEmpresas.Checked = True Then
            SoloFacturasEmpresas = "1"
        Else
            SoloFacturasEmpresas = "0"
        End If

        If ChkEnGrafico.Checked = True Then
            EnGrafico = "1"
        Else
            EnGrafico = "0"
        End If

        If ChkSoloConductores.Checked = True Then
            SoloConductores = "1"
        Else
            SoloConductores = "0"
        End If

        If ChkSoloVehiculos.Checked = True Then
            SoloVehiculos = "1"
        Else
            SoloVehiculos = "0"
        End If

        ' Joins the values of the checked text-movement types with commas, so checking items with
        ' values 2 and 5 gives "2,5"; with none checked the value stays empty.
        For A = 0 To ChkTexto.Items.Count - 1
            If ChkTexto.Items(A).Selected Then
                If TipoMovTexto <> "" Then TipoMovTexto &= ","
                TipoMovTexto &= ChkTexto.Items(A).Value
            End If
        Next
        If ChkFacturacion.Checked = True Then
            Facturacion = "1"
        Else
            Facturacion = "0"
        End If

        If ChkConsumos.Checked = True Then
            Consumos = "1"
        Else
            Consumos = "0"
        End If

        ' Every standard report except 12 goes to reporte_remoto.aspx; the keys added below differ
        ' per report type.
        Link = "/privivan/remoto/reportesremoto/reporte_remoto.aspx?"
        Select Case TipoReporte.SelectedItem.Value
            Case 0
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado
            Case 1
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                        "&SoloConductores=" & SoloConductores
            ' The vehicle summary is the only report that carries the chart flag.
            Case 2
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                        "&SoloVehiculos=" & SoloVehiculos & "&EnGrafico=" & EnGrafico
            Case 9
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal
            Case 3
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado
            Case 4
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado
            ' Reports 5 and 6 send the number picked in the grid (CNumCondVehi), not the values of
            ' the log dropdowns.
            Case 5
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                        "&NumConductor=" & CNumCondVehi.Text
            Case 6
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                        "&NumVehiculo=" & CNumCondVehi.Text
            Case 10
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&NumVehiculo=" & CNumCondVehi.Text
            Case 7
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                "&Agrupado=" & CAgrupado.SelectedItem.Value
            Case 8
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                        "&Agrupado=" & CAgrupado.SelectedItem.Value.ToString & "&SoloFacturasEmpresas=" & SoloFacturasEmpresas
            ' Report 12 replaces the whole base address with a different page instead of appending
            ' to the default one.
            Case 12
                Link = "/privivan/remoto/reportesremoto/reportesremoto/Reporte_Rapido_Remoto.aspx?FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado
                Caracteristicas = ""
            Case 13
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&Detallado=" & Detallado & _
                        "&Consumos=" & Consumos & "&Facturacion=" & Facturacion
                Caracteristicas = ""
            ' The log report sends the dropdown numbers, with 0 meaning all, plus the combined-log
            ' flag as 1 or 0.
            Case 14
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & _
                        "&NumConductor=" & NumConductor & "&NumVehiculo=" & NumVehiculo & "&BitacoraCombinada=" & BitacoraCombinada.ToString
            Case 15
                ' Report 15 uses only the Hasta date and the company's initials, encoded because
                ' they may contain characters not allowed in a URL.
                Link &= "FechaHasta=" & FechaHasta & "&Siglas=" & HttpUtility.UrlEncode(CSiglas.Text)
            Case 16
                Link &= "FechaInicial=" & FechaInicial & "&FechaFinal=" & FechaFinal & "&NumFormato=" & CNumFormato.SelectedItem.Value & "&TipoMovTexto=" & TipoMovTexto
                Caracteristicas = ""
            ' Same guard as in TipoReporte_SelectedIndexChanged. It returns before any link is
            ' built or any window opens.
            Case -1
                Mensaje.alert("Reporte No Valido porque no tiene Conductores o Vehiculos")
                TipoReporte.SelectedIndex = 0
                PanelDetallado.Visible = False
                Exit Sub
        End Select

        ' Appended after the Select so every report, including 12, receives the station, company
        ' and report type.
        Link &= "&NumEs=" & CNumEs.Text & "&NumEmpresa=" & CNumEmpresa.Text & "&TipoReporte=" & TipoReporte.SelectedItem.Value.ToString
        ' JavaScriptStringEncode escapes the link so quotes or backslashes in it cannot end the
        ' JavaScript string literal inside window.open.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(Link) & "','ReporteRemoto','" & Caracteristicas & "');</script>")

    End Sub

    ''' <summary>
    ''' A new search always starts from the first grid page, because the old page index may be past
    ''' the end of the filtered results.
    ''' </summary>
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        DatosCondVehi.CurrentPageIndex = 0
        DoDataBind(CondVehi.Text)
    End Sub

    ''' <summary>
    ''' Reopens the picker so the user can choose another driver or vehicle for the current report.
    ''' Reports 6 and 10 share the vehicle branch.
    ''' </summary>
    Private Sub BtnCambiarCondVehi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarCondVehi.Click
        PanelDatosCondVehi.Visible = False
        Select Case TipoReporte.SelectedItem.Value
            Case 5
                PanelCondVehi.Visible = True
                CondVehi.Text = "Cond"
                BtnCambiarCondVehi.Text = "Cambiar Conductor"
                CBusqueda2.Text = ""
                DatosCondVehi.CurrentPageIndex = 0
                DoDataBind("Cond")
                PanelTipoReporte.Visible = False
                LDatosCondVehi.Text = "Datos del Conductor"
            Case 6, 10
                PanelCondVehi.Visible = True
                CondVehi.Text = "Vehi"
                BtnCambiarCondVehi.Text = "Cambiar Vehiculo"
                CBusqueda2.Text = ""
                DatosCondVehi.CurrentPageIndex = 0
                DoDataBind("Vehi")
                PanelTipoReporte.Visible = False
                LDatosCondVehi.Text = "Datos del Vehiculo"
        End Select
    End Sub

    ''' <summary>
    ''' Switches from the standard-report panel to the custom-report panel without a round trip to
    ''' the database.
    ''' </summary>
    Private Sub LinkverPersonalizados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkverPersonalizados.Click
        PanelTipoReporte.Visible = False
        PanelPersonalizados.Visible = True

    End Sub

    ''' <summary>
    ''' Switches back from the custom-report panel to the standard-report panel.
    ''' </summary>
    Private Sub Linkbutton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton1.Click
        PanelTipoReporte.Visible = True
        PanelPersonalizados.Visible = False

    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/remoto/selvoto_remoto.aspx")

    End Sub

    ''' <summary>
    ''' Builds and opens the custom report from up to ten condition controls. For a stored-procedure
    ''' report ("SQL") each visible control adds a "name=value" pair to the query string. For other
    ''' reports each visible control's Actualizar is called and the query string gets no conditions,
    ''' so the link then ends with a trailing "&amp;".
    ''' </summary>
    Private Sub BtnAcepta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAcepta.Click
        Dim I As Integer
        Dim Condiciones As String = ""
        Dim Link As String
        Dim Caracteristicas As String

        If TTipoReporte.Text = "SQL" Then
            'Generando la cadena para la condicion
            For I = 1 To 10
                ' The loop and Select take the controls in order 1 to 10, so the pairs appear in
                ' that order. Two visible controls give, for example,
                ' "FECHAINICIAL=...&FECHAFINAL=...".
                Select Case I
                    Case 1
                        If Condicion_reporte1.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            ' Only the value is URL-encoded; the column name comes from the stored
                            ' procedure's parameter list that Change read.
                            Condiciones &= Condicion_reporte1.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte1.DameValorParametro)
                            If Condicion_reporte1.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                ' Date parameters are also kept in session, so the next Change()
                                ' call uses them as the default range for the conditions it loads.
                                Session("FechaInicial") = Condicion_reporte1.DameValorParametro
                            ElseIf Condicion_reporte1.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte1.DameValorParametro
                            End If
                        End If

                    Case 2
                        If Condicion_reporte2.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte2.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte2.DameValorParametro)
                            If Condicion_reporte2.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte2.DameValorParametro
                            ElseIf Condicion_reporte2.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte2.DameValorParametro
                            End If
                        End If

                    Case 3
                        If Condicion_reporte3.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte3.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte3.DameValorParametro)
                            If Condicion_reporte3.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte3.DameValorParametro
                            ElseIf Condicion_reporte3.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte3.DameValorParametro
                            End If

                        End If

                    Case 4
                        If Condicion_reporte4.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte4.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte4.DameValorParametro)
                            If Condicion_reporte4.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte4.DameValorParametro
                            ElseIf Condicion_reporte4.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte4.DameValorParametro
                            End If

                        End If

                    Case 5
                        If Condicion_reporte5.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte5.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte5.DameValorParametro)
                            If Condicion_reporte5.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte5.DameValorParametro
                            ElseIf Condicion_reporte5.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte5.DameValorParametro
                            End If

                        End If

                    Case 6
                        If Condicion_reporte6.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte6.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte6.DameValorParametro)
                            If Condicion_reporte6.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte6.DameValorParametro
                            ElseIf Condicion_reporte6.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte6.DameValorParametro
                            End If

                        End If

                    Case 7
                        If Condicion_reporte7.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte7.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte7.DameValorParametro)
                            If Condicion_reporte7.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte7.DameValorParametro
                            ElseIf Condicion_reporte7.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte7.DameValorParametro
                            End If

                        End If

                    Case 8
                        If Condicion_reporte8.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte8.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte8.DameValorParametro)
                            If Condicion_reporte8.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte8.DameValorParametro
                            ElseIf Condicion_reporte8.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte8.DameValorParametro
                            End If

                        End If

                    Case 9
                        If Condicion_reporte9.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte9.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte9.DameValorParametro)
                            If Condicion_reporte9.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte9.DameValorParametro
                            ElseIf Condicion_reporte9.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte9.DameValorParametro
                            End If

                        End If

                    Case 10
                        If Condicion_reporte10.Visible = True Then
                            If Condiciones <> "" Then Condiciones &= "&"
                            Condiciones &= Condicion_reporte10.DameNombreColumna & "=" & HttpUtility.UrlEncode(Condicion_reporte10.DameValorParametro)
                            If Condicion_reporte10.DameNombreColumna.ToUpper = "FECHAINICIAL" Then
                                Session("FechaInicial") = Condicion_reporte10.DameValorParametro
                            ElseIf Condicion_reporte10.DameNombreColumna.ToUpper = "FECHAFINAL" Then
                                Session("FechaFinal") = Condicion_reporte10.DameValorParametro
                            End If

                        End If

                End Select
            Next I
        Else
            ' Non-SQL reports keep their conditions inside the controls, so only Actualizar is
            ' called, in the same control order.
            For I = 1 To 10
                Select Case I
                    Case 1
                        If Condicion_reporte1.Visible = True Then
                            Condicion_reporte1.Actualizar()
                        End If

                    Case 2
                        If Condicion_reporte2.Visible = True Then
                            Condicion_reporte2.Actualizar()

                        End If

                    Case 3
                        If Condicion_reporte3.Visible = True Then
                            Condicion_reporte3.Actualizar()

                        End If

                    Case 4
                        If Condicion_reporte4.Visible = True Then
                            Condicion_reporte4.Actualizar()

                        End If

                    Case 5
                        If Condicion_reporte5.Visible = True Then
                            Condicion_reporte5.Actualizar()

                        End If

                    Case 6
                        If Condicion_reporte6.Visible = True Then
                            Condicion_reporte6.Actualizar()
                        End If
                    Case 7
                        If Condicion_reporte7.Visible = True Then
                            Condicion_reporte7.Actualizar()
                        End If
                    Case 8
                        If Condicion_reporte8.Visible = True Then
                            Condicion_reporte8.Actualizar()
                        End If
                    Case 9
                        If Condicion_reporte9.Visible = True Then
                            Condicion_reporte9.Actualizar()
                        End If
                    Case 10
                        If Condicion_reporte10.Visible = True Then
                            Condicion_reporte10.Actualizar()
                        End If

                End Select
            Next I
        End If
        ' The custom report page gets the company, the station, the chosen format number and the
        ' conditions built above.
        Link = "/privivan/reportes/reportespersonalizados/reporte_personalizado.aspx?NumEmpresa=" & CNumEmpresa.Text & "&NumEs=" & CNumEs.Text & "&TipoReporte=" & TipoReportePersonalizado.SelectedItem.Value.ToString() & "&" & Condiciones
        Caracteristicas = "scrollbars=YES,width=1023,height=690,left=0,top=0"
        ' The encoded link is written into a script that opens the popup named
        ' ReportePersonalizado with a fixed size.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(Link) & "','ReportePersonalizado','" & Caracteristicas & "');</script>")

    End Sub

    ''' <summary>
    ''' Rebuilds the condition controls for the selected custom report. It hides all ten, reads the
    ''' format's type and procedure, and then shows one control per input. For "SQL" reports the
    ''' inputs come from the procedure's parameter list; otherwise they come from the rows of
    ''' TFormatosReportesColumnas. It is called on first load and whenever the custom-report
    ''' selection changes.
    ''' </summary>
    Protected Sub Change()
        ' Session("ParametrosSQL") is rebuilt below as a comma-separated list of the procedure's
        ' parameter names, for example "FECHAINICIAL,FECHAFINAL".
        Session("ParametrosSQL") = ""
        Condicion_reporte1.Visible = False
        Condicion_reporte2.Visible = False
        Condicion_reporte3.Visible = False
        Condicion_reporte4.Visible = False
        Condicion_reporte5.Visible = False
        Condicion_reporte6.Visible = False
        Condicion_reporte7.Visible = False
        Condicion_reporte8.Visible = False
        Condicion_reporte9.Visible = False
        Condicion_reporte10.Visible = False


        Dim F1, F2 As DateTime
        ' Dates saved by BtnAcepta become the default range; with none saved, both defaults are
        ' the current time. The session text is converted to DateTime on assignment.
        If Session("FechaInicial") = "" Then
            F1 = Now
        Else
            F1 = Session("FechaInicial")
        End If
        If Session("FechaFinal") = "" Then
            F2 = Now
        Else
            F2 = Session("FechaFinal")
        End If

        Dim Cnn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim R As SqlDataReader = Nothing
        Dim SQL As String
        Dim ConexionStr As String = Application("Conexion")
        SQL = ""
        Dim I As Integer = 1
        Dim Procedimiento As String = ""
        Dim ParametrosSQL As String = ""

        Try
            Cnn = New SqlConnection(ConexionStr)
            Cnn.Open()
            Cmd.Connection = Cnn

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            '## Se produjo un error con la conexión a la base.
        End Try

        ' Reads the format's type and procedure name. If the read fails, including when no row
        ' exists, the type is blanked, and the code below takes the column-condition branch.
        Try
            SQL = "Select TipoReporte, Procedimiento From TFormatosReportes Where NumFormatoReporte = @NumFormatoReporte"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumFormatoReporte", TipoReportePersonalizado.SelectedItem.Value.ToString())
            R = Cmd.ExecuteReader()
            R.Read()
            TTipoReporte.Text = Trim(R("TipoReporte"))
            Procedimiento = R("Procedimiento")
            R.Close()
        Catch
            If Not R Is Nothing Then R.Close()
            TTipoReporte.Text = ""
        End Try

        If Trim(TTipoReporte.Text) = "SQL" Then
            Try
                ' sp_helptext returns the procedure's source as rows in a column named Text. The
                ' rows are joined, "@" is removed and the result is upper-cased, so the parameter
                ' list can be cut out as plain text.
                SQL = "Exec sp_helptext " & Procedimiento
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = SQL
                R = Cmd.ExecuteReader()
                While R.Read()
                    ParametrosSQL &= R("Text").ToString.Replace("@", "").ToUpper
                End While

                ' Takes the text between the first "(" and the first ")AS". IndexOf is zero-based
                ' and Mid is one-based, so the start 2 + IndexOf("(") is the character after "(".
                ' With "PROC P(A INT, B DATETIME)AS" the "(" is at index 6, Mid starts at 8 for 18
                ' characters and yields "A INT, B DATETIME".
                Dim Texto As String = Mid(ParametrosSQL, 2 + ParametrosSQL.IndexOf("("), ParametrosSQL.IndexOf(")AS") - ParametrosSQL.IndexOf("(") - 1)
                Dim Parametros As Array = Texto.Split(",")

                Dim Partes As Array

                ' Each comma-separated entry is split on spaces into name (Partes(0)) and type
                ' (Partes(1)). Line breaks are removed first so that a parameter on its own line
                ' still splits cleanly.
                For I = 1 To UBound(Parametros)
                    Partes = Split(Parametros(I).ToString.Trim.Replace(Chr(10), "").Replace(Chr(13), ""), " ")
                    If Session("ParametrosSQL") <> "" Then Session("ParametrosSQL") += ","
                    Session("ParametrosSQL") += Partes(0)
                    Try
                        ' Cuts a size suffix off the type: "VARCHAR(50)" has "(" at index 7, so
                        ' Mid(s, 1, 7) gives "VARCHAR". A type with no "(" makes IndexOf return
                        ' -1, Mid then throws, and the empty Catch keeps the type unchanged.
                        Partes(1) = Mid(Partes(1).ToString(), 1, Partes(1).ToString.IndexOf("("))
                    Catch
                    End Try

                    Select Case I
                        Case 0
                            Condicion_reporte1.Columna = Partes(0)
                            Condicion_reporte1.TipoDato = Partes(1).ToString.ToUpper()
                            Condicion_reporte1.CargarSQL(Now, Now, Now)
                            Condicion_reporte1.Visible = True
                        Case 1
                            Condicion_reporte2.Columna = Partes(0)
                            Condicion_reporte2.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte2.CargarSQL(Now, Now, Now)
                            Condicion_reporte2.Visible = True

                        Case 2
                            Condicion_reporte3.Columna = Partes(0)
                            Condicion_reporte3.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte3.CargarSQL(Now, Now, Now)
                            Condicion_reporte3.Visible = True
                        Case 3
                            Condicion_reporte4.Columna = Partes(0)
                            Condicion_reporte4.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte4.CargarSQL(Now, Now, Now)
                            Condicion_reporte4.Visible = True
                        Case 4
                            Condicion_reporte5.Columna = Partes(0)
                            Condicion_reporte5.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte5.CargarSQL(Now, Now, Now)
                            Condicion_reporte5.Visible = True
                        Case 5
                            Condicion_reporte6.Columna = Partes(0)
                            Condicion_reporte6.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte6.CargarSQL(Now, Now, Now)
                            Condicion_reporte6.Visible = True
                        Case 6
                            Condicion_reporte7.Columna = Partes(0)
                            Condicion_reporte7.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte7.CargarSQL(Now, Now, Now)
                            Condicion_reporte7.Visible = True
                        Case 7
                            Condicion_reporte8.Columna = Partes(0)
                            Condicion_reporte8.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte8.CargarSQL(Now, Now, Now)
                            Condicion_reporte8.Visible = True
                        Case 8
                            Condicion_reporte9.Columna = Partes(0)
                            Condicion_reporte9.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte9.CargarSQL(Now, Now, Now)
                            Condicion_reporte9.Visible = True

                        Case 9
                            Condicion_reporte10.Columna = Partes(0)
                            Condicion_reporte10.TipoDato = Partes(1).ToString.ToUpper
                            Condicion_reporte10.CargarSQL(Now, Now, Now)
                            Condicion_reporte10.Visible = True

                    End Select
                    ' Any failure while parsing the procedure text lands in the Catch below, which
                    ' names the procedure on the error page.
                    Partes = Nothing
                Next I
            Catch
                Cnn.Close()
                ' The connection is closed before the redirect because the redirect ends the
                ' request before the close at the end of this method.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Verifique el Procedimiento Almacenado: " + Procedimiento + ", ya que no tiene el formato correcto&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

        Else
            Try
                ' Only conditions that the user may set are loaded: Condicion = 1 with
                ' CondicionFija = 0. Fixed conditions are not shown.
                SQL = "Select NumColumnaReporte, Columna, TipoDato, TipoCondicion From TFormatosReportesColumnas Where NumFormatoReporte = @NumFormatoReporte and Condicion = 1 and CondicionFija = 0 "
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumFormatoReporte", TipoReportePersonalizado.SelectedItem.Value.ToString())
                R = Cmd.ExecuteReader()
                While R.Read()
                    Select Case I
                        Case 1
                            Condicion_reporte1.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte1.Columna = R("Columna")
                            Condicion_reporte1.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte1.TipoDato = R("TipoDato")
                            ' F1 and F2 give the control its default date range, taken from
                            ' session or the current time.
                            Condicion_reporte1.Cargar(F1, F2, "")
                            Condicion_reporte1.Visible = True
                        Case 2
                            Condicion_reporte2.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte2.Columna = R("Columna")
                            Condicion_reporte2.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte2.TipoDato = R("TipoDato")
                            Condicion_reporte2.Cargar(F1, F2, "")
                            Condicion_reporte2.Visible = True
                        Case 3
                            Condicion_reporte3.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte3.Columna = R("Columna")
                            Condicion_reporte3.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte3.TipoDato = R("TipoDato")
                            Condicion_reporte3.Cargar(F1, F2, "")
                            Condicion_reporte3.Visible = True
                        Case 4
                            Condicion_reporte4.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte4.Columna = R("Columna")
                            Condicion_reporte4.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte4.TipoDato = R("TipoDato")
                            Condicion_reporte4.Cargar(F1, F2, "")
                            Condicion_reporte4.Visible = True
                        Case 5
                            Condicion_reporte5.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte5.Columna = R("Columna")
                            Condicion_reporte5.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte5.TipoDato = R("TipoDato")
                            Condicion_reporte5.Cargar(F1, F2, "")
                            Condicion_reporte5.Visible = True
                        Case 6
                            Condicion_reporte6.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte6.Columna = R("Columna")
                            Condicion_reporte6.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte6.TipoDato = R("TipoDato")
                            Condicion_reporte6.Cargar(F1, F2, "")
                            Condicion_reporte6.Visible = True
                        Case 7
                            Condicion_reporte7.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte7.Columna = R("Columna")
                            Condicion_reporte7.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte7.TipoDato = R("TipoDato")
                            Condicion_reporte7.Cargar(F1, F2, "")
                            Condicion_reporte7.Visible = True

                        Case 8
                            Condicion_reporte8.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte8.Columna = R("Columna")
                            Condicion_reporte8.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte8.TipoDato = R("TipoDato")
                            Condicion_reporte8.Cargar(F1, F2, "")
                            Condicion_reporte8.Visible = True
                        Case 9
                            Condicion_reporte9.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte9.Columna = R("Columna")
                            Condicion_reporte9.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte9.TipoDato = R("TipoDato")
                            Condicion_reporte9.Cargar(F1, F2, "")
                            Condicion_reporte9.Visible = True
                        Case 10
                            Condicion_reporte10.NumColumnaReporte = R("NumColumnaReporte")
                            Condicion_reporte10.Columna = R("Columna")
                            Condicion_reporte10.TipoCondicion = R("TipoCondicion")
                            Condicion_reporte10.TipoDato = R("TipoDato")
                            Condicion_reporte10.Cargar(F1, F2, "")
                            Condicion_reporte10.Visible = True

                    End Select
                    I = I + 1
                End While

            Catch

            End Try

        End If
        ' Reached on every path that does not redirect, and closes the one connection this method
        ' opened.
        Cnn.Close()
        Cnn = Nothing

    End Sub

    ''' <summary>
    ''' Fills the custom-report list and the text-format list used by report 16. Binding must come
    ''' before Change(), because Change reads the selected report.
    ''' </summary>
    Protected Sub DoDataBindPersonalizados()
        Dim Cnn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim ConexionStr As String = Application("Conexion")

        Try
            Cnn = New SqlConnection(ConexionStr)
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch R As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            '## Se produjo un error con la conexión a la base.
        End Try

        Try

            ' RepGas = 0 limits the list to formats with that flag; NumFormatoReporte > 0 skips
            ' the zero row.
            SQL = "Select NumFormatoReporte, Descripcion From TFormatosReportes Where NumFormatoReporte > 0 and RepGas = 0 Order by Descripcion"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            TipoReportePersonalizado.DataTextField = "Descripcion"
            TipoReportePersonalizado.DataValueField = "NumFormatoReporte"
            TipoReportePersonalizado.DataSource = Dr
            TipoReportePersonalizado.DataBind()
            ' With an empty list, setting SelectedIndex to 0 throws, and the Catch redirects with
            ' back=-2.
            TipoReportePersonalizado.SelectedIndex = 0
            ' Change opens its own connection, so this connection stays open with its reader while
            ' Change runs.
            Change()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Dr.Close()
        End Try

        Try

            ' These text formats fill CNumFormato, whose selected value becomes NumFormato in
            ' report 16's link. A failure here is swallowed and leaves the list empty.
            SQL = "Select NumFormato, Nombre From TFormatosRepTexto Where NumFormato > 0 Order By Nombre"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            CNumFormato.DataTextField = "Nombre"
            CNumFormato.DataValueField = "NumFormato"
            CNumFormato.DataSource = Dr
            CNumFormato.DataBind()
        Catch
        Finally
            Dr.Close()
            ' Both readers share this one connection, which is closed only after the second list
            ' is bound.
            Cnn.Close()
            Cnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Saves a return address carrying Personalizados=1 and the company number before sending the
    ''' user to the database page, so coming back reopens the custom-report panel.
    ''' </summary>
    Private Sub LBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBD.Click
        Session("RegresarBD") = "/privivan/remoto/reportesremoto/reportes_remoto.aspx?Personalizados=1&NumEmpresa=" & CNumEmpresa.Text
        Response.Redirect("/privivan/BD.aspx")

    End Sub

    ''' <summary>
    ''' A new custom report means a different set of conditions, so every condition control is
    ''' rebuilt through Change.
    ''' </summary>
    Private Sub TipoReportePersonalizado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoReportePersonalizado.SelectedIndexChanged
        Change()
    End Sub

End Class
