Imports System.Data.SqlClient
Imports System.Web.Services.Protocols

Partial Class gasolinera_operacion_ventascombustibles_ventas_combustibles_centro_WS
    Inherits System.Web.UI.Page

#Region "Declaracion de Variables Y Acciones Iniciales"
    ''' <summary>
    ''' Runs on every request in a fixed order: the identifier and adaptador session values come
    ''' first, then the permission check that can redirect away, then first-load setup, and last the
    ''' focus step driven by the Avance hidden field.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Inicio_Proceso: Identificador
        Try
            ' Both steps share one Try, so a failure in either sends the user to the error page
            ' with code 1100, with line breaks stripped from the error text.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session identifier and the posted idenvalidar2 field go in, and the
            ' result replaces the session value. It is then mirrored into the hidden idenvalidar
            ' field so the next postback sends it back.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Termino_Proceso: Identificador

        ' Inicio_Proceso: Adaptador
        Try
            ' The session ID is copied into session and a hidden field. BtnAceptar_Click later
            ' puts Session("adaptador") in the ref of its error redirect.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Termino_Proceso: Adaptador

        ' Inicio_Proceso: Permiso
        Dim Objeto As New privivan.ClassSelvoto
        ' Permission code 13 is checked on every request, postbacks included. Result 1 fills the
        ' user labels, 0 goes to the error page with database and server names, and -1 or 2 store
        ' three message lines in session and send the user to the operations page. Any other value
        ' falls through with the labels left empty.
        Select Case (Objeto.Permiso(Application("Conexion"), Session("idenvalidar"), 13))
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ventas de Combustibles Manuales"
                Session("mensaje3") = "Opcion: Cargo y Abono a Empresas"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Objeto.SobreNombre
                CNumUsuario.Text = Objeto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' This runs after the Select. Response.Redirect with one argument ends the response, so in
        ' practice only the allowed case reaches it, with CNumUsuario already filled.
        btnReporteCapturado.NavigateUrl = "reporte_capturado_tickets.aspx?NumUsuario=" & CNumUsuario.Text
        ' Termino_Proceso: Permiso

        If Not Page.IsPostBack Then
            ' On first load, the date and time of the last saved sale are reused when
            ' BtnAceptar_Click stored them, so consecutive captures keep one date. A missing
            ' session value compares equal to "" and falls back to the current date and time.
            If Session("FechaFacturacion") <> "" Then
                CFecha.Value = Session("FechaFacturacion")
                CHora.Text = Session("HoraFacturacion")
            Else
                CFecha.Value = FormatDateTime(Now, DateFormat.ShortDate)
                ' IngresarVentaWS and BtnAceptar_Click read CHora back as its first two and last
                ' two characters, so "0930" becomes "09:30". The text placed here must keep that
                ' shape.
                CHora.Text = privivan.Fechas.Hora4(FormatDateTime(Now, DateFormat.ShortTime))
            End If

            ' The two validators compare against today and the same day one month earlier.
            REFechaCaducidadMayor.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
            REFechaCaducidadMenor.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now), DateFormat.ShortDate)

            ' Enter in the search box submits BtnBuscar and sets Avance to 1. Enter in the
            ' description field submits BtnAceptar.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")
            CDescripcion.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")

            privivan.Javascript.SetFocusControl("CBusqueda", Me.Page)
            ' The center number comes from the query string and is converted to Int32 by the call
            ' below, because CargarCentro takes an Int32.
            CNumCentro.Text = Request("NumCentro")
            CargarCentro(CNumCentro.Text)
        End If
        ' Avance moves focus one step per postback: 1 focuses CFolio and becomes 2, 2 focuses
        ' CDescripcion and becomes 3, and 3 returns focus to the search box and stays 3.
        Select Case Avance.Value
            Case "1"
                privivan.Javascript.SetFocusControl("CFolio", Me.Page)
                Avance.Value = "2"
            Case "2"
                privivan.Javascript.SetFocusControl("CDescripcion", Me.Page)
                Avance.Value = "3"
            Case "3"
                privivan.Javascript.SetFocusControl("CBusqueda", Me.Page)
        End Select
    End Sub

    ''' <summary>
    ''' Reads the station number and the center's company, department, name and host from the local
    ''' database. It then uses that host to fill the product list from the center's web service and
    ''' ends with CambioProducto. CIPCentro must be set before the service URL is built.
    ''' </summary>
    Protected Sub CargarCentro(ByVal NumCentro As Int32)

        Dim SQLConn As SqlConnection = Nothing
        Dim SQLCmd As New SqlCommand
        Dim SQLdr As SqlDataReader = Nothing

        Dim WSDatosBasicos As WS_DatosBasicos_Namespace.WS_DatosBasicos
        Dim RespuestaWS As WS_DatosBasicos_Namespace.RespuestaWS

        Dim strCon As String = Application("Conexion")
        Dim strSQL As String = ""

        Try
            SQLConn = New SqlConnection(strCon)
            SQLConn.Open()
            SQLCmd.Connection = SQLConn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Only the first returned row is read. With no row, Read returns False, the column
            ' access throws, and the Catch closes the connection and redirects.
            strSQL = "Select NumEs From TEstaciones Where NumEs > 0 "
            SQLCmd.CommandTimeout = Variables.TimeOutCommand
            SQLCmd.CommandText = strSQL
            SQLdr = SQLCmd.ExecuteReader()
            SQLdr.Read()
            CNumES.Text = SQLdr("NumES")
            SQLdr.Close()
        Catch ex As Exception
            ' The connection is closed before the redirect because the redirect ends the request
            ' and the later Close would not run.
            SQLConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try

        Try
            ' NumCentro is an Int32, so the concatenation adds digits only. The Top 1 subquery
            ' picks one department of the center's company, which later becomes @NumDeptoCentro in
            ' VentaManual.
            strSQL = "Select Descripcion, IPClientes, NumEmpresa, NumDepto = (Select Top 1 NumDepto From TDeptos Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto Where NumCentro = " & NumCentro.ToString()
            SQLCmd.CommandTimeout = Variables.TimeOutCommand
            SQLCmd.CommandText = strSQL
            SQLdr = SQLCmd.ExecuteReader()
            SQLdr.Read()
            CNumEmpresaCentro.Text = SQLdr("NumEmpresa")
            CNumDeptoCentro.Text = SQLdr("NumDepto")
            lblCentroSelvoto.Text = SQLdr("Descripcion")
            ' The host is trimmed because it is spliced into every service URL built on this page.
            CIPCentro.Text = SQLdr("IPClientes").ToString().Trim()
            SQLdr.Close()
        Catch
            SQLConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try
        ' The local connection is closed before the remote call, so it is not held open while the
        ' service answers.
        SQLConn.Close() : SQLConn = Nothing

        ' Inicio_Proceso: Cargar DropDownList CProducto
        WSDatosBasicos = New WS_DatosBasicos_Namespace.WS_DatosBasicos
        ' Every web service on this page is addressed at the center's host taken from CIPCentro.
        ' The same pattern appears in DoDataBind, CargarDeptosCondVehi and IngresarVentaWS.
        WSDatosBasicos.Url = "http://" & CIPCentro.Text & "/centro/ws/WS_DatosBasicos.asmx"

        Try
            Dim sColumnas(0) As String
            ' The single computed column joins name and price as text, so "DIESEL" at 20.1 becomes
            ' "DIESEL ($20.10)". CambioProducto parses this exact shape back apart.
            sColumnas(0) = "Descrip = LTrim(RTrim(Descripcion)) + ' ($' + LTrim(RTrim(Str(PrecioFact,15,2))) +')' "

            Dim sWhere As String = " Producto > 0 "

            ' Products are ordered by Tipo descending, then by name. The returned DataSet must
            ' contain a table named TProductos.
            RespuestaWS = WSDatosBasicos.DatosBasicos("TProductos", sColumnas, sWhere, "Tipo Desc, Descripcion", 0)
            CProducto.DataSource = RespuestaWS.DS.Tables("TProductos").DefaultView
            CProducto.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Runs right after binding so the price and product-code labels match the item selected by
        ' default.
        CambioProducto()
        ' Termino_Proceso: Cargar DropDownList CProducto

        RespuestaWS = Nothing
        WSDatosBasicos = Nothing
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        BuscarEmpresas()
    End Sub

    ''' <summary>
    ''' The search text is stored in session because DoDataBind reads it from there, which also lets
    ''' BtnAceptar_Click rebind with the same text later. If the grid comes back empty, Items(0)
    ''' throws and the Catch hides the three panels.
    ''' </summary>
    Protected Sub BuscarEmpresas()
        Session("CBusqueda") = CBusqueda.Text
        DoDataBind()
        Try
            ' Cell indexes follow the grid's column order: 0 is company number, 1 is state code, 2
            ' is Siglas, 3 is RazonSocial and 7 is the state description. DoDataBind and
            ' DatosEmpresa_ItemCommand use the same positions.
            CNumEmpresa.Text = DatosEmpresa.Items(0).Cells(0).Text
            LSiglas.Text = DatosEmpresa.Items(0).Cells(2).Text
            LRazonSocial.Text = DatosEmpresa.Items(0).Cells(3).Text
            LEstadoOperEmp.Text = DatosEmpresa.Items(0).Cells(7).Text
            PanelMovimiento.Visible = True
            PanelEmpresa.Visible = True
            PanelEmpresas.Visible = True
        Catch
            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End Try
    End Sub

