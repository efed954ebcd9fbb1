Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
''' <summary>
''' Page for entering a sale for a company from a ticket. The operator searches companies
''' (BuscarEmpresas and DoDataBind) and picks one whose center answers the status probe. The ticket
''' is then looked up by folio (BtnBuscarFolio_Click) and confirmed with BtnAceptar_Click, which
''' writes the sale inside a transaction and commits only after the company's center accepts it.
''' Session keys CBusqueda, FechaFacturacion, HoraFacturacion and UltimoMovimiento carry the search
''' text, the date and time in use and the last result across requests. The Avance field steps the
''' input focus between search, folio and description.
''' </summary>
Public Class ventas_basadas_tickets_centro
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'NOTA: el Diseñador de Web Forms requiere el siguiente marcador de posición.
    'No se debe eliminar ni mover.
    '
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'Put user code to initialize the page here
        Try
            ' On every request the identifier in Session("idenvalidar") is refreshed from the
            ' current session value and the posted idenvalidar2 value, then copied to the
            ' idenvalidar control so the next post sends it back. Any failure sends the user to
            ' the error page with the exception text, after QuitarCambioDeLinea has processed it.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session id is copied into Session("adaptador") and its control. This value is
            ' the Identificador looked up in TEstacionesTrabajo here and in BtnAceptar_Click, so
            ' the workstation must be registered under it.
            Session("adaptador") = Session("IDSession")
            Me.adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim selvoto As New ClassSelvoto
        ' Permiso is called with option 13 on every request, postbacks included. Result 0 goes to
        ' the error page. Results -1 and 2 store three message lines in session and move to
        ' selvoto_operacion.aspx. Only 1 fills the user labels, and CNumUsuario is later sent as
        ' @NumUsuario with the sale. Any other result falls through without action.
        Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 13)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                                  Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ventas de Combustibles Manuales"
                Session("mensaje3") = "Opcion: Cargo y Abono a Empresas"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = selvoto.SobreNombre
                CNumUsuario.Text = selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        ' First-request setup only; on postbacks the controls keep their view-state values.
        If Not Page.IsPostBack Then
            ' A missing session value compares equal to "" in Visual Basic, so the first visit
            ' takes the Else branch and uses the current date and time. After a sale,
            ' BtnAceptar_Click stores the date and time it used, so the next ticket starts from
            ' them.
            If Session("FechaFacturacion") <> "" Then
                CFecha.Value = Session("FechaFacturacion")
                CHora.Text = Session("HoraFacturacion")
            Else
                CFecha.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                CHora.Text = Fechas.Hora4(FormatDateTime(Now(), DateFormat.ShortTime))
            End If

            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If

            ' Compare values for the two date validators: today, and the same day one month
            ' earlier, both in the server's short date format.
            REFechaCaducidadMayor.ValueToCompare = FormatDateTime(Now(), DateFormat.ShortDate)
            REFechaCaducidadMenor.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now()), DateFormat.ShortDate)

            ' Client handlers make a key press in each box trigger its matching button. A key
            ' press in the search box also sets Avance to 1, so the focus step after the search
            ' runs.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")
            CFolio.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarFolio');")
            CDescripcion.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")

            Javascript.SetFocusControl("CBusqueda", Page)

            Dim oConn As SqlConnection = Nothing
            Dim Comm As New SqlCommand
            Dim LeerReader As SqlDataReader = Nothing
            Dim Consult As String = ""
            Dim CadenaConexion As String = Application("Conexion")

            Try
                oConn = New SqlConnection(CadenaConexion)
                oConn.Open()
                Comm.Connection = oConn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                                  Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' An optional NumCentro query value preselects a center: its company's Siglas becomes
            ' the search text, which triggers the automatic search below. If no row matches, the
            ' read throws and the search box keeps its earlier text.
            If Request("NumCentro") <> "" Then
                Try
                    Consult = "Select Siglas From TCentrosSelvoto, TEmpresas Where TCentrosSelvoto.NumEmpresa = TEmpresas.NumEmpresa and NumCentro = @NumCentro"
                    Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                    Comm.CommandText = Consult
                    Comm.Parameters.Clear()
                    Comm.Parameters.AddWithValue("@NumCentro", Request("NumCentro"))
                    LeerReader = Comm.ExecuteReader()

                    LeerReader.Read()
                    CBusqueda.Text = LeerReader("Siglas").ToString.Trim
                    LeerReader.Close()
                Catch
                    If LeerReader IsNot Nothing AndAlso Not LeerReader.IsClosed Then
                        LeerReader.Close()
                    End If
                End Try
            End If

            ' The workstation for this session must exist. If the reader has no row, reading NumEs
            ' throws and the user is sent to the page for registering a workstation. The Finally
            ' closes the connection in every case, so both lookups must run before it.
            Try
                Consult = "Select NumEs, Siglas=(Select Siglas From TEstaciones Where NumEs = TEstacionesTrabajo.NumEs) From TEstacionesTrabajo " & _
                    "Where Identificador = @Identificador"
                Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Comm.CommandText = Consult
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("adaptador")))
                LeerReader = Comm.ExecuteReader()
                LeerReader.Read()
                CNumEs.Text = LeerReader("NumEs")
                LEstacion.Text = LeerReader("Siglas")
                LeerReader.Close()
            Catch
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            Finally
                oConn.Close()
                oConn = Nothing
            End Try

            ' A search text from the query string wins over the one remembered in session. Either
            ' way the grid is loaded and Avance is set to 1, so focus moves to the folio box.
            If CBusqueda.Text <> "" Then
                Session("CBusqueda") = CBusqueda.Text
                BuscarEmpresas()
                Avance.Value = "1"
            Else
                If Session("CBusqueda") <> "" Then
                    CBusqueda.Text = Session("CBusqueda")
                    BuscarEmpresas()
                    Avance.Value = "1"
                End If
            End If
        End If

        ' Avance is a small focus sequence read on every load: 1 focuses the folio box and
        ' advances to 2, 2 focuses the description and advances to 3, and 3 returns focus to the
        ' search box. BtnBuscarFolio_Click sets it to 3 or 2, and BtnAceptar_Click sets it back to
        ' 1. Example: after a search Avance is 1, so the next load focuses CFolio and stores 2.
        Select Case Avance.Value
            Case "1"
                Javascript.SetFocusControl("CFolio", Page)
                Avance.Value = "2"
            Case "2"
                Javascript.SetFocusControl("CDescripcion", Page)
                Avance.Value = "3"
            Case "3"
                Javascript.SetFocusControl("CBusqueda", Page)
        End Select

        ' Page_Load runs before the button handlers, so this clears only the previous message;
        ' handlers that run afterwards can still set a new one.
        LMensaje.Text = ""
    End Sub

#Region " Buscar Empresas "

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Session("CBusqueda") = CBusqueda.Text
        BuscarEmpresas()
    End Sub

    ''' <summary>
    ''' Binds the grid, then checks the first row. When its status cell reads "Ok", that row is
    ''' copied into the company fields and both panels are shown. A first row with any other status
    ''' shows only the list and a "not connected" message. With no rows, Items(0) throws, and the
    ''' catch hides all panels and reports that no company was found.
    ''' </summary>
    Protected Sub BuscarEmpresas()
        Session("CBusqueda") = CBusqueda.Text

        DoDataBind()
        Try
            If DatosEmpresa.Items(0).Cells(5).Text = "Ok" Then
                CNumEmpresa.Text = DatosEmpresa.Items(0).Cells(0).Text
                LSiglas.Text = DatosEmpresa.Items(0).Cells(2).Text
                LRazonSocial.Text = DatosEmpresa.Items(0).Cells(3).Text
                LEstadoOperEmp.Text = DatosEmpresa.Items(0).Cells(7).Text
                CNumCentro.Text = DatosEmpresa.Items(0).Cells(8).Text
                CIPClientes.Text = DatosEmpresa.Items(0).Cells(9).Text

                PanelEmpresa.Visible = True
                PanelEmpresas.Visible = True

                Javascript.SetFocusControl("CFolio", Page)
            Else
                PanelEmpresas.Visible = True
                PanelEmpresa.Visible = False
                LMensaje.Text = "El Centro Selvoto " + DatosEmpresa.Items(0).Cells(3).Text.Trim + " no esta conectado en este Momento. Intentelo mas Tarde o Seleccione otro Centro Selvoto"
            End If
        Catch
            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            LMensaje.Text = "No se Encontro Ninguna Empresa"
        End Try
    End Sub

    ''' <summary>
    ''' Fills the company grid with up to three matches for the session search text and probes each
    ''' row's center. For the first row it then fills the department, driver and vehicle lists.
    ''' Every query uses one connection opened here and closed at the end; a failure closes it and
    ''' redirects to the error page.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim AdaptadorDatos As SqlDataAdapter
        Dim oConn As SqlConnection = Nothing
        AdaptadorDatos = Nothing
        Dim Consult As String
        Dim Dsp As DataSet = Nothing
        Dim CadenaConexion As String = Application("Conexion")
        Consult = ""

        Try
            oConn = New SqlConnection(CadenaConexion)
            oConn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                              Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' The query returns only companies of type 1 or 2 that have a positive number, at
            ' least one department and a name other than 'BORRADO.'. The search text can match
            ' anywhere in RazonSocial, Siglas or RFC, so an empty search matches every eligible
            ' company, and the Top 3 by Prioridad and Descripcion are kept.
            Consult = "Select Top 3 TEmpresas.NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas " _
            & "Where EstadoOperEmpresas = TEmpresas.EstadoOper), NumCentro, Descripcion, IPClientes = (Select IPClientes From TCentrosSelvoto Where NumEmpresa = TEmpresas.NumEmpresa) From TEmpresas, TCentrosSelvoto " _
            & "Where TEmpresas.NumEmpresa = TCentrosSelvoto.NumEmpresa and TipoEmpresa in (1,2) and TEmpresas.NumEmpresa > 0 and (Select Count(*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and RazonSocial <> 'BORRADO.' and " _
            & "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " _
            & "Order By Prioridad, Descripcion "

            AdaptadorDatos = New SqlDataAdapter(Consult, oConn)
            AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@Busqueda", Convert.ToString(Session("CBusqueda")))
            Dsp = New DataSet
            AdaptadorDatos.Fill(Dsp, "TEmpresas")
            DatosEmpresa.DataSource = Dsp.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()

            ' The second cell's value colours the row: "0" gives white on red, "2" gives red on
            ' white, and anything else keeps the grid style.
            For i As Integer = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = Color.Red
                    DatosEmpresa.Items(i).ForeColor = Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(i).BackColor = Color.White
                    DatosEmpresa.Items(i).ForeColor = Color.Red
                End If

                ' Each row's center is probed over HTTP at the address in cell 9, with the center
                ' number from cell 8 and 3000 as the timeout argument. An exact "OK" marks cell 5
                ' as a green "Ok", a reply containing "404" marks a yellow "X", and anything else
                ' a red "X". BuscarEmpresas and DatosEmpresa_ItemCommand accept only rows marked
                ' "Ok".
                Dim status As String = Codificar.StringGetWebPage("http://" & Trim(DatosEmpresa.Items(i).Cells(9).Text) & "/centro/verificar_centro.aspx?NumCentro=" & Trim(DatosEmpresa.Items(i).Cells(8).Text), 3000)
                If status = "OK" Then
                    DatosEmpresa.Items(i).Cells(5).Text = "Ok"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = Color.Green
                ElseIf InStr(status, "404") <> 0 Then
                    DatosEmpresa.Items(i).Cells(5).Text = "X"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = Color.Yellow
                Else
                    DatosEmpresa.Items(i).Cells(5).Text = "X"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = Color.Red
                End If
            Next
        Catch
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
        End Try

        ' The same adapter is reused with new command text and parameters, and each result goes
        ' into its own table in the same DataSet.
        If DatosEmpresa.Items.Count > 0 Then
            Try
                Consult = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa"
                AdaptadorDatos.SelectCommand.CommandText = Consult
                AdaptadorDatos.SelectCommand.Parameters.Clear()
                AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumEmpresa", DatosEmpresa.Items(0).Cells(0).Text)
                AdaptadorDatos.Fill(Dsp, "TDeptos")
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = Dsp.Tables("TDeptos").DefaultView
                CNumDepto.DataBind()
            Catch
                oConn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=1009&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            End Try

            Try
                ' Drivers and vehicles include entries stored under company 0 or department 0 as
                ' well as those of the given company and department. Drivers are filtered by the
                ' department list's selected item.
                Consult = "Select NumConductor, SobreNombre From TConductores Where NumEmpresa in (@NumEmpresa" & _
                            ",0) and NumDepto in (@NumDepto,0) Order By SobreNombre"
                AdaptadorDatos.SelectCommand.CommandText = Consult
                AdaptadorDatos.SelectCommand.Parameters.Clear()
                AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumEmpresa", DatosEmpresa.Items(0).Cells(0).Text)
                AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedItem.Value.ToString)
                AdaptadorDatos.Fill(Dsp, "TConductores")
                CNumConductor.DataTextField = "SobreNombre"
                CNumConductor.DataValueField = "NumConductor"
                CNumConductor.DataSource = Dsp.Tables("TConductores").DefaultView
                CNumConductor.DataBind()
            Catch
                oConn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            End Try

            Try
                Consult = "Select NumVehiculo, Placas From TVehiculos Where NumEmpresa in (@NumEmpresa" & _
                           ",0) and NumDepto in (@NumDepto,0) Order By Placas"
                AdaptadorDatos.SelectCommand.CommandText = Consult
                AdaptadorDatos.SelectCommand.Parameters.Clear()
                AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumEmpresa", DatosEmpresa.Items(0).Cells(0).Text)
                ' Vehicles are filtered by the first entry of the department list.
                AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumDepto", CNumDepto.Items(0).Value.ToString)
                AdaptadorDatos.Fill(Dsp, "TVehiculos")
                CNumVehiculo.DataTextField = "Placas"
                CNumVehiculo.DataValueField = "NumVehiculo"
                CNumVehiculo.DataSource = Dsp.Tables("TVehiculos").DefaultView
                CNumVehiculo.DataBind()
            Catch
                oConn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            End Try
        Else
            LMensaje.Text = "No se Encontro Ninguna Empresa"
        End If

        ' Reached only when no step above redirected, since Response.Redirect ends the request.
        oConn.Close()
        oConn = Nothing
    End Sub

    ''' <summary>
    ''' Selecting a grid row reloads the lists for that row's company, rather than for the first
    ''' row, using a data reader on one connection. A row not marked "Ok" only shows the "not
    ''' connected" message and hides the company panel.
    ''' </summary>
    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        If e.Item.Cells(5).Text = "Ok" Then
            Dim Comm As New SqlCommand
            Dim oConn As SqlConnection = Nothing
            Dim LeerReader As SqlDataReader = Nothing
            Dim Consult As String = ""
            Dim CadenaConexion As String = Application("Conexion")
            Consult = ""

            Try
                oConn = New SqlConnection(CadenaConexion)
                oConn.Open()
                Comm.Connection = oConn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                                  Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                Consult = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa"
                Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Comm.CommandText = Consult
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumEmpresa", e.Item.Cells(0).Text)
                LeerReader = Comm.ExecuteReader()
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = LeerReader
                CNumDepto.DataBind()
                LeerReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            End Try


            Try
                Consult = "Select NumConductor, SobreNombre From TConductores Where NumEmpresa in (@NumEmpresa" & _
                            ",0) and NumDepto in (@NumDepto,0) Order By SobreNombre"
                Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Comm.CommandText = Consult
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumEmpresa", e.Item.Cells(0).Text)
                Comm.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedItem.Value.ToString)
                LeerReader = Comm.ExecuteReader()
                CNumConductor.DataTextField = "SobreNombre"
                CNumConductor.DataValueField = "NumConductor"
                CNumConductor.DataSource = LeerReader
                CNumConductor.DataBind()
                LeerReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            End Try


            Try
                Consult = "Select NumVehiculo, Placas From TVehiculos Where NumEmpresa in (@NumEmpresa" & _
                           ",0) and NumDepto in (@NumDepto,0) Order By Placas"
                Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Comm.CommandText = Consult
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumEmpresa", e.Item.Cells(0).Text)
                Comm.Parameters.AddWithValue("@NumDepto", CNumDepto.Items(0).Value.ToString)
                LeerReader = Comm.ExecuteReader()
                CNumVehiculo.DataTextField = "Placas"
                CNumVehiculo.DataValueField = "NumVehiculo"
                CNumVehiculo.DataSource = LeerReader
                CNumVehiculo.DataBind()
                LeerReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            Finally
                oConn.Close()
                oConn = Nothing
            End Try

            ' The comparison is done as text, so an empty cell or "0" skips copying the company
            ' fields, while the panel is still shown.
            If e.Item.Cells(0).Text > "0" Then
                CNumEmpresa.Text = e.Item.Cells(0).Text
                LRazonSocial.Text = e.Item.Cells(3).Text
                LSiglas.Text = e.Item.Cells(2).Text
                LEstadoOperEmp.Text = e.Item.Cells(7).Text
                CNumCentro.Text = e.Item.Cells(8).Text
                CIPClientes.Text = e.Item.Cells(9).Text
                Javascript.SetFocusControl("CFolio", Page)
            End If
            PanelEmpresa.Visible = True
        Else
            LMensaje.Text = "El Centro Selvoto " + e.Item.Cells(3).Text.Trim + " no esta conectado en este Momento. Intentelo mas Tarde o Seleccione otro Centro Selvoto"
            PanelEmpresa.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the sale in one transaction: check the workstation, run VentaManualTicket, read the
    ''' new identity, find the center's address, then send the sale to the center. It commits only
    ''' if the center answers "OK" or "VENTA YA INGRESADA" in any letter case; any other answer
    ''' rolls back and is shown as the message. A failing database step redirects to the error page.
    ''' Afterwards the form is reset for the next ticket.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Comm As New SqlCommand
        Dim oConn As SqlConnection = Nothing
        Dim LeerReader As SqlDataReader = Nothing
        Dim Consult As String = ""
        Dim CadenaConexion As String = Application("Conexion")
        Dim Trans As SqlTransaction = Nothing

        ' The selected department, driver and vehicle values are copied first. If a list is empty,
        ' SelectedItem is Nothing and this throws before any database work.
        NumDepto.Text = CNumDepto.SelectedItem.Value
        NumConductor.Text = CNumConductor.SelectedItem.Value
        NumVehiculo.Text = CNumVehiculo.SelectedItem.Value

        Try
            oConn = New SqlConnection(CadenaConexion)
            oConn.Open()
            Trans = oConn.BeginTransaction
            Comm.Connection = oConn
            Comm.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                              Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Confirms that the session's workstation maps to an existing station. With no row,
            ' reading NumEs throws and the request ends on the error page, which receives the
            ' session identifier.
            Consult = "Select NumEs From TEstaciones " & _
                           "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = Consult
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("adaptador")))
            LeerReader = Comm.ExecuteReader()
            LeerReader.Read()
            Dim N As Integer = Trim(LeerReader("NumEs"))
            LeerReader.Close()
        Catch
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Dato As String
        Dim NumMov As Integer
        Dim Resultado As String
        ' Builds the date and time for the procedure from the date box and the first and last two
        ' characters of the time box; for example, CHora "0930" gives "<date> 09:30". Set
        ' DateFormat dmy makes SQL Server read the date as day-month-year.
        Dim FechaConHora As String = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)

        Try
            Consult = "Set DateFormat dmy Exec VentaManualTicket @Folio, @NumEmpresa, @NumDepto" & _
                      ", @NumConductor, @NumVehiculo, @NumUsuario, @FechaConHora, @Descripcion, @Monto"
            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = Consult
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@Folio", CFolio.Text)
            Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Comm.Parameters.AddWithValue("@NumDepto", NumDepto.Text)
            Comm.Parameters.AddWithValue("@NumConductor", NumConductor.Text)
            Comm.Parameters.AddWithValue("@NumVehiculo", NumVehiculo.Text)
            Comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comm.Parameters.AddWithValue("@FechaConHora", FechaConHora)
            Comm.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comm.Parameters.AddWithValue("@Monto", CMonto.Text)
            Comm.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=923&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
        End Try

        ' @@IDENTITY returns the last identity value created on this connection, here by the
        ' procedure. Failures are ignored, so NumMov stays 0 and then shows as Folio:0 in the
        ' last-movement text.
        Try
            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = "Select @@IDENTITY as ident"
            LeerReader = Comm.ExecuteReader()
            LeerReader.Read()
            NumMov = LeerReader("ident")
            LeerReader.Close()
        Catch
        End Try

        ' The center address is read again for the chosen company and center. If it cannot be
        ' read, the sale is rolled back before any request is sent to the center.
        Dim IPCentro As String = ""
        Try
            Consult = "Select IPClientes From TCentrosSelvoto Where NumEmpresa = @NumEmpresa and NumCentro = @NumCentro"
            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = Consult
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Comm.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
            LeerReader = Comm.ExecuteReader()
            LeerReader.Read()
            IPCentro = LeerReader("IPClientes").ToString.Trim
            LeerReader.Close()
        Catch
            If LeerReader IsNot Nothing AndAlso Not LeerReader.IsClosed Then
                LeerReader.Close()
            End If
            Trans.Rollback()
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=923&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
        End Try

        Dim CodigoCentro As String = GeneraCodigoCentro()
        ' The center code is sent unescaped because GeneraCodigoCentro has already written its
        ' spaces as %20; only the description is escaped. The local transaction stays open while
        ' this request waits.
        Resultado = Codificar.StringGetWebPage("http://" & IPCentro & "/centro/centroradec/operacion/ventascombustibles/meter_venta_de_selvoto.aspx?CodigoCentro=" & CodigoCentro & "&Descripcion=" & System.Uri.EscapeDataString(CDescripcion.Text.Trim()), 3000)

        ' "VENTA YA INGRESADA" also counts as success, so a sale the center already holds still
        ' commits locally.
        If UCase(Resultado) = "OK" Or UCase(Resultado) = "VENTA YA INGRESADA" Then
            Try
                Trans.Commit()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=501&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
            Finally
                oConn.Close()
                oConn = Nothing
            End Try

            Session("UltimoMovimiento") = "Venta Manual: " + LRazonSocial.Text + ", Monto:" + CMonto.Text + ", Folio:" + NumMov.ToString
            LUltimoMovimiento.Text = Session("UltimoMovimiento")
        Else
            Try
                Trans.Rollback()
                LMensaje.Text = Resultado
            Catch
            Finally
                oConn.Close()
                oConn = Nothing
            End Try

            Session("UltimoMovimiento") = "Error Venta Manual: " + LRazonSocial.Text + ", Monto:" + CMonto.Text
            LUltimoMovimiento.Text = Session("UltimoMovimiento")
        End If

        ' The grid is rebound with the remembered search, then the panels are hidden and the
        ' ticket fields reset. The date and time are kept in session so Page_Load reuses them on
        ' the next first visit.
        DoDataBind()
        Session("FechaFacturacion") = CFecha.Value
        Session("HoraFacturacion") = CHora.Text
        CDescripcion.Text = "Venta Ticket"
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
        Avance.Value = "1"
        LFecha.Text = "No Encontrado"
        LVolumen.Text = "No Encontrado"
        LProducto.Text = "No Encontrado"
        CFolio.Text = ""
        CMonto.Text = ""
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' Changing the department reloads drivers and vehicles for the company in CNumEmpresa and the
    ''' newly selected department, including the shared entries stored under 0.
    ''' </summary>
    Private Sub CNumDepto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumDepto.SelectedIndexChanged
        Dim Comm As New SqlCommand
        Dim oConn As SqlConnection = Nothing
        Dim LeerReader As SqlDataReader = Nothing
        Dim Consult As String = ""
        Dim CadenaConexion As String = Application("Conexion")
        Consult = ""

        Try
            oConn = New SqlConnection(CadenaConexion)
            oConn.Open()
            Comm.Connection = oConn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                              Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Consult = "Select NumConductor, SobreNombre From TConductores Where NumEmpresa in (@NumEmpresa" & _
                       ", 0) and NumDepto in (@NumDepto, 0) Order By SobreNombre"
            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = Consult
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Comm.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedItem.Value.ToString)
            LeerReader = Comm.ExecuteReader()
            CNumConductor.DataTextField = "SobreNombre"
            CNumConductor.DataValueField = "NumConductor"
            CNumConductor.DataSource = LeerReader
            CNumConductor.DataBind()
            LeerReader.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
        End Try


        Try
            Consult = "Select NumVehiculo, Placas From TVehiculos Where NumEmpresa in (@NumEmpresa" & _
                  ", 0) and NumDepto in (@NumDepto, 0) Order By Placas"
            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = Consult
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Comm.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedItem.Value.ToString)
            LeerReader = Comm.ExecuteReader()
            CNumVehiculo.DataTextField = "Placas"
            CNumVehiculo.DataValueField = "NumVehiculo"
            CNumVehiculo.DataSource = LeerReader
            CNumVehiculo.DataBind()
            LeerReader.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consult))
        Finally
            oConn.Close()
            oConn = Nothing
        End Try


    End Sub
#End Region

    ''' <summary>
    ''' Loads the ticket whose movement number equals the typed folio, limited to rows with
    ''' NumFactura 0, TipoMov 2, a positive NumPosCarga and NumEmpresa 0. If no row matches, Read
    ''' returns False and the first field access throws. The catch then marks the fields "NO
    ''' ENCONTRADO", hides the movement panel and sets Avance back to 2, so focus returns to the
    ''' folio.
    ''' </summary>
    Private Sub BtnBuscarFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFolio.Click
        Dim Comm As New SqlCommand
        Dim oConn As SqlConnection = Nothing
        Dim LeerReader As SqlDataReader = Nothing
        Dim Consult As String = ""
        Dim CadenaConexion As String = Application("Conexion")
        Consult = ""

        Try
            oConn = New SqlConnection(CadenaConexion)
            oConn.Open()
            Comm.Connection = oConn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                              Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Consult = "Select Monto, Volumen, Fecha, Producto, NumPosCarga, Precio, DescProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), Codigo=(Select Codigo From TProductos Where Producto = TMovs.Producto) From TMovs " & _
            "Where NumMov = @NumMov and NumFactura = 0 and TipoMov = 2 and NumPosCarga > 0 and NumEmpresa = 0 "

            Comm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Comm.CommandText = Consult
            Comm.Parameters.AddWithValue("@NumMov", CFolio.Text)
            LeerReader = Comm.ExecuteReader()
            LeerReader.Read()
            ' Amount, price, product code, product and pump position go into the controls that
            ' GeneraCodigoCentro reads. The ticket's own date and time replace CFecha and CHora,
            ' so the sale is recorded with the ticket's timestamp.
            CMonto.Text = Round(LeerReader("Monto"), 2)
            LVolumen.Text = FormatNumber(LeerReader("Volumen"), 2)
            LFecha.Text = Fechas.FechaHora(LeerReader("Fecha"))
            LProducto.Text = LeerReader("DescProducto")
            CCodigo.Text = LeerReader("Codigo").ToString.Trim
            CProducto.Text = LeerReader("Producto")
            CNumPosCarga.Text = LeerReader("NumPosCarga")
            CPrecio.Text = Round(LeerReader("Precio"), 2)
            CFecha.Value = FormatDateTime(CDate(LFecha.Text), DateFormat.ShortDate)
            CHora.Text = Fechas.Hora4(FormatDateTime(CDate(LFecha.Text), DateFormat.ShortTime))
            PanelMovimiento.Visible = True
            Avance.Value = "3"
        Catch
            CMonto.Text = "NO ENCONTRADO"
            LVolumen.Text = "NO ENCONTRADO"
            LFecha.Text = "NO ENCONTRADO"
            LProducto.Text = "NO ENCONTRADO"
            CProducto.Text = "NO ENCONTRADO"
            PanelMovimiento.Visible = False
            Avance.Value = "2"
            LMensaje.Text = "Movimientos ya Facturados"
        Finally
            oConn.Close()
            oConn = Nothing
        End Try
    End Sub

