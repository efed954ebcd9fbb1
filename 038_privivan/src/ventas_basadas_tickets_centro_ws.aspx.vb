Imports System
Imports System.Data.SqlClient
Imports System.Convert
Imports System.Math


Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class ventas_basadas_tickets_centro_WS
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Each request rebuilds the validation identifier, checks permission 13, then on the first
    ''' load only sets the default date and time and loads the centre from the NumCentro query
    ''' value; the Avance step counter at the end picks which field gets focus.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is kept in session and mirrored into the hidden field idenvalidar;
            ' any failure here sends the user to the error page with code 1100 and the error text
            ' passed through QuitarCambioDeLinea.
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session id is copied into the hidden field adaptador; BtnAceptar_Click later
            ' sends Session("adaptador") as the ref value when its movement steps fail.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim objSelvoto As New ClassSelvoto
        ' Permission 13 results: 0 goes to the database error page, -1 and 2 store three message
        ' lines in session and go to the operations page, and 1 fills the user's nickname and
        ' number labels; any other value falls through with those labels left as they were.
        Select Case objSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 13)
            Case 0 : Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ventas de Combustibles Manuales"
                Session("mensaje3") = "Opcion: Cargo y Abono a Empresas"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = objSelvoto.SobreNombre
                CNumUsuario.Text = objSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' This runs after the permission check, so on the allowed path CNumUsuario already holds
        ' the user number placed there in case 1.
        btnReporteCapturado.NavigateUrl = "reporte_capturado_tickets.aspx?NumUsuario=" & CNumUsuario.Text

        If Not Page.IsPostBack Then
            ' A date and time saved in session by a completed sale are reused, so consecutive
            ' captures keep the same billing moment; otherwise the current server time is used.
            If Session("FechaFacturacion") <> "" Then
                CFecha.Value = Session("FechaFacturacion")
                CHora.Text = Session("HoraFacturacion")
            Else
                CFecha.Value = FormatDateTime(Now, DateFormat.ShortDate)
                CHora.Text = Hora4(FormatDateTime(Now, DateFormat.ShortTime))
            End If

            ' The two validators receive today and the same day one month earlier as their
            ' comparison values, so the accepted bounds move with the server clock.
            REFechaCaducidadMayor.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
            REFechaCaducidadMenor.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now), DateFormat.ShortDate)

            ' Pressing a key in the search box submits through BtnBuscar and sets Avance to 1, so
            ' after that postback focus moves to the folio field; the description box submits
            ' through BtnAceptar.
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")
            CDescripcion.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")
            Javascript.SetFocusControl("CBusqueda", Page)

            ' CargarCentro takes an Integer, so NumCentro is converted implicitly; a missing or
            ' non-numeric value raises the conversion error here, outside any Try.
            CNumCentro.Text = Request.Item("NumCentro")
            CargarCentro(CNumCentro.Text)

        End If

        ' Avance is a hidden step counter: 1 focuses the folio and moves to 2, 2 focuses the
        ' description and moves to 3, 3 returns focus to the search box and keeps 3.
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

    End Sub

    ''' <summary>
    ''' Reads one centre row: its company, the first department found for that company, the
    ''' description and IPClientes, the host that every web service URL on this page is built from.
    ''' </summary>
    Protected Sub CargarCentro(ByVal NumCentro As Integer)
        Dim cnnSelvoto As SqlConnection = Nothing
        Dim cmmSelvoto As New SqlCommand
        Dim drSelvoto As SqlDataReader = Nothing
        Dim strConexion As String = Application("Conexion")
        Dim qrySelvoto As String = ""


        Try
            cnnSelvoto = New SqlConnection(strConexion)
            cnnSelvoto.Open()
            cmmSelvoto.Connection = cnnSelvoto
        Catch
            ' If the connection cannot be opened the user is redirected to the error page with the
            ' database and server names.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' NumCentro is an Integer, so only digits reach the query text; the Top 1 subquery has
            ' no order, so which department comes back is not fixed when a company has several.
            qrySelvoto = "Select Descripcion, IPClientes, NumEmpresa, NumDepto = (Select Top 1 NumDepto From TDeptos Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto Where NumCentro = " & NumCentro.ToString
            cmmSelvoto.CommandTimeout = TimeOutCommand
            cmmSelvoto.CommandText = qrySelvoto
            drSelvoto = cmmSelvoto.ExecuteReader()
            ' Only the first row is read; with no matching centre Read returns False, the column
            ' access throws, and the catch redirects with back=-2 and the query text.
            drSelvoto.Read()
            CNumEmpresaCentro.Text = drSelvoto("NumEmpresa")
            CNumDeptoCentro.Text = drSelvoto("NumDepto")
            lblCentroSelvoto.Text = drSelvoto("Descripcion")
            ' CIPCentro is the host later used by DoDataBind, CargarDeptosCondVehi and
            ' IngresarVentaWS, so all three depend on this load having run.
            CIPCentro.Text = drSelvoto.Item("IPClientes").ToString.Trim
            drSelvoto.Close()
        Catch
            cnnSelvoto.Close()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & QuitarCambioDeLinea(Err.Description, qrySelvoto))
        End Try

        cnnSelvoto.Close()
        cnnSelvoto = Nothing
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        BuscarEmpresas()
    End Sub
    ''' <summary>
    ''' The search text is stored in session because DoDataBind reads it from there, and
    ''' BtnAceptar_Click rebinds with the same text later.
    ''' </summary>
    Protected Sub BuscarEmpresas()

        Session("CBusqueda") = CBusqueda.Text

        DoDataBind()

        Try
            ' The header is filled from the first grid row: cell 0 company number, 2 siglas, 3
            ' business name, 7 operating state; with an empty grid Items(0) throws and the catch
            ' hides all three panels.
            CNumEmpresa.Text = DatosEmpresa.Items(0).Cells(0).Text
            LSiglas.Text = DatosEmpresa.Items(0).Cells(2).Text
            LRazonSocial.Text = DatosEmpresa.Items(0).Cells(3).Text
            LEstadoOperEmp.Text = DatosEmpresa.Items(0).Cells(7).Text

            PanelEmpresa.Visible = True
            PanelEmpresas.Visible = True
        Catch
            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End Try
    End Sub
    ''' <summary>
    ''' Queries TEmpresas on the centre's DatosBasicos service with one computed column, a WHERE
    ''' condition, RazonSocial ordering and a final argument of 3, then binds the returned TEmpresas
    ''' table to the grid.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim objRespuesta As WS_DatosBasicos_Namespace.RespuestaWS
        Dim objWSDatosBasicos As New WS_DatosBasicos_Namespace.WS_DatosBasicos
        objWSDatosBasicos.Url = "http://" & Me.CIPCentro.Text & "/centro/ws/WS_DatosBasicos.asmx"

        Try

            Dim Campos(0) As String, Condicion As String
            Campos(0) = " EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TEmpresas.EstadoOper) "
            ' Only type 1 or 2 companies with a positive number, at least one department and a
            ' name other than 'BORRADO.' qualify; the search text matches business name, siglas or
            ' RFC as a substring, with quotes doubled so O'Neil becomes O''Neil.
            Condicion = " TipoEmpresa in (1,2) and NumEmpresa > 0 and (Select Count(*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and RazonSocial <> 'BORRADO.' and " & _
                        "(RazonSocial Like '%" & Replace(Session("CBusqueda"), "'", "''") & "%' or Siglas Like '%" & Replace(Session("CBusqueda"), "'", "''") & "%' or RFC Like '%" & Replace(Session("CBusqueda"), "'", "''") & "%') "
            objRespuesta = objWSDatosBasicos.DatosBasicos("TEmpresas", Campos, Condicion, "RazonSocial", 3)
            DatosEmpresa.DataSource = objRespuesta.DS.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()

            Dim i As Integer

            ' Rows whose column 1 text is "0" get a red background with white text, rows with "2"
            ' get white background with red text, and every other value keeps the default colours.
            For i = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items.Item(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items.Item(i).BackColor = System.Drawing.Color.Red
                    DatosEmpresa.Items.Item(i).ForeColor = System.Drawing.Color.White
                ElseIf DatosEmpresa.Items.Item(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items.Item(i).BackColor = System.Drawing.Color.White
                    DatosEmpresa.Items.Item(i).ForeColor = System.Drawing.Color.Red
                End If

            Next i
        Catch
            ' Any service or binding failure redirects with back=-2 and the error text.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Departments, drivers and vehicles are loaded for the first listed company so the
        ' dropdowns match the header BuscarEmpresas fills from the same row.
        If DatosEmpresa.Items.Count > 0 Then
            CargarDeptosCondVehi(Integer.Parse(DatosEmpresa.Items(0).Cells(0).Text))
        Else
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End If
        objRespuesta = Nothing
        objWSDatosBasicos = Nothing

    End Sub

    ''' <summary>
    ''' With NumDeptoChanged False the department list is rebound for the company first; drivers and
    ''' vehicles are then always reloaded for the company and the selected department.
    ''' </summary>
    Protected Sub CargarDeptosCondVehi(ByVal NumEmpresa As Integer, Optional ByVal NumDeptoChanged As Boolean = False)
        Dim objRespuesta As WS_DatosBasicos_Namespace.RespuestaWS
        Dim objWSDatosBasicos As New WS_DatosBasicos_Namespace.WS_DatosBasicos
        objWSDatosBasicos.Url = "http://" & Me.CIPCentro.Text & "/centro/ws/WS_DatosBasicos.asmx"

        If NumDeptoChanged = False Then
            Dim Condicion As String
            Dim Campos() As String
            Try
                Condicion = "NumEmpresa = " & NumEmpresa.ToString
                ' Campos is never assigned, so Nothing is passed as the field list for this call
                ' and the two below.
                objRespuesta = objWSDatosBasicos.DatosBasicos("TDeptos", Campos, Condicion, "Descripcion", 0)
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = objRespuesta.DS.Tables("TDeptos").DefaultView
                CNumDepto.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=1009&error=" & QuitarCambioDeLinea(Err.Description, ""))
            End Try
        End If

        Try
            ' Drivers and vehicles include rows with company or department 0 as well; for company
            ' 15 and department 4 the condition reads NumEmpresa in (15,0) and NumDepto in (4,0).
            Dim Condicion1 As String = "NumEmpresa in (" & NumEmpresa.ToString & ",0) and NumDepto in (" & CNumDepto.SelectedItem.Value.ToString & ",0)"
            Dim Campos1() As String
            ' If the department list came back empty, SelectedItem is Nothing, the line above
            ' throws, and the catch redirects to the error page.
            objRespuesta = objWSDatosBasicos.DatosBasicos("TConductores", Campos1, Condicion1, "SobreNombre", 0)
            CNumConductor.DataTextField = "SobreNombre"
            CNumConductor.DataValueField = "NumConductor"
            CNumConductor.DataSource = objRespuesta.DS.Tables("TConductores").DefaultView
            CNumConductor.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Dim Condicion As String = "NumEmpresa in (" & NumEmpresa.ToString & ",0) and NumDepto in (" & CNumDepto.SelectedItem.Value.ToString & ",0) "
            Dim Campos() As String
            objRespuesta = objWSDatosBasicos.DatosBasicos("TVehiculos", Campos, Condicion, "Placas", 0)
            CNumVehiculo.DataTextField = "Placas"
            CNumVehiculo.DataValueField = "NumVehiculo"
            CNumVehiculo.DataSource = objRespuesta.DS.Tables("TVehiculos").DefaultView
            CNumVehiculo.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try
        objRespuesta = Nothing
        objWSDatosBasicos = Nothing
    End Sub


    ''' <summary>
    ''' The clicked row's company text is converted implicitly to the Integer parameter before the
    ''' dropdowns reload.
    ''' </summary>
    Private Sub DatosEmpresa_ItemCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        CargarDeptosCondVehi(e.Item.Cells(0).Text)
        ' This is a string comparison: "10" > "0" is True, while "-1" is False because '-' sorts
        ' before '0', so the header only changes for numbers that do not start with '-' or another
        ' character below '0'.
        If e.Item.Cells(0).Text > "0" Then
            CNumEmpresa.Text = e.Item.Cells(0).Text
            LRazonSocial.Text = e.Item.Cells(3).Text
            LSiglas.Text = e.Item.Cells(2).Text
            LEstadoOperEmp.Text = e.Item.Cells(7).Text
        End If
    End Sub

    ''' <summary>
    ''' Collects the form values, converts them implicitly, and sends the sale to the centre's
    ''' ImportacionMovimientos service; returns the service integer when NumError is 0, otherwise
    ''' shows the service message and returns -1.
    ''' </summary>
    Protected Function IngresarVentaWS() As Integer
        Dim NumES As Integer, Folio As Integer, Siglas As String, NumDepto As Integer, NumConductor As Integer, NumVehiculo As Integer, idenvalidarWS As String
        Dim FechaMov As Date, Descripcion As String, ImporteMovCF As Decimal
        Dim Producto As String, VolumenMovCF As Decimal, PrecioCF As Decimal
        Dim objRespuesta As RespuestaWS_Int

        NumES = CNumES.Text
        Folio = LFolio.Text
        Siglas = LSiglas.Text
        NumDepto = CNumDepto.SelectedItem.Value
        NumConductor = CNumConductor.SelectedItem.Value
        NumVehiculo = CNumVehiculo.SelectedItem.Value
        idenvalidarWS = Session("idenvalidar")
        ' The time text contributes its first two and last two characters, so "0930" and "09:30"
        ' both give 09:30; the date part is parsed by the server culture during the implicit Date
        ' conversion.
        FechaMov = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)

        Descripcion = CDescripcion.Text
        ImporteMovCF = CMonto.Text
        Producto = LCodigoProducto.Text
        PrecioCF = LPrecio.Text


        ' When the operator changed the amount from the ticket's original (LMonto), volume is
        ' recomputed as amount over price, so 500 at 22.50 gives about 22.22; a price of 0 makes
        ' the Decimal division throw.
        If CMonto.Text <> LMonto.Text Then
            VolumenMovCF = ImporteMovCF / PrecioCF
        Else
            VolumenMovCF = LVolumen.Text
        End If

        Dim FechaConsulta As String
        ' The service receives the current short time both as plain text and encrypted with the
        ' IMP prefix, so both values must come from the same string.
        FechaConsulta = Now.ToShortTimeString

        Dim Secre As String
        Secre = encripta.encriptar("IMP" & FechaConsulta)

        ' WS INICIO *********************************************************************************
        Dim objWSMovimientos As New WS_ImportacionMovimientos
        ' The host comes from CIPCentro, filled by CargarCentro on first load.
        objWSMovimientos.Url = "http://" & CIPCentro.Text.Trim & "/centro/ws/ws_importacionmovimientos.asmx"
        objRespuesta = objWSMovimientos.ImportarVenta(NumES, Folio, Siglas, NumDepto, NumConductor, _
                        NumVehiculo, idenvalidarWS, FechaMov, Descripcion, Producto, VolumenMovCF, _
                        PrecioCF, ImporteMovCF, FechaConsulta, Secre)

        If objRespuesta.NumError = 0 Then
            IngresarVentaWS = objRespuesta.Int
        Else
            LUltimoMovimiento.Text = objRespuesta.Respuesta
            IngresarVentaWS = -1
        End If

        'WS Fin *********************************************************************************

    End Function

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    Private Sub CNumDepto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNumDepto.SelectedIndexChanged
        CargarDeptosCondVehi(CNumEmpresa.Text, True)
    End Sub

    ''' <summary>
    ''' Sends the sale to the centre first; only when that returns a folio above 0 does the local
    ''' transaction record the movement, link the folio, queue printing and commit.
    ''' </summary>
    Protected Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click


        ' The selected department, driver and vehicle are copied into labels before the web call;
        ' an empty dropdown makes SelectedItem Nothing and throws here.
        NumDepto.Text = CNumDepto.SelectedItem.Value
        NumConductor.Text = CNumConductor.SelectedItem.Value
        NumVehiculo.Text = CNumVehiculo.SelectedItem.Value

        Dim NumMov, FolioCR As Integer, FechaMovimiento As String
        FolioCR = IngresarVentaWS()

        ' Zero and -1 from IngresarVentaWS both skip the local recording; the remote sale is
        ' stored before this transaction opens, so a local rollback leaves the remote record in
        ' place.
        If FolioCR > 0 Then

            Dim cnnSelvoto As SqlConnection = Nothing
            Dim cmmSelvoto As New SqlCommand
            Dim drSelvoto As SqlDataReader = Nothing
            Dim strConexion As String = Application("Conexion")
            Dim qrySelvoto As String = ""
            Dim tranSelvoto As SqlTransaction = Nothing

            Try
                cnnSelvoto = New SqlConnection(strConexion)
                cnnSelvoto.Open()

                tranSelvoto = cnnSelvoto.BeginTransaction()

                cmmSelvoto.Connection = cnnSelvoto
                cmmSelvoto.Transaction = tranSelvoto
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            End Try

            FechaMovimiento = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)
            Try
                ' Set DateFormat dmy makes SQL Server read FechaMovimiento as day, month, year;
                ' the two literal zeros are fixed arguments of VentaManualTicket.
                qrySelvoto = "Set DateFormat dmy" & " Exec VentaManualTicket @Folio, @NumEmpresaCentro, @NumDeptoCentro, 0, 0, @NumUsuario, " & _
                 "@FechaMovimiento, @Descripcion, @Monto"
                cmmSelvoto.Parameters.AddWithValue("@Folio", LFolio.Text)
                cmmSelvoto.Parameters.AddWithValue("@NumEmpresaCentro", CNumEmpresaCentro.Text)
                cmmSelvoto.Parameters.AddWithValue("@NumDeptoCentro", CNumDeptoCentro.Text)
                cmmSelvoto.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                cmmSelvoto.Parameters.AddWithValue("@FechaMovimiento", FechaMovimiento)
                cmmSelvoto.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
                cmmSelvoto.Parameters.AddWithValue("@Monto", CMonto.Text)
                cmmSelvoto.CommandTimeout = TimeOutCommand
                cmmSelvoto.CommandText = qrySelvoto
                cmmSelvoto.ExecuteNonQuery()
            Catch
                tranSelvoto.Rollback()
                cnnSelvoto.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=923&error=" & QuitarCambioDeLinea(Err.Description, qrySelvoto))
            End Try

            Try
                ' @@IDENTITY gives the last identity produced on this connection by any scope,
                ' here the one created while VentaManualTicket ran inside the transaction.
                qrySelvoto = "Select @@IDENTITY as ident"
                cmmSelvoto.CommandTimeout = TimeOutCommand
                cmmSelvoto.CommandText = qrySelvoto
                drSelvoto = cmmSelvoto.ExecuteReader()

                drSelvoto.Read()
                NumMov = Trim(drSelvoto("ident"))
                drSelvoto.Close()
                ' FolioCR ties the local movement to the centre folio; both values are integers,
                ' so the concatenated text contains only digits.
                qrySelvoto = "Update TMovs Set FolioCR = " & CStr(FolioCR) & " Where NumMov = " & CStr(NumMov)
                cmmSelvoto.CommandTimeout = TimeOutCommand
                cmmSelvoto.CommandText = qrySelvoto
                cmmSelvoto.ExecuteNonQuery()

                ' ChkImprimir and ChkTicket each write a script that opens a voucher page for the
                ' new movement in a fixed-size window.
                If ChkImprimir.Checked = True Then Response.Write("<script>window.open('/privivan/comunes/comprobante_cargo_abono.aspx?NumMov=" & CStr(NumMov) & "','ComprobantePC','resizable=no,width=1023,height=690,left=0,top=0');</script>")
                If ChkTicket.Checked = True Then Response.Write("<script>window.open('/privivan/comunes/comprobante_cargo_abono_ticket.aspx?NumMov=" & CStr(NumMov) & "','ComprobanteTicket','resizable=no,width=1023,height=690,left=0,top=0');</script>")
                If ChkTicket2.Checked = True Then
                    ' The queued print row uses the station's self-service printer and reuses
                    ' @Monto, which is still bound because parameters accumulate on the same
                    ' command object.
                    qrySelvoto = "Declare @NumImpresora int Select @NumImpresora = NumImpAutoServicio From TEstaciones Where NumEs = @NumES Insert Into TImpresionesPend (NumEs, NumMov, NumImpresora, Monto) Values (@NumES, " & CStr(NumMov) & ", @NumImpresora, @Monto)"
                    cmmSelvoto.Parameters.AddWithValue("@NumES", CNumES.Text)
                    cmmSelvoto.CommandTimeout = TimeOutCommand
                    cmmSelvoto.CommandText = qrySelvoto
                    cmmSelvoto.ExecuteNonQuery()
                End If
            Catch
                ' Any failure in identity lookup, update or print queueing rolls everything back
                ' and redirects with the adaptador value as ref.
                tranSelvoto.Rollback()
                cnnSelvoto.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & Session("adaptador") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' A failed commit rolls back and redirects with code 501; the Finally closes the
                ' connection either way.
                tranSelvoto.Commit()
            Catch
                tranSelvoto.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=501&error=" & QuitarCambioDeLinea(Err.Description, qrySelvoto))
            Finally
                cnnSelvoto.Close()
                cnnSelvoto = Nothing
            End Try

            ' The grid is rebound with the session search text and a summary of the sale is shown
            ' and kept in session.
            DoDataBind()
            Session("UltimoMovimiento") = "Venta Manual: " & LRazonSocial.Text & ", Monto:" & CMonto.Text & ", Numero de Movimiento:" & CStr(NumMov) & ", FolioCF:" & CStr(FolioCR)
            LUltimoMovimiento.Text = Session("UltimoMovimiento")

            ' Saving date and time lets the next first load reuse them instead of the current
            ' time.
            Session("FechaFacturacion") = CFecha.Value
            Session("HoraFacturacion") = CHora.Text

            ' The ticket fields are reset to their placeholder text, panels are hidden and Avance
            ' returns to 1 so focus lands on the folio field.
            CFolio.Text = ""
            LFolio.Text = "NO ENCONTRADO"
            CMonto.Text = "NO ENCONTRADO"
            LVolumen.Text = "NO ENCONTRADO"
            LFecha.Text = "NO ENCONTRADO"
            LProducto.Text = "NO ENCONTRADO"

            CDescripcion.Text = "Venta Ticket"

            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            Avance.Value = "1"
        End If
    End Sub


    ''' <summary>
    ''' Looks up a ticket movement whose NumMov equals the typed folio, of type 2, with a load
    ''' position or product above 3, and no company yet; it also counts movements whose NumMovFact
    ''' points at this folio.
    ''' </summary>
    Protected Sub BtnBuscarFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFolio.Click

        Dim cnnSelvoto As SqlConnection = Nothing
        Dim cmmSelvoto As New SqlCommand
        Dim NumFactura, NumMovFact As Integer
        Dim drSelvoto As SqlDataReader = Nothing
        Dim strConexion As String = Application("Conexion")
        Dim qrySelvoto As String = ""

        Try
            cnnSelvoto = New SqlConnection(strConexion)
            cnnSelvoto.Open()
            cmmSelvoto.Connection = cnnSelvoto
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            qrySelvoto = "Select NumEs, Monto, Volumen, Fecha, Producto, NumFactura, Precio, DescProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), CodigoProducto=(Select Codigo From TProductos Where Producto = TMovs.Producto), NumMovFact = (Select Count(*) From TMovs as TM Where TM.NumMovFact = @Folio) From TMovs Where NumMov = @Folio and TipoMov = 2 and (NumPosCarga > 0 or Producto > 3) and NumEmpresa = 0 "
            cmmSelvoto.Parameters.AddWithValue("@Folio", CFolio.Text)
            cmmSelvoto.CommandTimeout = TimeOutCommand
            cmmSelvoto.CommandText = qrySelvoto
            drSelvoto = cmmSelvoto.ExecuteReader()
            ' With no matching movement Read returns False, the first column access throws, and
            ' the catch fills placeholders and hides the movement panel.
            drSelvoto.Read()
            CNumES.Text = drSelvoto("NumEs")
            LFolio.Text = CFolio.Text
            ' CMonto and LMonto start with the same rounded text, for example 350.456 becomes
            ' 350.46, so IngresarVentaWS can tell an edited amount by comparing them.
            CMonto.Text = System.Math.Round(drSelvoto("Monto"), 2)
            LMonto.Text = CMonto.Text
            LPrecio.Text = System.Math.Round(drSelvoto("Precio"), 2)
            LVolumen.Text = FormatNumber(drSelvoto("Volumen"), 2)
            LFecha.Text = FechaHora(drSelvoto("Fecha"))
            LProducto.Text = drSelvoto("DescProducto")
            LCodigoProducto.Text = drSelvoto.Item("CodigoProducto").ToString.Trim
            CProducto.Text = drSelvoto("Producto")
            NumFactura = drSelvoto("NumFactura")
            NumMovFact = drSelvoto("NumMovFact")
            ' The capture date and time are replaced by the ticket's own timestamp, so a sale uses
            ' it unless the operator edits them.
            CFecha.Value = FormatDateTime(LFecha.Text, DateFormat.ShortDate)
            CHora.Text = Hora4(FormatDateTime(LFecha.Text, DateFormat.ShortTime))
            PanelMovimiento.Visible = True
            Avance.Value = "3"
            drSelvoto.Close()

            ' A positive NumFactura means already invoiced and a negative one means already
            ' assigned; either hides the panel and sets Avance to 2.
            If NumFactura > 0 Then
                Avance.Value = "2"
                Mensaje.alert("Movimiento ya Facturado")
                PanelMovimiento.Visible = False
            ElseIf NumFactura < 0 Then
                Avance.Value = "2"
                Mensaje.alert("Movimiento ya han sido Asignados a una Empresa")
                PanelMovimiento.Visible = False
            End If

            ' Any movement referencing this folio through NumMovFact also blocks it, even when
            ' NumFactura is 0.
            If NumMovFact > 0 Then
                Avance.Value = "2"
                Mensaje.alert("Movimiento ya han sido Asignados a una Empresa.")
                PanelMovimiento.Visible = False
            End If

        Catch
            LFolio.Text = "NO ENCONTRADO"
            CMonto.Text = "NO ENCONTRADO"
            LVolumen.Text = "NO ENCONTRADO"
            LFecha.Text = "NO ENCONTRADO"
            LProducto.Text = "NO ENCONTRADO"
            CProducto.Text = "NO ENCONTRADO"

            PanelMovimiento.Visible = False
            Avance.Value = "2"
            Mensaje.alert("Movimientos no Encontrados")
        End Try
        cnnSelvoto.Close()
        cnnSelvoto = Nothing
    End Sub
End Class