#End Region

#Region "Sub rutinas Genericas"

    ''' <summary>
    ''' Fetches up to three matching companies from the center's service, colours them by state, and
    ''' loads departments, drivers and vehicles for the first one.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim WSDatosBasicos As New WS_DatosBasicos_Namespace.WS_DatosBasicos
        WSDatosBasicos.Url = "http://" & CIPCentro.Text & "/centro/ws/WS_DatosBasicos.asmx"

        Dim RespuestaWS As WS_DatosBasicos_Namespace.RespuestaWS
        Try
            ' Single quotes are doubled so the text stays inside the LIKE literals, and O'Brien
            ' becomes O''Brien. The % on both sides matches the text anywhere in RazonSocial,
            ' Siglas or RFC.
            Dim Busqueda As String = Replace(CStr(Session("CBusqueda")), "'", "''")
            Dim strSQL As String = "Select Top 3 NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TEmpresas.EstadoOper) From TEmpresas Where TipoEmpresa in (1,2) and NumEmpresa > 0 and (Select Count(*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and RazonSocial <> 'BORRADO.' and " & _
                                   "(RazonSocial Like '%" & Busqueda & "%' or Siglas Like '%" & Busqueda & "%' or RFC Like '%" & Busqueda & "%') " & _
                                   "Order By RazonSocial"

            Dim sCol(0) As String
            ' The computed column adds the state description through a subquery on
            ' TTEstadoOperEmpresas, keyed by the company's EstadoOper.
            sCol(0) = " EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TEmpresas.EstadoOper) "
            ' Only companies of type 1 or 2 with a positive number, at least one department and a
            ' RazonSocial other than 'BORRADO.' qualify.
            Dim sWhere As String = " TipoEmpresa in (1,2) and NumEmpresa > 0 and (Select Count(*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and RazonSocial <> 'BORRADO.' and " & _
                                        "(RazonSocial Like '%" & Busqueda & "%' or Siglas Like '%" & Busqueda & "%' or RFC Like '%" & Busqueda & "%') "
            RespuestaWS = WSDatosBasicos.DatosBasicos("TEmpresas", sCol, sWhere, "RazonSocial", 3)
            DatosEmpresa.DataSource = RespuestaWS.DS.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            ' Cell 1 holds the state code. "0" gets a red background with white text, "2" gets
            ' white with red text, and other codes keep the default colours.
            For i As Integer = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(i).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(i).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(i).ForeColor = Drawing.Color.Red
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Loads the dependent lists for the first listed company. When nothing matched, only the
        ' alert is shown and the lists keep their previous contents.
        If DatosEmpresa.Items.Count > 0 Then
            CargarDeptosCondVehi(Int32.Parse(DatosEmpresa.Items(0).Cells(0).Text))
        Else
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End If

        RespuestaWS = Nothing : WSDatosBasicos = Nothing
    End Sub

    ''' <summary>
    ''' With NumDeptoChanged False, the department list is rebound first. Drivers and vehicles are
    ''' always reloaded for the selected department, so a department change passes True to keep the
    ''' user's choice.
    ''' </summary>
    Protected Sub CargarDeptosCondVehi(ByVal NumEmpresa As Int32, Optional ByVal NumDeptoChanged As Boolean = False)
        Dim strSQL As String
        Dim strWhere As String
        Dim sColumnas() As String

        Dim WSDatosBasicos As New WS_DatosBasicos_Namespace.WS_DatosBasicos
        WSDatosBasicos.Url = "http://" & CIPCentro.Text & "/centro/ws/WS_DatosBasicos.asmx"

        Dim RespuestaWS As WS_DatosBasicos_Namespace.RespuestaWS

        ' Inicio_Proceso: Cargar Departamentos
        If Not NumDeptoChanged Then
            Try
                strSQL = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = " & NumEmpresa.ToString()
                strWhere = "NumEmpresa = " & NumEmpresa.ToString()
                RespuestaWS = WSDatosBasicos.DatosBasicos("TDeptos", sColumnas, strWhere, "Descripcion", 0)
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = RespuestaWS.DS.Tables("TDeptos").DefaultView
                ' Binding resets the selection to the first department, which the driver and
                ' vehicle queries below then use.
                CNumDepto.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=1009&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
        End If
        ' Termino_Proceso: Cargar Departamentos

        ' Inicio_Proceso: Cargar Conductores
        Try
            ' If the list is empty, SelectedItem is Nothing, the access throws, and the Catch
            ' redirects.
            strSQL = "Select NumConductor, SobreNombre From TConductores Where NumEmpresa in (" & NumEmpresa.ToString() & ",0) and NumDepto in (" & CNumDepto.SelectedItem.Value.ToString() & ",0) Order By SobreNombre"
            ' The 0 in each IN list also brings rows with company 0 or department 0. Company 15
            ' with department 4 gives "NumEmpresa in (15,0) and NumDepto in (4,0)".
            strWhere = "NumEmpresa in (" & NumEmpresa.ToString() & ",0) and NumDepto in (" & CNumDepto.SelectedItem.Value.ToString() & ",0)"
            RespuestaWS = WSDatosBasicos.DatosBasicos("TConductores", sColumnas, strWhere, "SobreNombre", 0)
            CNumConductor.DataTextField = "SobreNombre"
            CNumConductor.DataValueField = "NumConductor"
            CNumConductor.DataSource = RespuestaWS.DS.Tables("TConductores").DefaultView
            CNumConductor.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Termino_Proceso: Cargar Conductores

        ' Inicio_Proceso: Cargar Vehiculos
        Try
            strSQL = "Select NumVehiculo, Placas From TVehiculos Where NumEmpresa in (" & NumEmpresa.ToString() & ",0) and NumDepto in (" & CNumDepto.SelectedItem.Value.ToString() & ",0) Order By Placas"
            ' Uses the same company and department filter as the drivers, ordered by plate.
            strWhere = "NumEmpresa in (" & NumEmpresa.ToString() & ",0) and NumDepto in (" & CNumDepto.SelectedItem.Value.ToString() & ",0) "
            RespuestaWS = WSDatosBasicos.DatosBasicos("TVehiculos", sColumnas, strWhere, "Placas", 0)
            CNumVehiculo.DataTextField = "Placas"
            CNumVehiculo.DataValueField = "NumVehiculo"
            CNumVehiculo.DataSource = RespuestaWS.DS.Tables("TVehiculos").DefaultView
            CNumVehiculo.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Termino_Proceso: Cargar Vehiculos

        RespuestaWS = Nothing
        WSDatosBasicos = Nothing
    End Sub

    ''' <summary>
    ''' The clicked row's cell text is converted to Int32 for the call.
    ''' </summary>
    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        CargarDeptosCondVehi(e.Item.Cells(0).Text)
        ' This is a text comparison, so "15" > "0" holds because '1' sorts after '0'.
        If e.Item.Cells(0).Text > "0" Then
            CNumEmpresa.Text = e.Item.Cells(0).Text
            LRazonSocial.Text = e.Item.Cells(3).Text
            LSiglas.Text = e.Item.Cells(2).Text
            LEstadoOperEmp.Text = e.Item.Cells(7).Text
        End If
    End Sub

    ''' <summary>
    ''' Builds the sale from the form, sends it to the center's import service, and returns the
    ''' folio. On a service error it returns -1 and leaves the service message in LUltimoMovimiento
    ''' for BtnAceptar_Click to show.
    ''' </summary>
    Protected Function IngresarVentaWS() As Int32
        Dim NumEs As Int32 = CNumES.Text
        Dim Empresa As String = LSiglas.Text
        Dim NumDepto As Int32 = CNumDepto.SelectedItem.Value
        Dim NumConductor As Int32 = CNumConductor.SelectedItem.Value
        Dim NumVehiculo As Int32 = CNumVehiculo.SelectedItem.Value
        Dim IdSesion As String = Session("idenvalidar")

        ' CDate parses the joined string with the current culture. CFecha plus "09:30" from CHora
        ' "0930" gives the timestamp.
        Dim Fecha As Date = CDate(CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2))
        Dim Descripcion As String = CDescripcion.Text
        Dim Monto As Decimal = CMonto.Text
        Dim Producto As String = LCodigoProducto.Text
        Dim Precio As Decimal = LPrecio.Text
        Dim Volumen As Decimal
        Dim FolioCR As Int32
        ' For products 1, 2 and 3, CMonto is money and volume is money divided by price, so 500 /
        ' 20.00 = 25. For other products CMonto is a quantity and the amount is quantity times
        ' price, so 3 × 45.50 = 136.50. A price of 0 makes the Decimal division throw
        ' DivideByZeroException.
        If CProducto.SelectedItem.Value = 1 Or CProducto.SelectedItem.Value = 2 Or CProducto.SelectedItem.Value = 3 Then
            Volumen = (Monto / Precio)
        Else
            Volumen = CMonto.Text
            Monto = Volumen * LPrecio.Text
        End If
        Dim Hora As String = Now.ToShortTimeString()
        ' The current short time is sent twice: once as Hora and once encrypted behind the "IMP"
        ' prefix as Verificacion.
        Dim Verificacion As String = privivan.encripta.encriptar("IMP" & Hora)

        Dim WSImportacion As New WS_ImportacionMovimientos
        WSImportacion.Url = "http://" & CIPCentro.Text.Trim() & "/centro/ws/ws_importacionmovimientos.asmx"
        Dim RespuestaWS As RespuestaWS_Int

        RespuestaWS = WSImportacion.ImportarVenta(NumEs, 0, Empresa, NumDepto, NumConductor, NumVehiculo, IdSesion, Fecha, Descripcion, Producto, Volumen, Precio, Monto, Hora, Verificacion)

        ' NumError 0 means success, and Int then carries the folio.
        If RespuestaWS.NumError = 0 Then
            FolioCR = RespuestaWS.Int
        Else
            LUltimoMovimiento.Text = RespuestaWS.Respuesta
            FolioCR = -1
        End If

        Return FolioCR
    End Function

