Imports System.Data.SqlClient
Imports System.Drawing

Partial Public Class pago_facturas
    Inherits System.Web.UI.Page

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included. The order matters: first the anti-repeat
    ''' identifier, then the session adapter, then the invoice keys, then the permission check. Only
    ''' after all of these does the first-load setup run. Permission case 1 is the only one that
    ''' fills LUsuario and CNumUsuario, and both button handlers later send CNumUsuario to the
    ''' database.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '********** Validar para que no se pueda reprogramar más de una vez ***********
        Try
            ' Any exception sends the user to the error page. The error text goes through
            ' Codificar.QuitarCambioDeLinea before it is appended to the query string.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is computed from the current session value and the posted
            ' idenvalidar2 field. It is then written back into the hidden field so the next
            ' postback carries it again. The heading above ties this round trip to blocking a
            ' second submission of the same operation.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '*******************************************************************************
        'Put user code to initialize the page here
        '*******************************************************************************

        '--------------------------------------------------------------------------------
        ' Obtenemos los datos del usuario y los del acceso al sistema.
        Try
            ' RealizarPago reads Session("adaptador") to look up the workstation number in
            ' TEstacionesTrabajo. This value is the session ID.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' The invoice keys are re-read from the request on every load, including postbacks.
        ' Request searches the query string, form, cookies and server variables. The URL must
        ' therefore keep NumEmpresa, NumFactura and NumSerie for a payment to reach the intended
        ' invoice.
        CNumEmpresa.Text = Request("NumEmpresa")
        CNumFactura.Text = Request("NumFactura")
        CNumSerie.Text = Request("NumSerie")

        '--------------------------------------------------------------------------------
        Dim Selvoto As New ClassSelvoto

        ' The permission number is the one named in the trailing comment. A return of 0 is treated
        ' as a database failure, -1 as missing privilege, 1 as allowed and 2 as a suspended user.
        ' Any other value matches no case and leaves the user labels untouched.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 87) '-----------------Aplicar Pagos a Facturas------------------------
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The four message lines are stored in session before redirecting to the shared
                ' message page.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Aplicar Pagos a Facturas"
                Session("mensaje3") = "Opcion: Aplicar Pagos"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' Page_Load runs before any click handler, so this value is in place when
                ' RealizarPago and the credit-note path read it.
                CNumUsuario.Text = CStr(Selvoto.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        '--------------------------------------------------------------------------------
        If Not Page.IsPostBack Then
            ' Hiding the button in the browser on click keeps it from being pressed again while
            ' the postback is in progress.
            BtnAceptar.Attributes.Add("onclick", "this.style.display = 'none';")
            '--------------- Configuraciones Iniciales ---------------------
            ' Obtener la Fecha Actual
            If Session("FechaFacturacion") <> "" Then
                CFecha.Value = session("FechaFacturacion")
                CHora.Text = Session("HoraFacturacion")
            Else
                CFecha.Value = FormatDateTime(Now, DateFormat.ShortDate)
                CHora.Text = Fechas.Hora4(FormatDateTime(Now, DateFormat.ShortTime))
            End If
            ' The date checks compare against today and the same day one month earlier. For
            ' example, on 15/03 the values are 15/03 and 15/02.
            REFechaCaducidadMayor.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
            REFechaCaducidadMenor.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now), DateFormat.ShortDate)
            '---------------------------------------------
            DatosFactura()  ' Obtenemos los datos generales del usuario y de la empresa.

        End If
        ' Cleared on every load so that an earlier credit-note error disappears. BtnAceptar_Click
        ' treats an empty label as success, so this reset must run before it.
        lblMensajeAplicarNotaCredito.Text = ""


    End Sub

    ''' <summary>
    ''' Uses one connection for three reads in sequence: the invoice details, the credit-note series
    ''' list and the station option that can lift the payment ceiling. A failure in the first two
    ''' reads redirects to the error page. A failure in the third is ignored. Only the third
    ''' section's Finally closes the connection on the normal path.
    ''' </summary>
    Protected Sub DatosFactura()
        Dim ComandoSql As New SqlCommand
        Dim BaseDatos As SqlConnection = Nothing
        Dim Reader As SqlDataReader = Nothing
        Dim Consulta As String = ""
        Dim cnn As String = Application("Conexion")

        ' The keys are read again here because RealizarPago also calls this method, so it cannot
        ' rely on Page_Load having just set them.
        CNumEmpresa.Text = Request("NumEmpresa")
        CNumFactura.Text = Request("NumFactura")
        CNumSerie.Text = Request("NumSerie")

        Try 
            BaseDatos = New SqlConnection(cnn)
            BaseDatos.Open()
            ComandoSql.Connection = BaseDatos
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        '=================================================================================================
        '                              SECCION PARA OBTENER LOS DATOS GENERALES
        Try
            ' The invoice is matched by NumFactura and NumSerie only; NumEmpresa is not part of
            ' the filter. The subqueries supply the descriptive columns. Adeudo is Monto minus
            ' MontoPagado, for example 1000 minus 250 gives 750. In Factura, Str pads NumFactura
            ' to ten characters, right-aligned, after the series description.
            Consulta = "Select 	Monto, MontoPagado, Fecha_Emision, Fecha_Real, Fecha_Pago, Concepto, InfoAdicional, " & _
                                "Cancelada, NumFacturaSustituta, " & _
                                "TipoPago=(Select Descripcion From TTPago Where TipoPago = TFacturas.TipoPago), " & _
                                "Adeudo=Monto-MontoPagado, " & _
                                "UsuarioF=(Select SobreNombre From TUsuarios Where NumUsuario = TFacturas.NumUsuario), " & _
                                "TipoFactura=(Select Descripcion From TTFactura Where TipoFactura = TFacturas.TipoFactura), " & _
                                "Factura=(Select Descripcion From TSeriesFact Where NumSerie = TFacturas.NumSerie)+Str(NumFactura), " & _
                                "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
                                "Direccion=(Select Direccion+Colonia From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
                                "Ciudad=(Select RTrim(Ciudad)+', '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) " & _
                                "From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
                                "RFC=(Select RFC From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa) " & _
                                "From TFacturas Where NumFactura = @NumFactura and NumSerie = @NumSerie"

            ComandoSql.CommandTimeout = TimeOutCommand
            ComandoSql.CommandText = Consulta
            ' Parameters are cleared because the same command object is reused for every query in
            ' this method and in RealizarPago's steps.
            ComandoSql.Parameters.Clear()
            ComandoSql.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            ComandoSql.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            Reader = ComandoSql.ExecuteReader
            ' Only the first row is used. If no invoice matches, the first column read throws and
            ' the Catch redirects to the error page.
            Reader.Read()
                LFactura.Text = Reader("Factura")
                LRazonSocial.Text = Reader("RazonSocial")
                LDireccion.Text = Reader("Direccion")
                LCiudad.Text = Reader("Ciudad")
                LRFC.Text = Reader("RFC")
                LMonto.Text = FormatCurrency(Reader("Monto"))
                LMontoPagado.Text = FormatCurrency(Reader("MontoPagado"))
                LFecha_Emision.Text = FormatDateTime(CDate(Reader("Fecha_Emision")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(Reader("Fecha_Emision")), DateFormat.ShortTime)
                LFecha_Real.Text = FormatDateTime(CDate(Reader("Fecha_Real")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(Reader("Fecha_Real")), DateFormat.ShortTime)
                ' IsDate is false for a database null. An invoice without a payment date therefore
                ' shows "Factura no Pagada" in red.
                If IsDate(Reader("Fecha_Pago")) Then
                    LFecha_Pago.Text = FormatDateTime(CDate(Reader("Fecha_Pago")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(Reader("Fecha_Pago")), DateFormat.ShortTime)
                Else
                    LFecha_Pago.Text = "Factura no Pagada"
                    LFecha_Pago.ForeColor = Color.Red
                End If
                LConcepto.Text = Reader("Concepto")
                LInfoAdicional.Text = Reader("InfoAdicional")
                ' The cancelled flag is compared as text. Any value other than "0" makes the
                ' CANCELADA label visible.
                If Reader("Cancelada") <> "0" Then
                    LCancelada.Visible = True
                    LCancelada.Text = "CANCELADA"
                End If
                LTipoPago.Text = Reader("TipoPago")
                ' The amount validator's ceiling is the balance with two decimals and the grouping
                ' commas stripped. For example, 1234.5 gives "1,234.50", which becomes "1234.50".
                ' A negative balance, meaning an overpaid invoice, caps the ceiling at 0.
                If Reader("Adeudo") >= 0 Then
                    REMonto.MaximumValue = Replace(FormatNumber(Reader("Adeudo"), 2), ",", "")
                Else
                    REMonto.MaximumValue = "0"
                End If
                LAdeudo.Text = FormatCurrency(Reader("Adeudo"))
                LTipoFactura.Text = Reader("TipoFactura")
                LUsuarioF.Text = Reader("UsuarioF")
        Catch
            ' Response.Redirect ends the request by throwing, so the later sections never run. The
            ' Finally below still executes.
            BaseDatos.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            ' The reader must be closed before the next ExecuteReader on the same connection and
            ' command.
            If Reader IsNot Nothing Then reader.Close()
        End Try

        '=================================================================================================
        '                           SECCION PARA OBTENER INFORMACION DE NOTAS DE CREDITO
        Try
            ' Every credit-note series is bound straight from the reader into the dropdown.
            Consulta = "Select NumSerieNC, SerieBF From TSeriesNC Order by SerieBF "
            ComandoSql.CommandTimeout = TimeOutCommand
            ComandoSql.CommandText = Consulta
            Reader = ComandoSql.ExecuteReader
            ddNumSerieNC.DataSource = Reader
            ddNumSerieNC.DataBind()
            Reader.Close()

            'Se quita la opcion "Nota de Credito" si no hay notas de creditos disponibles
            If ddNumSerieNC.Items.Count = 0 And rbTipoPago.Items.IndexOf(rbTipoPago.Items.FindByValue("2")) >= 0 Then
                rbTipoPago.Items.RemoveAt(1)
            End If
        Catch x As Exception
            BaseDatos.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        '=================================================================================================
        '                           SECCION PARA OBTENER SI SE PUEDE APLICAR EL PAGO
        Try
            ' Only the first returned station row counts. The first character of OpcionesEstacion,
            ' trimmed, goes into CPasarPago. A value of "1" raises the amount ceiling to
            ' 999999999, so a payment larger than the balance passes validation. If this read
            ' fails, the empty Catch keeps the balance-based ceiling and leaves CPasarPago as it
            ' was.
            Consulta = "Select OpcionesEstacion From TEstaciones Where NumEs > 0 "
            ComandoSql.CommandTimeout = TimeOutCommand
            ComandoSql.CommandText = Consulta
            Reader = ComandoSql.ExecuteReader
            Reader.Read()
            CPasarPago.Text = Trim(Mid(Reader("OpcionesEstacion"), 1, 1))
            If CPasarPago.Text = "1" Then
                REMonto.MaximumValue = "999999999"
            End If
        Catch
        Finally
            ' This Finally is where the connection opened at the top of the method is closed on
            ' the normal path.
            BaseDatos.Close()
            BaseDatos = Nothing
        End Try

    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'REGRESAR
        Select Case Request("tipobusqueda")
            Case "1"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request("NumEmpresa"))
            Case "2"
        End Select
    End Sub

    ''' <summary>
    ''' Option "1" pays an amount after server-side validation. Option "2" applies a credit note.
    ''' Any other selection does nothing.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim TipoPago As String = rbTipoPago.SelectedValue
    
        Select Case TipoPago
            Case "1"
                ' The validator is re-evaluated on the server against the MaximumValue that
                ' DatosFactura set.
                REMonto.Validate()
                If REMonto.IsValid Then
                    RealizarPago()
                End If
            Case "2"
                Dim oFact As New factFacturas

                Try
                    ' The CInt conversions throw on empty or non-numeric text. That error, like
                    ' any error from AplicarNotaCredito, is caught and shown in the label.
                    oFact.AplicarNotaCredito(CInt(txtNumNotaCredito.Text), _
                                     CInt(ddNumSerieNC.SelectedValue), _
                                     CInt(CNumFactura.Text), _
                                     CInt(CNumSerie.Text), _
                                     CInt(CNumUsuario.Text), CStr(Application("Conexion")))
                                     
                Catch ex As Exception
                    lblMensajeAplicarNotaCredito.Text = ex.Message
                End Try

                oFact = Nothing

                ' An empty message is the only success signal. On failure the page stays open and
                ' shows the error.
                If lblMensajeAplicarNotaCredito.Text = "" Then
                    RegresarPantallaAnterior()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs these steps in order: the already-paid check, opening the connection, finding the
    ''' workstation number, calling PagoFactura, writing the log entry, reloading the invoice and
    ''' returning. Each failing step closes the connection and redirects, so the later steps do not
    ''' run.
    ''' </summary>
    Protected Sub RealizarPago()
        Dim ComandoSql As New SqlCommand
        Dim BaseDatos As SqlConnection = Nothing
        Dim FechaPago As String
        Dim NumEs As Integer
        Dim Reader As SqlDataReader = Nothing
        Dim Consulta As String = ""
        Dim cnn As String = Application("Conexion")

        '=================================================================================================
        '                          SECCION PARA EJECUTAR EL PAGO
        If CPasarPago.Text = "0" And LAdeudo.Text = "$0.00" Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=La Factura ya Esta Pagada&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End If

        '================================================================
        '                              Obtener si de NumEs	
        Try 
            BaseDatos = New SqlConnection(cnn)
            BaseDatos.Open()
            ComandoSql.Connection = BaseDatos
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        '--------------------------------------------------------------------------------------
        ' Buscamos el número de la estacion de trabajo
        Consulta = "Select NumEs From TEstacionesTrabajo " & _
                   "Where Identificador = @Identificador"
        Try
            ComandoSql.CommandTimeout = TimeOutCommand
            ComandoSql.CommandText = Consulta
            ComandoSql.Parameters.Clear()
            ComandoSql.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("adaptador")))
            Reader = ComandoSql.ExecuteReader
            Reader.Read()
            ' The workstation is found through the session-ID value stored in Page_Load. If no row
            ' matches, reading NumEs throws and the Catch redirects.
            NumEs = Reader("NumEs")
            Reader.Close()
        Catch
            BaseDatos.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        '---------------------------------------------------------------------------------------
        FechaPago = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)
        Try
            ' Set Dateformat dmy makes the server read FechaPago as day-month-year, the order of
            ' the date text in CFecha. For example, a date written as dd/mm/yyyy followed by 09:30
            ' is read as day-month-year with that time.
            Consulta = "Set Dateformat dmy " & _
                       "Exec PagoFactura " & _
                            "@NumEs, " & _
                            "@NumUsuario, " & _
                            "@NumSerie, " & _
                            "@NumFactura, " & _
                            "@Monto, " & _
                            "@Descripcion, " & _
                            "@FechaPago"
            ComandoSql.CommandTimeout = TimeOutCommand
            ComandoSql.CommandText = Consulta
            ComandoSql.Parameters.Clear()
            ComandoSql.Parameters.AddWithValue("@NumEs", NumEs)
            ComandoSql.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ComandoSql.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            ComandoSql.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            ComandoSql.Parameters.AddWithValue("@Monto", CMonto.Text)
            ' Only the first 30 characters of the description are sent.
            ComandoSql.Parameters.AddWithValue("@Descripcion", Left(CDescripcion.Text, 30))
            ComandoSql.Parameters.AddWithValue("@FechaPago", FechaPago)
            ComandoSql.ExecuteNonQuery()
        Catch
            BaseDatos.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        '--------------------------------------------------------------------------------------
        Try
            ' The log insert is a separate statement after the payment. If it fails, the redirect
            ' happens after PagoFactura has already run.
            Consulta = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumFactura, Descripcion) " & _
                       "Values (" & _
                       "@NumUsuario," & _
                       "@NumEmpresa," & _
                       "@NumFactura,@Descripcion)"
            ComandoSql.CommandTimeout = TimeOutCommand
            ComandoSql.CommandText = Consulta
            ComandoSql.Parameters.Clear()
            ComandoSql.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ComandoSql.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ComandoSql.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            ComandoSql.Parameters.AddWithValue("@Descripcion", "Pago Factura: " & LFactura.Text)
            ComandoSql.ExecuteNonQuery()
        Catch
            BaseDatos.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Pago a Factura: " + LFactura.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        BaseDatos.Close()
        BaseDatos = Nothing
        ' DatosFactura opens its own connection, so this one is closed first. The reload refreshes
        ' the labels in case RegresarPantallaAnterior does not redirect.
        DatosFactura()
        RegresarPantallaAnterior()
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        RegresarPantallaAnterior()
    End Sub

    ''' <summary>
    ''' The tipobusqueda value picks which list page to return to. The list's filter values are
    ''' passed through so it reopens with the same criteria. Any value other than "1", "2" or "3"
    ''' causes no redirect, and the current page renders.
    ''' </summary>
    Protected Sub RegresarPantallaAnterior()

        Select Case Request("tipobusqueda")
            Case "1"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request("NumEmpresa"))
            Case "2"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?FacturaInicial=" & Request("FacturaInicial") & "&FacturaFinal=" & Request("FacturaFinal"))
            Case "3"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas_adeudo.aspx?Adeudo=" & Request("Adeudo"))
        End Select

    End Sub

    ''' <summary>
    ''' For values "1" and "2", exactly one of the amount and credit-note panels is shown. Any other
    ''' value leaves both panels as they were.
    ''' </summary>
    Protected Sub rbTipoPago_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTipoPago.SelectedIndexChanged
        Select Case rbTipoPago.SelectedValue
            Case "1"
                pnlMonto.Visible = True
                pnlNotaCredito.Visible = False

            Case "2"
                pnlMonto.Visible = False
                pnlNotaCredito.Visible = True
        End Select
    End Sub
End Class