#Region "Generar Codigo Centro"

    ''' <summary>
    ''' Builds the code sent to the center from the station, center, pump position, date and time,
    ''' product code, price, amount and folio; CFecha and CHora hold the values BtnBuscarFolio_Click
    ''' took from the ticket. The first part is "1" followed by five segments requested at widths 5,
    ''' 3, 2, 1 and 2. The second part starts with "2", then the scaled number, year (width 4), and
    ''' month, day, hour and minute (width 2 each). After that come the product code, then price, a
    ''' zero field, amount, folio and a final zero field, requested at widths 5, 8, 8, 8 and 7.
    ''' </summary>
    Protected Function GeneraCodigoCentro() As String
        Dim CodigoCentro As String = "1"
        Dim FechaConHora As Date = CDate(CFecha.Value & " " & Fechas.Hora5(CHora.Text))
        Dim Secuencia As Long

        CodigoCentro += Codificar.LlenarCeros(CNumEs.Text, 5)
        CodigoCentro += Codificar.LlenarCeros(CNumCentro.Text, 3)
        CodigoCentro += Codificar.LlenarCeros(CNumPosCarga.Text, 2)
        CodigoCentro += Codificar.LlenarCeros("0", 1)
        CodigoCentro += Codificar.LlenarCeros("1", 2)

        ' Multiplying the string by 5 converts it to a number. For example, a prefix reading
        ' 10000100300201 becomes 50000501501005, which fits easily in a Long.
        Secuencia = CodigoCentro * 5

        CodigoCentro = "2" + Secuencia.ToString() + Codificar.LlenarCeros(Year(FechaConHora).ToString(), 4)
        CodigoCentro += Codificar.LlenarCeros(Month(FechaConHora).ToString(), 2)
        CodigoCentro += Codificar.LlenarCeros(Day(FechaConHora).ToString(), 2)
        CodigoCentro += Codificar.LlenarCeros(Hour(FechaConHora).ToString(), 2)
        CodigoCentro += Codificar.LlenarCeros(Minute(FechaConHora).ToString(), 2)
        ' A product code shorter than 15 characters is left-padded with spaces, each written as
        ' %20. For example, "ABCD" becomes eleven "%20" followed by ABCD.
        CodigoCentro += Replace(CCodigo.Text.PadLeft(15), " ", "%20")
        CodigoCentro += Codificar.LlenarCeros(CPrecio.Text, 5)
        CodigoCentro += Codificar.LlenarCeros("0", 8)
        CodigoCentro += Codificar.LlenarCeros(CMonto.Text, 8)
        CodigoCentro += Codificar.LlenarCeros(CFolio.Text, 8)
        CodigoCentro += Codificar.LlenarCeros("0", 7)

        Return CodigoCentro
    End Function

#End Region

End Class
