Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Drawing
Imports BunnyBear
Partial Public Class pagos_facturas
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs on the Init event, before Page_Load, and only forwards to InitializeComponent, which is
    ''' empty.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. It refreshes the identifier kept in Session,
    ''' checks the user's privilege and, on the first request only, sets the date and time fields,
    ''' the date validators, the key handlers and the workstation number. Response.Redirect ends the
    ''' request, so each later step can assume the earlier ones went through.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmdTmp As SqlCommand '///Para usos multiples temporales
        Dim MConn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim strsql, strConn As String

        Try
            ' CadenaLID comes from the client's remote address. The validation identifier is
            ' rebuilt from the stored value and the idenvalidar2 request field, then copied into
            ' the idenvalidar control so the next postback sends it back.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100" + "&error=" + Err.Description)
        End Try

        Try
            ' The session id is also used as the adaptador value, which later serves as the key
            ' for finding this workstation in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100" + "&error=" + Err.Description)
        End Try

        '***************************Checar si puede usar este formfrature**************************************
        Dim Permiso As New ClassSelvoto
        ' Permiso returns a status for privilege 87. 0 goes to the error page with the database
        ' and server names. -1 and 2 go back to the operations menu with three messages left in
        ' Session. 1 loads the user's nickname and number. Any other value matches no case, so
        ' loading simply continues.
        Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 87)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
            Case -1 'El usuario no tiene privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Aplicar Pagos"
                Session("mensaje3") = "Opcion: Aplicar Pagos"
                Response.Redirect("/privivan/selvoto_operacion.asp?mensaje=1")
            Case 1 'Usuario con privilegios
                LUsuario.Text = Permiso.SobreNombre
                ' CNumUsuario feeds @NumUsuario in PagarFactura, AplicarPagoCuenta and the
                ' TBitacora insert, so it must be set on every request before a payment is posted.
                CNumUsuario.Text = Permiso.NumUsuario
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.asp?mensaje=1")
        End Select
        '******************************************************************************************************

        If Not Page.IsPostBack Then
            ' Hiding each pay button on click keeps the user from sending the same payment a
            ' second time while the postback is running.
            BtnPagarEstasFacturas.Attributes.Add("onclick", "this.style.display = 'none';")
            BtnAceptar.Attributes.Add("onclick", "this.style.display = 'none';")
            ' A date and time saved by an earlier payment are reused, so consecutive payments keep
            ' the same posting moment. Otherwise the current date and a time formatted by
            ' Fechas.Hora4 are used. Both the single-invoice form and the by-amount form get the
            ' same values.
            If Session("FechaFacturacion") <> "" Then
                CFecha.Value = Session("FechaFacturacion")
                CHora.Text = Session("HoraFacturacion")
                CFecha2.Value = Session("FechaFacturacion")
                CHora2.Text = Session("HoraFacturacion")
            Else
                CFecha.Value = FormatDateTime(Now(), vbShortDate)
                CHora.Text = Fechas.Hora4(FormatDateTime(Now(), vbShortTime))

                CFecha2.Value = FormatDateTime(Now(), vbShortDate)
                CHora2.Text = Fechas.Hora4(FormatDateTime(Now(), vbShortTime))
            End If
            ' The validators compare against today and the same day one month earlier. DateAdd
            ' clamps to the month's end, so from the 31st the earlier value is the last day of the
            ' shorter month. Both forms get identical bounds.
            REFechaCaducidadMayor.ValueToCompare = FormatDateTime(Now(), vbShortDate)
            REFechaCaducidadMenor.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now()), vbShortDate)
            REFechaCaducidadMayor2.ValueToCompare = FormatDateTime(Now(), vbShortDate)
            REFechaCaducidadMenor2.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now()), vbShortDate)

            ' A key press in each search box passes the matching button id to submitbuscar. Three
            ' of the boxes also set the form's Avance field to 1.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")
            CDescripcion.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")
            Javascript.SetFocusControl("CBusqueda", Page)
            CNumFacturaBuscar.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarFactura');document.forma.Avance.value=1")
            CMonto.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarPorMonto');document.forma.Avance.value=1")

            '///Obtener el Numero de Estacion de Trabajo
            cmdTmp = New SqlCommand
            ' The workstation is looked up by the adaptador value. If no row matches, Dr.Read
            ' returns False and reading NumEs throws, so the Catch sends the user to register a
            ' workstation. CNumEs later feeds @NumEs in PagarFactura.
            strConn = Application("Conexion")
            strsql = ""
            Try
                MConn = New SqlConnection(strConn)
                MConn.Open()
                cmdTmp.Connection = MConn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
            End Try

            Try
                strsql = "Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador"
                cmdTmp.Parameters.AddWithValue("@Identificador", CStr(Session("adaptador")))
                cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                cmdTmp.CommandText = strsql
                Dr = cmdTmp.ExecuteReader
                Dr.Read()
                CNumEs.Text = Dr("NumEs")
                Dr.Close()
            Catch
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            End Try
        End If
    End Sub
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        'Buscar Empresas
        BuscarEmpresas()
    End Sub
    ''' <summary>
    ''' Hides every detail panel so nothing from an earlier company stays on screen. It then stores
    ''' the search text in Session, because DoDataBind reads the term from there, not from the text
    ''' box.
    ''' </summary>
    Protected Sub BuscarEmpresas()
        'Limpiar Formulario
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
        PanelPago.Visible = False
        'Copiar las Variables de Busqueda a Session para poder dejarlo abierto si se encontraron 2 o mas empresas
        Session("CBusqueda") = CBusqueda.Text
        DoDataBind()
    End Sub
    ''' <summary>
    ''' Fills the company grid with at most three matches and picks the next step by how many were
    ''' found. None shows an alert. Exactly one is selected at once and its open invoices are
    ''' loaded. Two or three leave the list visible so DatosEmpresa_ItemCommand can take the user's
    ''' pick.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim MConn As SqlConnection = Nothing
        Dim MDaCliente As SqlDataAdapter = Nothing
        Dim MDsCliente As DataSet
        Dim strsql, strConn As String

        'Establecer conexion y llenado del DataSet
        strConn = Application("Conexion")
        strsql = ""
        Try
            MConn = New SqlConnection(strConn)
            MConn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
        End Try

        'Armar consulta
        Try
            'Se pueden desplegar las Empresas Prepagadas y Postpagas
            strsql = "Select Top 3 NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper " &
                "From TEmpresas Where TipoEmpresa in (2) and NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and " &
                "(RazonSocial Like @Busqueda or Siglas Like @Busqueda or RFC Like @Busqueda) " &
                "Order By RazonSocial"
            MDaCliente = New SqlDataAdapter(strsql, MConn)
            MDaCliente.SelectCommand.Parameters.AddWithValue("@Busqueda", "%" & Session("CBusqueda") & "%")
            MDsCliente = New DataSet()
            MDaCliente.Fill(MDsCliente, "TEmpresas")
            DatosEmpresa.DataSource = MDsCliente.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
            ' Each row is colored by its second cell: 0 gives white on red, 2 gives red on white,
            ' and any other value keeps the grid's default look.
            For i As Integer = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = Color.Red
                    DatosEmpresa.Items(i).ForeColor = Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(i).BackColor = Color.White
                    DatosEmpresa.Items(i).ForeColor = Color.Red
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1" + "&error=" + Err.Description + "&sql=" + strsql)
        End Try

        ' When there is one match, its cells are read by position: cell 0 is the company number, 2
        ' the acronym and 3 the legal name. DatosEmpresa_ItemCommand reads the same positions, so
        ' reordering the grid's columns affects both.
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
            ' Page index 0 with Band False makes DoDataBindFacturas reset paging and list all open
            ' invoices of the company.
            DoDataBindFacturas(CNumEmpresa.Text, 0, False)
        Else
            PanelEmpresas.Visible = True
        End If

        MConn.Close()
        MConn = Nothing
    End Sub
    ''' <summary>
    ''' Fires for a command in any company row. The test compares text, not numbers, using an
    ''' ordinal comparison: "5" and "10" both pass, while "0", an empty cell and "-1" fail, since
    ''' '-' sorts before '0'. It then repeats the single-match branch of DoDataBind and also hides
    ''' the payment panel.
    ''' </summary>
    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        If e.Item.Cells(0).Text > "0" Then
            PanelResultadosFacturas.Visible = False
            PanelResultadosMonto.Visible = False
            CNumEmpresa.Text = e.Item.Cells(0).Text
            LRazonSocial.Text = e.Item.Cells(3).Text
            LSiglas.Text = e.Item.Cells(2).Text
            PanelEmpresas.Visible = False
            PanelPago.Visible = False
            PanelEmpresa.Visible = True
            PanelMovimiento.Visible = True
            DoDataBindFacturas(CNumEmpresa.Text, 0, False)
        End If
    End Sub
    ''' <summary>
    ''' Posts one invoice chosen through DatosFacturas_ItemCommand. It uses the amount in
    ''' LMontoPagar and the date joined with a time formatted by Fechas.Hora5. The text values are
    ''' converted implicitly to PagarFactura's Integer and Double parameters. Afterward it records a
    ''' summary, remembers the date and time for the next payment, and clears the form.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        PagarFactura(CNumFactura.Text, CNumSerie.Text, LMontoPagar.Text, CFecha.Value & " " & Fechas.Hora5(CHora.Text), CDescripcion.Text)
        Session("UltimoMovimiento") = "Pago Factura: " & LNumFactura.Text & ", Monto:" & LMontoPagar.Text
        LUltimoMovimiento.Text = Session("UltimoMovimiento")
        'Guardar la Fecha para el Siguiente Proceso
        Session("FechaFacturacion") = CFecha.Value
        Session("HoraFacturacion") = CHora.Text
        'Limpiar Formulario
        CBusqueda.Text = ""
        CMonto.Text = ""
        CDescripcion.Text = ""
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
    End Sub
    ''' <summary>
    ''' Posts one invoice payment and its log row inside one transaction: the PagoFactura procedure
    ''' first, then the TBitacora insert, then Commit. A failure in either statement redirects
    ''' before Commit is reached. Each call opens its own connection and transaction, so when
    ''' BtnPagarEstasFacturas pays several invoices, each one commits separately.
    ''' </summary>
    Protected Sub PagarFactura(ByVal NumFactura As Integer, ByVal NumSerie As Integer, ByVal MontoAPagar As Double, ByVal Fecha As String, ByVal Descripcion As String)
        Dim MConn As SqlConnection = Nothing
        Dim cmdTmp As New SqlCommand 'Para uso Multiples temporales
        Dim strsql, strConn As String
        Dim Trans As SqlTransaction = Nothing
        Dim Dr As SqlDataReader = Nothing 'Para uso de DataReader cuando se ejecute

        'Establecer conexion y una transaccion
        strsql = ""
        strConn = Application("Conexion")
        Try
            MConn = New SqlConnection(strConn)
            MConn.Open()
            Trans = MConn.BeginTransaction()
            cmdTmp.Connection = MConn
            cmdTmp.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
        End Try

        Try
            ' Set Dateformat dmy makes the server read the @Fecha text as day, month, year for
            ' this batch. The description is cut to its first 30 characters. CNumEs and
            ' CNumUsuario come from Page_Load as text.
            strsql = "Set Dateformat dmy " &
                "Exec PagoFactura @NumEs, @NumUsuario, @NumSerie, @NumFactura, @MontoAPagar, @Descripcion, @Fecha"
            cmdTmp.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmdTmp.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmdTmp.Parameters.AddWithValue("@NumSerie", NumSerie)
            cmdTmp.Parameters.AddWithValue("@NumFactura", NumFactura)
            cmdTmp.Parameters.AddWithValue("@MontoAPagar", MontoAPagar)
            cmdTmp.Parameters.AddWithValue("@Descripcion", Left(Descripcion, 30))
            cmdTmp.Parameters.AddWithValue("@Fecha", Fecha)
            cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdTmp.CommandText = strsql
            cmdTmp.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + Err.Description + "&sql=" + strsql)
        End Try

        Try
            ' The invoice number is joined into both the value list and the log text, so invoice
            ' 123 logs "Pago Factura: 123". The user and company go in as parameters. Clearing
            ' first is required, because adding @NumUsuario again to the previous seven parameters
            ' would leave two with the same name.
            strsql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumFactura, Descripcion) Values (@NumUsuario, @NumEmpresa," & NumFactura.ToString & ",'Pago Factura: " & NumFactura.ToString & "')"
            cmdTmp.Parameters.Clear()
            cmdTmp.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmdTmp.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdTmp.CommandText = strsql
            cmdTmp.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118" + "&ref=Pago a Factura: " + LNumFactura.Text + "&error=" + Err.Description + "&sql=" + strsql)
        End Try

        Try
            ' Commit is the only step paired with Rollback. If Commit fails, a rollback is tried
            ' before the redirect, and the Finally closes the connection either way.
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=501" + "&error=" + Err.Description + "&sql=" + strsql)
        Finally
            MConn.Close()
            MConn = Nothing
        End Try
    End Sub

    Protected Function AplicarPagoCuenta(ByVal Monto As Double) As Integer
        Dim MConn As SqlConnection = Nothing
        Dim cmdTmp As New SqlCommand 'Para uso Multiples temporales
        Dim strsql, strConn, Fecha As String
        Dim NumEs, NumMov As Integer
        Dim Dr As SqlDataReader = Nothing 'Para uso de DataReader cuando se ejecute

        '//Aplicando Pago a la Cuenta en Caso de Sobrepago
        'Establecer conexion
        strsql = ""
        strConn = Application("Conexion")
        Try
            MConn = New SqlConnection(strConn)
            MConn.Open()
            cmdTmp.Connection = MConn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '///Obtener el numero de la Estacion
        Try
            ' The station number here is the first row TEstaciones returns with NumEs above zero,
            ' not CNumEs as used by PagarFactura. If there is no such row, Read returns False and
            ' reading NumEs throws into the Catch.
            strsql = "Select NumEs From TEstaciones Where NumEs > 0"
            cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdTmp.CommandText = strsql
            Dr = cmdTmp.ExecuteReader
            Dr.Read()
            NumEs = Trim(Dr("NumEs"))
            Dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19" + "&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The time is cut by position, taking the first two and last two characters of CHora2.
        ' Both "0930" and "09:30" become "09:30".
        Fecha = CFecha2.Value & " " & Left(CHora2.Text, 2) & ":" & Right(CHora2.Text, 2)

        Try
            ' NumEs is joined in as a number, the movement text is fixed to 'DIF. PAGO MULTIPLE',
            ' and the rest go as parameters. Dateformat dmy applies to @Fecha as it does in
            ' PagarFactura.
            strsql = "Set DateFormat dmy Exec PagoCuenta " & NumEs.ToString & ", @NumEmpresa, @NumUsuario, @Monto, 'DIF. PAGO MULTIPLE', @Fecha"
            cmdTmp.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmdTmp.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmdTmp.Parameters.AddWithValue("@Monto", Monto)
            cmdTmp.Parameters.AddWithValue("@Fecha", Fecha)
            cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdTmp.CommandText = strsql
            cmdTmp.ExecuteNonQuery()
            '//Obteniendo la Ultima Factura Ligada
            cmdTmp.Parameters.Clear()
            cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ' The identity query runs on the same open connection right after PagoCuenta, with its
            ' parameters cleared, so it reports what that call generated.
            cmdTmp.CommandText = "Select @@IDENTITY as ident"
            Dr = cmdTmp.ExecuteReader
            Dr.Read()
            NumMov = Dr("ident")
            Dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=129" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        End Try

        MConn.Close()
        MConn = Nothing
        '//Termina Aplicación de Pago Cuenta
        Return NumMov
    End Function

    ''' <summary>
    ''' An empty box lists all open invoices of the selected company. Otherwise the text is
    ''' converted to the Integer parameter, so it must be numeric, and entering 0 lists everything
    ''' just as an empty box does.
    ''' </summary>
    Private Sub BtnBuscarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFactura.Click
        PanelPago.Visible = False
        PanelResultadosFacturas.Visible = True
        PanelResultadosMonto.Visible = False
        If CNumFacturaBuscar.Text.Trim = "" Then
            DoDataBindFacturas(CNumEmpresa.Text, 0, False)
        Else
            DoDataBindFacturas(CNumEmpresa.Text, CNumFacturaBuscar.Text, False)
        End If
    End Sub
    ''' <summary>
    ''' Binds the company's invoices that are not cancelled and owe more than 1, oldest first. It
    ''' lists all of them, or one invoice number when NumFactura is above zero. Band True keeps the
    ''' page index stored in Session, and only DatosFacturas_PageIndexChanged passes it; every other
    ''' caller starts at page 0.
    ''' </summary>
    Protected Sub DoDataBindFacturas(ByVal NumEmpresa As Integer, ByVal NumFactura As Integer, ByVal Band As Boolean)
        'Se puso Condicion para aplicacion de Pagos. El Monto no debe de exceder el del Adeudo+1.00
        Dim MConn As SqlConnection = Nothing
        Dim MDaCliente As SqlDataAdapter = Nothing
        Dim MDsCliente As System.Data.DataSet
        Dim strsql, strConn As String

        ' The stored index is also reset when it is missing or not numeric.
        If Not IsNumeric(Session("CurrentPageIndex")) Or Not Band Then
            Session("CurrentPageIndex") = 0
        End If

        DatosFacturas.CurrentPageIndex = Session("CurrentPageIndex")

        PanelResultadosFacturas.Visible = True

        'Establecer conexion y llenado del DataSet
        strsql = ""
        strConn = Application("Conexion")
        Try
            MConn = New SqlConnection(strConn)
            MConn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
        End Try

        Try
            ' The two queries differ only in the NumFactura filter, and both numbers are joined in
            ' from Integer parameters. Monto > MontoPagado + 1 drops invoices owing 1 or less:
            ' Monto 100 with 99.50 paid is left out, while 98.90 paid stays. Factura joins the
            ' series description and the number, so series A with 15 shows "A15".
            If NumFactura > 0 Then
                strsql = "Set DateFormat dmy " &
                    "Select NumFactura, TFacturas.NumSerie, Monto, Adeudo = Monto-MontoPagado,  Factura = LTrim(RTrim(TSeriesFact.Descripcion)) + LTrim(RTrim(Str(NumFactura))) COLLATE Modern_Spanish_CI_AI, FechaEmision = Convert(Char(10), Fecha_Emision, 21), TTFactura.Descripcion " &
                    "From TFacturas, TSeriesFact, TTFactura " &
                    "Where 	TFacturas.NumSerie = TSeriesFact.NumSerie and " &
                    "TTFactura.TipoFactura = TFacturas.TipoFactura and " &
                    "NumEmpresa = " & NumEmpresa.ToString & " and " &
                    "NumFactura = " & NumFactura.ToString & " and " &
                    "Cancelada = 0 and " &
                    "Monto > MontoPagado + 1 " &
                    "Order By Fecha_Emision"
            Else
                strsql = "Set DateFormat dmy " &
                    "Select NumFactura, TFacturas.NumSerie, Monto, Adeudo = Monto-MontoPagado,  Factura = LTrim(RTrim(TSeriesFact.Descripcion)) + LTrim(RTrim(Str(NumFactura))) COLLATE Modern_Spanish_CI_AI, FechaEmision = Convert(Char(10), Fecha_Emision, 21), TTFactura.Descripcion " &
                    "From TFacturas, TSeriesFact, TTFactura " &
                    "Where 	TFacturas.NumSerie = TSeriesFact.NumSerie and " &
                    "TTFactura.TipoFactura = TFacturas.TipoFactura and " &
                    "NumEmpresa = " & NumEmpresa.ToString & " and " &
                    "Cancelada = 0 and " &
                    "Monto > MontoPagado + 1 " &
                    "Order By Fecha_Emision"
            End If
            MDaCliente = New SqlDataAdapter(strsql, MConn)
            MDsCliente = New System.Data.DataSet()
            MDaCliente.Fill(MDsCliente, "TFacturas")
            DatosFacturas.DataSource = MDsCliente.Tables("TFacturas").DefaultView
            ' If the stored page is past the last page of the new result, for example page 3 when
            ' one page remains, DataBind throws. The inner Catch then resets both indexes to 0 and
            ' binds again.
            Try
                DatosFacturas.DataBind()
            Catch
                DatosFacturas.CurrentPageIndex = 0
                Session("CurrentPageIndex") = 0
                DatosFacturas.DataBind()
            End Try
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        Finally
            MConn.Close()
            MConn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Lists up to 20 of the company's oldest open invoices and spreads the amount in CMonto over
    ''' them in that order. Each invoice that receives money is checked, and its share is written in
    ''' the eighth cell. The total goes to LTotalAPagar. Any part of CMontoAUX left unused is
    ''' announced as an account payment, which BtnPagarEstasFacturas later posts.
    ''' </summary>
    Protected Sub DoDataBindFacturasPorMonto(ByVal NumEmpresa As Integer)
        'Se puso Condicion para aplicacion de Pagos. El Monto no debe de exceder el del Adeudo+1.00
        Dim MConn As SqlConnection = Nothing
        Dim cmdTmp As New SqlCommand 'Para uso Multiples temporales
        Dim strsql, strConn As String
        Dim i, NumFactura As Integer
        Dim SumaPagos, MontoRestante, MontoSuma As Double
        Dim Dr As SqlDataReader = Nothing 'Para uso de DataReader cuando se ejecute

        PanelResultadosMonto.Visible = True
        'Establecer conexion y llenado del DataSet
        strsql = ""
        strConn = Application("Conexion")
        MontoRestante = CMonto.Text
        Try
            MConn = New SqlConnection(strConn)
            MConn.Open()
            cmdTmp.Connection = MConn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
        End Try

        Try
            strsql = "Select Top 20 " &
                "NumFactura, " &
                "NumSerie = TFacturas.NumSerie, " &
                "Monto, " &
                "Adeudo = Monto-MontoPagado,  " &
                "Factura = LTrim(RTrim(TSeriesFact.Descripcion)) + LTrim(RTrim(Str(NumFactura))) COLLATE Modern_Spanish_CI_AI, " &
                "FechaEmision = Convert(Char(10), Fecha_Emision, 21), " &
                "TTFactura.Descripcion, " &
                "MontoAPagar=0 " &
                "From TFacturas, TSeriesFact, TTFactura " &
                "Where 	TFacturas.NumSerie = TSeriesFact.NumSerie and " &
                "TTFactura.TipoFactura = TFacturas.TipoFactura and " &
                "NumEmpresa = @NumEmpresa and " &
                "Cancelada = 0 and " &
                "Monto > MontoPagado + 1 " &
                "Order By Fecha_Emision"
            cmdTmp.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmdTmp.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cmdTmp.CommandText = strsql
            Dr = cmdTmp.ExecuteReader
            ' The grid binds straight from the open reader, so binding has to finish before the
            ' Finally closes the connection.
            DatosFacturasPorPagos.DataSource = Dr
            DatosFacturasPorPagos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strsql))
        Finally
            MConn.Close()
            MConn = Nothing
        End Try


        ' With 150 requested and invoices owing 100 and 80, the first takes 100, leaving 50, and
        ' the second is capped at 50, leaving 0. On later rows MontoSuma keeps 50, but the cap
        ' drops it to 0, so those rows stay unchecked and keep their zero amount.
        For i = 0 To DatosFacturasPorPagos.Items.Count - 1
            If MontoRestante > 0 Then
                MontoSuma = CDbl(DatosFacturasPorPagos.Items(i).Cells(5).Text)
            End If
            If MontoSuma > MontoRestante Then
                MontoSuma = MontoRestante
            End If
            If MontoSuma > 0 Then
                CType(DatosFacturasPorPagos.Items(i).FindControl("ChkPagar"), CheckBox).Checked = True
                MontoRestante = MontoRestante - MontoSuma
                DatosFacturasPorPagos.Items(i).Cells(7).Text = FormatNumber(MontoSuma, 2)
                SumaPagos = SumaPagos + MontoSuma
            End If
        Next

        LTotalAPagar.Text = FormatNumber(SumaPagos, 2)
        ' The formatted total is compared with CMontoAUX. For example, 300 requested against 180
        ' allocated shows the total in red and announces 120.00 for the account. Equal amounts
        ' clear the message.
        If CDbl(LTotalAPagar.Text) <> CDbl(CMontoAUX.Text) Then
            LTotalAPagar.ForeColor = Color.Red
            LMensaje.Text = "Monto Total a Aplicar a la(s) Factura(s) NO sera por el Total a Pagar Deseado<br />La Cantidad de " & FormatNumber(CDbl(CMontoAUX.Text) - CDbl(LTotalAPagar.Text), 2) & " se ingresara como Pago a la Cuenta"
        Else
            LTotalAPagar.ForeColor = Color.Black
            LMensaje.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Leaves for the operations menu without posting anything.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.asp")
    End Sub
    ''' <summary>
    ''' Uses the same text test on cell 0 as the company grid. The amount has "$" and commas
    ''' stripped so it can later convert to Double: "$1,234.50" becomes "1234.50".
    ''' </summary>
    Private Sub DatosFacturas_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFacturas.ItemCommand
        If e.Item.Cells(0).Text > "0" Then
            PanelPago.Visible = True
            CNumFactura.Text = e.Item.Cells(0).Text
            CNumSerie.Text = e.Item.Cells(1).Text
            LNumFactura.Text = e.Item.Cells(2).Text
            LMontoPagar.Text = e.Item.Cells(5).Text.Replace("$", "").Replace(",", "")
        End If
    End Sub

    ''' <summary>
    ''' CMontoAUX keeps the requested amount, so recalculating and final payment compare against it
    ''' even after CMonto is edited or cleared. An empty amount does nothing.
    ''' </summary>
    Private Sub BtnBuscarPorMonto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarPorMonto.Click
        If CMonto.Text <> "" Then
            CMontoAUX.Text = CMonto.Text
            PanelResultadosFacturas.Visible = False
            PanelResultadosMonto.Visible = True
            PanelPago.Visible = False
            DoDataBindFacturasPorMonto(CNumEmpresa.Text)
        End If
    End Sub
    ''' <summary>
    ''' Refuses to pay if the checkboxes no longer match the last calculated total. Otherwise it
    ''' pays each checked row through PagarFactura with its eighth-cell amount and a description
    ''' prefixed "PM ". It then posts any excess of CMontoAUX over LTotalAPagar to the account.
    ''' </summary>
    Private Sub BtnPagarEstasFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPagarEstasFacturas.Click
        Dim strFacturas As String
        Dim i As Integer
        Dim MontoTotalAPagar As Double

        If Not VerificarCambiosEnChekBox() Then
            Mensaje.alert("Hubo un Cambio en las Casillas de Verificacion de las Facturas a Pagar\n\nDebe de Recalcular el monto a Pagar, presionando el Boton Recalcular")
            Exit Sub
        End If

        strFacturas = ""
        For i = 0 To DatosFacturasPorPagos.Items.Count - 1
            If CType(DatosFacturasPorPagos.Items(i).FindControl("ChkPagar"), CheckBox).Checked Then
                ' Each row's values pass through the same controls BtnAceptar_Click uses, so after
                ' the loop they hold the last paid row.
                CNumFactura.Text = DatosFacturasPorPagos.Items(i).Cells(0).Text
                CNumSerie.Text = DatosFacturasPorPagos.Items(i).Cells(1).Text
                LMontoPagar.Text = DatosFacturasPorPagos.Items(i).Cells(7).Text.Replace("$", "").Replace(",", "")
                If strFacturas <> "" Then strFacturas = strFacturas & ", "
                strFacturas = strFacturas & DatosFacturasPorPagos.Items(i).Cells(2).Text
                MontoTotalAPagar = MontoTotalAPagar + DatosFacturasPorPagos.Items(i).Cells(7).Text
                PagarFactura(CNumFactura.Text, CNumSerie.Text, LMontoPagar.Text, CFecha2.Value & " " & Fechas.Hora5(CHora2.Text), "PM " & CDescripcion2.Text)
            End If
        Next

        Session("UltimoMovimiento") = "Pago Facturas: " & strFacturas & ", Monto:" & MontoTotalAPagar.ToString
        ' For example, 300 requested against a total of 180 posts 120 to the account. A requested
        ' amount at or below the total posts nothing.
        If CDbl(CMontoAUX.Text) - CDbl(LTotalAPagar.Text) > 0 Then
            AplicarPagoCuenta(CDbl(CMontoAUX.Text) - CDbl(LTotalAPagar.Text))
            Session("UltimoMovimiento") = Session("UltimoMovimiento") + " Pago Cuenta:" + (CDbl(CMontoAUX.Text) - CDbl(LTotalAPagar.Text)).ToString
        End If
        LUltimoMovimiento.Text = Session("UltimoMovimiento")

        'Guardar la Fecha para el Siguiente Proceso
        Session("FechaFacturacion") = CFecha2.Value
        Session("HoraFacturacion") = CHora2.Text
        'Limpiar Formulario
        CBusqueda.Text = ""
        CMonto.Text = ""
        CDescripcion.Text = ""
        PanelEmpresa.Visible = False
        PanelEmpresas.Visible = False
        PanelMovimiento.Visible = False
    End Sub

    ''' <summary>
    ''' Sums the eighth cell of the checked rows and compares it with LTotalAPagar after rounding
    ''' both to whole units. Unchecking a row that carried 100 makes them differ. Checking a row
    ''' whose share is 0.00 leaves the sum unchanged, so it still passes. Math.Round rounds halves
    ''' to even, so 2.5 becomes 2.
    ''' </summary>
    Protected Function VerificarCambiosEnChekBox() As Boolean
        Dim i As Integer
        Dim MontoTotal As Double

        For i = 0 To DatosFacturasPorPagos.Items.Count - 1
            If CType(DatosFacturasPorPagos.Items(i).FindControl("ChkPagar"), CheckBox).Checked Then
                MontoTotal = MontoTotal + DatosFacturasPorPagos.Items(i).Cells(7).Text
            End If
        Next

        If Math.Round(MontoTotal) = Math.Round(CDbl(LTotalAPagar.Text)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Spreads CMontoAUX over the checked rows only, in grid order, capping each at its sixth-cell
    ''' amount. Unchecked rows get 0.00, so VerificarCambiosEnChekBox will agree with the new total.
    ''' A checked row reached after the money runs out stays checked with 0.00.
    ''' </summary>
    Private Sub BtnRecalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecalcular.Click
        Dim i As Integer
        Dim MontoSuma, MontoEnTurno, MontoRestante As Double
        MontoRestante = CMontoAUX.Text
        For i = 0 To DatosFacturasPorPagos.Items.Count - 1
            If CType(DatosFacturasPorPagos.Items(i).FindControl("ChkPagar"), CheckBox).Checked Then
                MontoEnTurno = CDbl(DatosFacturasPorPagos.Items(i).Cells(5).Text)
                If MontoEnTurno > MontoRestante Then
                    MontoEnTurno = MontoRestante
                End If
                If MontoEnTurno > 0 Then
                    MontoRestante = MontoRestante - MontoEnTurno
                    MontoSuma = MontoSuma + MontoEnTurno
                End If

                DatosFacturasPorPagos.Items(i).Cells(7).Text = FormatNumber(MontoEnTurno, 2)
            Else
                DatosFacturasPorPagos.Items(i).Cells(7).Text = FormatNumber(0, 2)
            End If
        Next
        LTotalAPagar.Text = FormatNumber(MontoSuma, 2)
        If CDbl(LTotalAPagar.Text) <> CDbl(CMontoAUX.Text) Then
            LTotalAPagar.ForeColor = Color.Red
            LMensaje.Text = "Monto Total a Aplicar a la(s) Factura(s) NO sera por el Total a Pagar Deseado<br />La Cantidad de " & FormatNumber(CDbl(CMontoAUX.Text) - CDbl(LTotalAPagar.Text), 2) & " se ingresara como Pago a la Cuenta"
        Else
            LTotalAPagar.ForeColor = Color.Black
            LMensaje.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The new page is stored in Session before rebinding with Band True, so DoDataBindFacturas
    ''' keeps it rather than resetting to 0. Hiding the payment panel drops any invoice selected
    ''' earlier.
    ''' </summary>
    Private Sub DatosFacturas_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFacturas.PageIndexChanged
        Session("CurrentPageIndex") = e.NewPageIndex
        DoDataBindFacturas(CNumEmpresa.Text, 0, True)
        PanelPago.Visible = False
    End Sub
End Class