#End Region

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' Reloads only drivers and vehicles for the new department. The company number text is
    ''' converted to Int32.
    ''' </summary>
    Private Sub CNumDepto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumDepto.SelectedIndexChanged
        CargarDeptosCondVehi(CNumEmpresa.Text, True)
    End Sub

    ''' <summary>
    ''' The remote import runs first. Only when it returns a folio above 0 is the sale recorded
    ''' locally in one transaction: VentaManual, reading the new identity, updating TMovs with
    ''' folio, price and volume, optional receipt windows, an optional pending print row, and then
    ''' commit. After that the grid is refreshed, date and time are remembered, inputs are cleared
    ''' and the panels hidden.
    ''' </summary>
    Protected Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim NumMov As Int32
        ' Copies the selected department, driver and vehicle values into text controls before the
        ' service call.
        NumDepto.Text = CNumDepto.SelectedItem.Value
        NumConductor.Text = CNumConductor.SelectedItem.Value
        NumVehiculo.Text = CNumVehiculo.SelectedItem.Value
        Dim Fecha As String

        ' The remote import is outside the local transaction, so a rollback below leaves the
        ' remote sale in place.
        Dim FolioCR As Int32 = IngresarVentaWS()
        If FolioCR > 0 Then
            ' Inicio_Proceso: Dar de Alta en la BD
            Dim Producto As String
            Dim ClaveCadena As String

            Dim SQLConn As SqlConnection = Nothing
            Dim SQLCmd As New SqlCommand
            Dim sSQL As String = ""
            Dim SQLTran As SqlTransaction = Nothing
            Dim SQLdr As SqlDataReader = Nothing
            Dim strCon As String = Application("Conexion")
            Try
                SQLConn = New SqlConnection(strCon)
                SQLConn.Open()
                SQLTran = SQLConn.BeginTransaction
                SQLCmd.Connection = SQLConn
                SQLCmd.Transaction = SQLTran
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Fecha = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)
            Dim Monto As Decimal = CMonto.Text
            Producto = LCodigoProducto.Text
            Dim Volumen As Decimal
            ' This uses the same product rule as IngresarVentaWS, so local and remote amounts
            ' agree. ClaveCadena is one of two fixed literals appended as VentaManual's last
            ' argument.
            If CProducto.SelectedItem.Value = 1 Or CProducto.SelectedItem.Value = 2 Or CProducto.SelectedItem.Value = 3 Then 'cuando son productos que se ceden en selvoto a terceros ejem.. Sistema de Credito
                Volumen = (Monto / LPrecio.Text)
                ClaveCadena = "10"
            Else
                ' 20090722 facturadora se pedira por separado para CV manual
                Volumen = Monto
                Monto = Volumen * CDec(LPrecio.Text)
                ClaveCadena = "20" ' Facturadora Manual
            End If

            Try
                ' Set DateFormat dmy makes SQL Server read the @Fecha string as day-month-year, so
                ' CFecha must be in that order.
                sSQL = "Set DateFormat dmy Exec VentaManual @NumES, @NumEmpresaCentro, @NumDeptoCentro, 0, 0, @NumUsuario, @Fecha, @Monto, @Descripcion, @ProductoSelvoto, " & ClaveCadena
                SQLCmd.CommandTimeout = Variables.TimeOutCommand
                SQLCmd.CommandText = sSQL
                SQLCmd.Parameters.AddWithValue("@NumES", CNumES.Text)
                SQLCmd.Parameters.AddWithValue("@NumEmpresaCentro", CNumEmpresaCentro.Text)
                SQLCmd.Parameters.AddWithValue("@NumDeptoCentro", CNumDeptoCentro.Text)
                SQLCmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                SQLCmd.Parameters.AddWithValue("@Monto", Monto)
                SQLCmd.Parameters.AddWithValue("@ProductoSelvoto", CProductoSelvoto.Text)
                SQLCmd.Parameters.AddWithValue("@Fecha", Fecha)
                SQLCmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text.Trim())
                SQLCmd.ExecuteNonQuery()
                ' The same SqlCommand is reused for every statement, so parameters are cleared
                ' after each one. Otherwise the next AddWithValue would repeat a name.
                SQLCmd.Parameters.Clear()
            Catch
                SQLTran.Rollback()
                SQLConn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=923&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
            End Try

            Try
                ' On this connection and transaction, @@IDENTITY returns the last identity value
                ' generated in the session. That value is taken as the TMovs number created by
                ' VentaManual.
                sSQL = "Select @@IDENTITY as ident"
                SQLCmd.CommandTimeout = Variables.TimeOutCommand
                SQLCmd.CommandText = sSQL
                SQLdr = SQLCmd.ExecuteReader()
                SQLdr.Read()
                NumMov = Trim(SQLdr("ident"))
                SQLdr.Close()

                ' FolioCR and NumMov are integers, so only digits are concatenated. Price and
                ' volume go in as parameters.
                sSQL = "Update TMovs Set FolioCR = " & FolioCR.ToString() & ", Precio = @Precio, Volumen = @Volumen Where NumMov = " & NumMov.ToString()
                SQLCmd.CommandTimeout = Variables.TimeOutCommand
                SQLCmd.CommandText = sSQL
                SQLCmd.Parameters.AddWithValue("@Precio", LPrecio.Text)
                SQLCmd.Parameters.AddWithValue("@Volumen", Volumen)
                SQLCmd.ExecuteNonQuery()
                SQLCmd.Parameters.Clear()

                'Si la Impresion esta Activa
                If ChkImprimir.Checked Then
                    ' Each checked box writes its own window.open script, so the page receipt and
                    ' the ticket can both open.
                    Response.Write("<script>window.open('/privivan/comunes/comprobante_cargo_abono.aspx?NumMov=" & NumMov.ToString() & "','ComprobantePC','resizable=no,width=1023,height=690,left=0,top=0');</script>")
                End If
                If ChkTicket.Checked Then
                    Response.Write("<script>window.open('/privivan/comunes/comprobante_cargo_abono_ticket.aspx?NumMov=" & NumMov.ToString() & "','ComprobanteTicket','resizable=no,width=1023,height=690,left=0,top=0');</script>")
                End If
                'Comprueba si pide de Ticket Intermedio
                If ChkTicket2.Checked Then
                    ' Queues a pending print on the station's NumImpAutoServicio printer, taking
                    ' CMonto.Text as typed.
                    sSQL = "Declare @NumImpresora int Select @NumImpresora = NumImpAutoServicio From TEstaciones Where NumEs > 0 Insert Into TImpresionesPend (NumEs, NumMov, NumImpresora, Monto) Values (@NumESImp, " & NumMov.ToString() & ", @NumImpresora, @MontoImp)"
                    SQLCmd.CommandTimeout = Variables.TimeOutCommand
                    SQLCmd.CommandText = sSQL
                    SQLCmd.Parameters.AddWithValue("@NumESImp", CNumES.Text)
                    SQLCmd.Parameters.AddWithValue("@MontoImp", CMonto.Text)
                    SQLCmd.ExecuteNonQuery()
                    SQLCmd.Parameters.Clear()
                End If
            Catch
                SQLTran.Rollback()
                SQLConn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & Session("adaptador") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' A failed commit is rolled back and redirected. The Finally closes the connection
                ' in both cases.
                SQLTran.Commit()
            Catch
                SQLTran.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=501&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
            Finally
                SQLConn.Close()
                SQLConn = Nothing
            End Try
            ' Termino_Proceso: Dar de Alta en la BD

            DoDataBind()

            ' The summary is kept in session and shown in LUltimoMovimiento.
            Session("UltimoMovimiento") = "Venta Manual: " & LRazonSocial.Text & ", Monto:" & CMonto.Text & ", Numero de Movimiento:" & NumMov.ToString() & ", FolioCR:" & FolioCR.ToString()
            LUltimoMovimiento.Text = Session("UltimoMovimiento")

            ' Page_Load reads these on the next first load to keep the same date and time.
            Session("FechaFacturacion") = CFecha.Value
            Session("HoraFacturacion") = CHora.Text

            CMonto.Text = ""
            CDescripcion.Text = ""

            'Oculta Paneles 
            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            ' Setting Avance to 1 makes the next load put focus on CFolio.
            Avance.Value = "1"

        Else
            ' Reached when the folio is not above 0. The text comes from the service response
            ' stored by IngresarVentaWS.
            lblMensaje.Text = "ERROR EN WEB SERVIVE: " & LUltimoMovimiento.Text
        End If
    End Sub

    Protected Sub CProducto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CProducto.SelectedIndexChanged
        CambioProducto()
    End Sub

    ''' <summary>
    ''' Splits the selected product text into name and price, stores the price and the service's
    ''' product code, then looks up the local product by name. The local code goes to
    ''' CProductoSelvoto for VentaManual, and BtnAceptar is enabled only when that lookup succeeds.
    ''' </summary>
    Protected Sub CambioProducto()
        lblMensaje.Text = ""
        Dim ProductoSelvoto As String = CProducto.SelectedItem.Text.Trim().ToUpper()
        Dim PrecioSelvoto As String = CProducto.SelectedItem.Text.Trim().ToUpper()

        ' "DIESEL ($20.10)" gives the name "DIESEL " with its trailing space removed at the
        ' lookup, and the price "20.10" after the replaces. Text without "(" makes IndexOf return
        ' -1, and Substring then throws.
        ProductoSelvoto = ProductoSelvoto.Substring(0, ProductoSelvoto.IndexOf("("))
        PrecioSelvoto = PrecioSelvoto.Replace(ProductoSelvoto, "").Replace("(", "").Replace(")", "").Replace("$", "")

        LPrecio.Text = PrecioSelvoto
        LCodigoProducto.Text = CProducto.SelectedItem.Value

        Dim objSQLConn As SqlConnection = Nothing
        Dim objSQLCmd As New SqlCommand
        Dim objSQLdr As SqlDataReader = Nothing

        Dim sSQL As String
        Dim strCon As String = Application("Conexion")
        sSQL = ""

        Try
            objSQLConn = New SqlConnection(strCon)
            objSQLConn.Open()
            objSQLCmd.Connection = objSQLConn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' The match is on the trimmed, uppercased name, because the service's product code and
            ' the local one are kept separately.
            sSQL = "Select Producto, Descripcion, PrecioFact From TProductos Where LTrim(RTrim(UPPER(Descripcion))) = @Descripcion"
            objSQLCmd.CommandTimeout = Variables.TimeOutCommand
            objSQLCmd.CommandText = sSQL
            objSQLCmd.Parameters.AddWithValue("@Descripcion", ProductoSelvoto.Trim())
            objSQLdr = objSQLCmd.ExecuteReader()

            If objSQLdr.Read Then
                BtnAceptar.Enabled = True
                CProductoSelvoto.Text = objSQLdr("Producto")
                ' Both prices are rounded to two decimals, so 20.10 against 20.15 shows the
                ' warning. A mismatch only warns and leaves BtnAceptar enabled.
                If System.Math.Round(CDbl(objSQLdr("PrecioFact")), 2) <> System.Math.Round(CDbl(PrecioSelvoto), 2) Then
                    lblMensaje.Text = "EL PRECIO EN SELVOTO ES " & FormatCurrency(objSQLdr("PrecioFact"), 2) & ", EL PRECIO EN CENTRO SELVOTO ES " & FormatCurrency(PrecioSelvoto, 2) & "<B> ¿DESEA CONTINUAR?</B>"
                End If
            Else
                ' With no local product of that name, the sale cannot be submitted until another
                ' product is chosen.
                BtnAceptar.Enabled = False
                lblMensaje.Text = "EL PRODUCTO " & ProductoSelvoto & " NO SE ENCUENTRA EN LA BASE DE DATOS SELVOTO"
            End If
            objSQLdr.Close()
        Catch
            objSQLConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try
        objSQLConn.Close()
        objSQLConn = Nothing
    End Sub
End Class
