Public Partial Class factura_tickets
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included. It first sets the session identifiers, then
    ''' checks permission and opens one connection that the queries below share through Cmd. On the
    ''' first load only, it fills the lists, dates and company data. On every request it refreshes
    ''' the series in session, the next invoice number and the IVA. A failure in any step that
    ''' catches with a redirect ends the request there.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Conn and Cmd are shared by every query in this method, and each SqlDataReader in Dr must
        ' be closed before Cmd runs its next ExecuteReader. Conn is closed near the end, after the
        ' invoice number is read.
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String = ""
        Dim Con As String = Application("Conexion")
        Dim Dr As SqlClient.SqlDataReader = Nothing

        Try
            ' Both session values are set before the permission check below, because obj.Permiso
            ' reads Session("idenvalidar").
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"),
                                                                        Session("idenvalidar"), Request("idenvalidar2"), 1)

            idenvalidar.Value = Session("idenvalidar")               'Para mantenar la ventana abierta en un idenvalidar desde javascript

        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Jalar el Identificador de la ultimo
        Try
            ' Session("adaptador") takes the session id. The workstation queries below use it as
            ' the Identificador key in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")           'Para mantenar la ventana abierta en un idenvalidar desde javascript
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'mantener el numero de empresa
        CNumEmpresa.Text = Request("NumEmpresa")

        ' A failure to open ends the request through the redirect, so later code on this
        ' connection can assume it is open.
        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
            Cmd.Connection = Conn
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))

        End Try

        Dim obj As ClassSelvoto

        obj = New ClassSelvoto

        ' Permission code 99 is checked for the user in Session("idenvalidar"). Only result 1
        ' fills LUsuario and CNumUsuario. The TUsuarios query below and the invoice stored
        ' procedure read CNumUsuario.
        Select Case obj.Permiso(Application("Conexion"), Session("idenvalidar"), 99)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Factura Tickets"
                Session("mensaje3") = "Opcion: Facturacion Tickets"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = obj.SobreNombre
                CNumUsuario.Text = obj.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Reads the workstation number for Session("adaptador"). CNumEs.Text later becomes the
        ' first argument of FacturaRapida. If no row exists, Dr("NumEs") throws and the empty
        ' Catch leaves CNumEs with its previous value.
        Try
            Sql = "Select NumEs From TEstacionesTrabajo " &
                        "Where Identificador = '" + Session("adaptador") + "'"

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader
            Dr.Read()
            CNumEs.Text = Dr("NumEs")
            Dr.Close()
        Catch ex As Exception
        End Try

        If Not Page.IsPostBack Then
            controlFacturacionElectronica.Cambiar(False)
            ' AttributeCollection.Add overwrites a key that already exists. So the onclick that
            ' renders is the one set two lines below, which hides the button after it is clicked.
            BtnRealizarFactura.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")
            Session("RealizandoFactura") = "NO"
            BtnRealizarFactura.Attributes.Add("onclick", "this.style.display = 'none';")

            'Traer la fecha de caducidad de los tickets
            Try
                ' CNumUsuario.Text is joined into the SQL as a bare number, so it depends on the
                ' permission check having filled it.
                Sql = "Select FechaCadMovs, Opciones From TUsuarios Where NumUsuario = " & CNumUsuario.Text
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                Dr.Read()
                CFechaCaducidad.Text = Dr("FechaCadMovs")
                Try                              'Para no correr proyectos anteriores
                    ' Only the first character of Opciones is kept. DoDataBindTicketsFactura and
                    ' DoDataBindMalos read it as the reprint rule ("1" or "2"). A null or empty
                    ' Opciones makes Substring throw, and the rule falls back to "0", which
                    ' applies no reprint filter.
                    CPermitirTicketsReImpresos.Text = Dr("Opciones").ToString.Substring(0, 1)
                Catch ex As Exception
                    CPermitirTicketsReImpresos.Text = "0"
                End Try
                ' FechaCadMovs is read as a span of minutes counted from the fixed base date. If
                ' the stored value is two days after that base, DateDiff gives 2880. The next line
                ' subtracts 2880 minutes from Now, so the cutoff becomes two days ago.
                CFechaCaducidad.Text = DateDiff(DateInterval.Minute, CDate("28-01-1979"), CDate(CFechaCaducidad.Text))
                CFechaCaducidad.Text = Fechas.FechaHora(DateAdd(DateInterval.Minute, -CDbl(CFechaCaducidad.Text), Now))
            Catch ex As Exception
            Finally
                Dr.Close()
            End Try

            'Traer el comentario
            Try
                ' Loads comment number 4 into CInfoAdicional. When the invoice is made, this text
                ' is split on commas and its part count must match the payment-method format in
                ' lblComentariosMetodoPago.
                Sql = "Select Comentario From TComentarios Where  NumComentario = 4 and Cancelado = 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                Dr.Read()
                CInfoAdicional.Text = Dr("Comentario")

            Catch ex As Exception
            Finally
                Dr.Close()
            End Try

            'DataBind Donde Pagar
            Try
                ' Binds payment types by TipoPago value. The company query below selects the
                ' company's TipoPagoDefault in this list, so this binding must come first.
                Sql = "Select * From TTPago "
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = Dr
                CTipoPago.DataBind()
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=68&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Dr.Close()
            End Try

            'DataBind Series
            Try
                ' Lists only the series configured as NumSerie1 or NumSerie2 of this workstation.
                ' The series number must be positive, and the series must either be non-electronic
                ' or match the session's electronic flag and MetodoFacturacionE text. If
                ' Session("FacturacionElectronica") is Nothing, ToString throws and the Catch
                ' sends the user to the series selection page.
                Sql = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact " &
                      ("Where " & vbTab & "(NumSerie = (Select NumSerie1 From TEstacionesTrabajo Where Identificador = '") + Session("adaptador") + "') or " &
                      "NumSerie = (Select NumSerie2 From TEstacionesTrabajo Where Identificador = '" + Session("adaptador") + "')) and " &
                      "NumSerie > 0 and " &
                      ("(SerieElectronica = 0 or (SerieElectronica = " & Session("FacturacionElectronica").ToString & " and MetodoFacturacionE like '%") + Session("MetodoFacturacionE") + "%'))"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Dr = Cmd.ExecuteReader
                DropNumSerie.DataTextField = "Descripcion"
                DropNumSerie.DataValueField = "NumSerie"
                DropNumSerie.DataSource = Dr
                DropNumSerie.DataBind()
                ' A series already held in session is reselected. Otherwise the current selection
                ' goes into session. An empty list makes SelectedItem Nothing, which throws into
                ' the Catch, so an empty list also leads to the series selection page.
                If IsNumeric(Session("NumSerie1")) Then
                    DropNumSerie.SelectedIndex = DropNumSerie.Items.IndexOf(DropNumSerie.Items.FindByValue(Session("NumSerie1")))
                Else
                    Session("NumSerie1") = DropNumSerie.SelectedItem.Value
                    ' Exactly two listed series store "1" in NumSerie2; any other count stores
                    ' "-1".
                    If DropNumSerie.Items.Count = 2 Then
                        Session("NumSerie2") = "1"
                    Else
                        Session("NumSerie2") = "-1"
                    End If
                End If
                ' CambioSerie opens its own connection and needs DropNumSerie to be bound first,
                ' because it reads SelectedItem.
                CambioSerie()
            Catch ex As Exception
                ' Session("Regresar") keeps this page's URL with Opcion, NumEmpresa and NumMov, so
                ' the series selection page has an address to return to.
                Session("Regresar") = "/privivan/facturacion/factura_tickets/factura_tickets.aspx?Opcion=" & Request("Opcion") & "&NumEmpresa=" & Request("NumEmpresa") & "&NumMov=" & Request("NumMov")
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
            Finally
                Dr.Close()
            End Try

            'Traer Datos de la Empresa
            Try
                ' The company comes from the NumEmpresa request value kept in CNumEmpresa. The
                ' address is joined from trimmed street and colony, the city, and the state
                ' description looked up from TEstados.
                Sql = "Select NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, TipoPagoDefault, NumCtaPagoDefault, TipoEmpresa, Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where NumEmpresa = @NumEmpresa"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.Parameters.Add("@NumEmpresa", SqlDbType.Int).Value = CNumEmpresa.Text
                Dr = Cmd.ExecuteReader
                ' Parameters are cleared right after ExecuteReader so @NumEmpresa does not travel
                ' with the later commands that reuse Cmd.
                Cmd.Parameters.Clear()
                Dr.Read()
                CNumEmpresa.Text = Dr("NumEmpresa")
                LRazonSocial.Text = Dr("RazonSocial")
                LSiglas.Text = Dr("Siglas")
                LRFC.Text = Dr("RFC")
                LDireccion.Text = Dr("Direccion")
                txtNumCtaPago.Text = Trim(Dr("NumCtaPagoDefault"))

                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(Dr("TipoPagoDefault")))
                CTipoEmpresa.Text = Dr("TipoEmpresa")
                ' CambioTipoPago runs after the default payment type is selected. It shows or
                ' hides the account field and loads the comment format that
                ' BtnRealizarFactura_Click checks.
                CambioTipoPago()
                ' In VB, Nothing = "" is True, so both a missing and an empty session date default
                ' to today.
                If Session("FechaEmision") = "" Then
                    CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                Else
                    CFechaEmision.Value = Session("FechaEmision")
                End If

                ' The two validators bound the emission date. The lower limit comes from
                ' Fechas.FechaFacturacionInicial(-2) and the upper limit is today.
                REFechaEmision.ValueToCompare = Fechas.FechaFacturacionInicial(-2)
                REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)

            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Dr.Close()
            End Try

            If Not Page.IsPostBack Then
                'Fechas Iniciales
                CFechaInicial.Value = FormatDateTime(Now, DateFormat.ShortDate)
                ' The default search range is the whole current day. Hours use HHMM text, which
                ' BuscarTicketsRapido splits into HH:MM.
                CFechaFinal.Value = CFechaInicial.Value
                CHoraInicial.Text = "0000"
                CHoraFinal.Text = "2359"
            End If

            CNumMov.Text = Request("NumMov")
            ' Opening the page with NumMov searches those tickets immediately and jumps to the
            ' invoice panel. TipoBusqueda "1" makes later back-navigation return to the quick
            ' search panel.
            If Request("NumMov") <> "" Then
                If BuscarTickets(CNumMov.Text) Then
                    DoDataBindTicketsFactura(CTickets.Text)
                    PanelBusquedaRapida.Visible = False
                    PanelFactura.Visible = True
                    TipoBusqueda.Text = "1"
                End If

            End If

        End If
        ' The emission date is saved on every request, so the next first load and the IVA lookup
        ' below reuse what the user entered.
        If CFechaEmision.Value <> "" Then
            Session("FechaEmision") = CFechaEmision.Value
        End If

        Try
            ' Runs on every request, so a series chosen on a postback reaches Session("NumSerie1")
            ' before the invoice number is read. An empty dropdown throws, and the exception is
            ' ignored.
            Session("NumSerie1") = DropNumSerie.SelectedItem.Value
            If DropNumSerie.Items.Count = 2 Then
                Session("NumSerie2") = "1"
            Else
                Session("NumSerie2") = "-1"
            End If
        Catch ex As Exception
        End Try

        'Obtener FActura
        Try
            ' NumFacturaSerie of the chosen series becomes CNumFactura. RealizarFactura uses it as
            ' the invoice number in every insert and update. The Catch is empty, so a failed read
            ' keeps the previous values.
            Sql = "Select NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " &
                  "Where NumSerie = " + Session("NumSerie1")
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader
            Dr.Read()
            CNumFactura.Text = Dr("NumFacturaSerie")
            CNumSerie.Text = Dr("NumSerie")
            CDescripcionSerie.Text = Dr("Descripcion")
            Dr.Close()
        Catch ex As Exception
        End Try

        Conn.Close()
        Conn = Nothing

        'Obtener el IVA
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), CDate(CFechaEmision.Value))
        ' A negative IVA is treated as a lookup failure and ends the request. CIVA is also used as
        ' a percentage when the IVA of a single-line invoice is computed.
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If

    End Sub

    Private Sub BtnBuscarTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarTickets.Click
        ' TipoBusqueda "2" marks the typed ticket list panel (PanelTickets) as the place to return
        ' to. The value "0" tells BuscarTickets to read the raw Request("Tickets") field.
        TipoBusqueda.Text = "2"
        If BuscarTickets("0") Then
            PanelFactura.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Normalizes a ticket list and binds the eligible tickets through DoDataBindTicketsFactura. If
    ''' any ticket is rejected, it shows the rejected ones and returns False. Otherwise it groups
    ''' the eligible movements by product, price and IEPS into DatosFacturaAux and DatosFactura and
    ''' fills the totals. Callers use the return value to decide whether to show PanelFactura.
    ''' </summary>
    Protected Function BuscarTickets(ByVal UnTicket As String) As Boolean        'Busca Ticket y despliega su Datos
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String = ""
        Dim Con As String = Application("Conexion")
        Dim Campos As String
        Dim ADR As SqlClient.SqlDataReader = Nothing
        Dim A As Array
        Dim TicketsEncontrados As String = ""
        Dim I As Integer
        Dim SubTotal As Double
        Dim Iva As Double
        Dim CadaTicket As String

        If UnTicket = "0" Then
            CadaTicket = Request("Tickets")
        Else
            CadaTicket = UnTicket
        End If

        ' Example: "12, 15 abc 0 7" becomes "12  15 abc 0 7" and splits on single spaces into 12,
        ' "", 15, abc, 0, 7. CInt throws for "" and "abc", and the error is swallowed. 0 fails the
        ' > 0 test. The result is "12,15,7".
        CadaTicket = Replace(CadaTicket, ",", " ")
        A = Split(CadaTicket, " ")
        CadaTicket = ""
        For I = 0 To UBound(A)
            Try
                If CInt(A(I)) > 0 Then
                    If CadaTicket <> "" Then CadaTicket = CadaTicket & ","
                    CadaTicket = CadaTicket & A(I).ToString
                End If
            Catch ex As Exception
            End Try
        Next
        ' A now has one element per accepted token. Its length is the count that the eligible rows
        ' must reach.
        A = Split(CadaTicket, ",")
        DoDataBindTicketsFactura(CadaTicket)
        For I = 0 To DatosTicketsFacturar.Items.Count - 1
            If TicketsEncontrados <> "" Then TicketsEncontrados = TicketsEncontrados & ","
            TicketsEncontrados = TicketsEncontrados & DatosTicketsFacturar.Items(I).Cells(1).Text
        Next

        ' Example: three tickets entered but two eligible rows gives 2 < 3, so the rejected panel
        ' is shown. A ticket entered twice counts twice here but returns one row, so a repeated
        ' ticket also lands in this branch.
        If DatosTicketsFacturar.Items.Count < (UBound(A) + 1) Then            'Si no existe al menos uno
            Mensaje.alert("AL MENOS UNO NO SE PUEDE FACTURAR")
            PanelMedio.Visible = True
            DoDataBindMalos(CadaTicket, TicketsEncontrados)
            PanelFactura.Visible = False
            PanelBusquedaRapida.Visible = False
            PanelTickets.Visible = False
            Return False
        End If

        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
            Cmd.Connection = Conn
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The rounding checkbox changes only the Monto aggregate, rounding each movement to whole
        ' units before summing. ChkRedondeo_CheckedChanged reruns this method so the totals
        ' follow.
        If ChkRedondeo.Checked Then
            Campos = "Sum(Round(Monto, 0))"
        Else
            Campos = "Sum(Monto)"
        End If

        'Obtener los Tickets Validos
        Try
            ' Set DateFormat dmy makes SQL Server read the emission date text passed to
            ' dbo.MontoSinIVAConIEPS and dbo.MontoIVA as day-month-year. The expiry and reprint
            ' filters are not repeated here; DoDataBindTicketsFactura applies them, and its row
            ' count gates this query.
            Sql = "Set DateFormat dmy " &
                    "Select " & vbTab & "Volumen = Sum(Volumen), " &
                    "Descripcion = TProductos.Descripcion, " &
                    "Precio = TMovs.Precio, " &
                    "Monto = " & Campos & ", " &
                    "PrecioDesglosado = Round(dbo.MontoSinIVAConIEPS(TMovs.Precio, 1, TMovs.IEPS, '" & Replace(CFechaEmision.Value, "'", "''") & "'), 2), " &
                    "MontoDesglosado = Round(dbo.MontoSinIVAConIEPS(Sum(TMovs.Monto), Sum(TMovs.Volumen), TMovs.IEPS, '" & Replace(CFechaEmision.Value, "'", "''") & "'), 2), " &
                    "IEPS = TMovs.IEPS, " &
                    "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, " &
                    "TotalIVA  = dbo.MontoIVA(Sum(TMovs.Monto), SUM(TMovs.Volumen), TMovs.IEPS, '" & Replace(CFechaEmision.Value, "'", "''") & "') " &
                    " From TMovs, TProductos " &
                    "Where " & vbTab & "TMovs.Producto = TProductos.Producto and " &
                    "NumMov in (" & CadaTicket & ") and " &
                    "NumFactura = 0 and " &
                    "TipoMov = 2 and " &
                    "(NumPosCarga > 0 or TMovs.Producto > 3) and " &
                    "NumEmpresa = 0 " &
                    "Group By TProductos.Descripcion, TMovs.Precio, TMovs.IEPS"

            ' The normalized list is kept in session because RealizarFactura runs this method
            ' again with it before writing the invoice.
            Session("TicketsIn") = CadaTicket
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            ADR = Cmd.ExecuteReader
            ' DatosFacturaAux is bound first, only to test whether any grouped row exists. Column
            ' positions follow the select list: 0 Volumen, 1 Descripcion, 2 Precio, 3 Monto, 6
            ' IEPS, 7 TotalIEPS, 8 TotalIVA.
            DatosFacturaAux.DataSource = ADR
            DatosFacturaAux.DataBind()
            ADR.Close()
            If DatosFacturaAux.Items.Count = 0 Then
                PanelFactura.Visible = False
                ' With no billable rows, the panel shown depends on TipoBusqueda: "1" returns to
                ' the quick search and any other value to the typed list.
                If TipoBusqueda.Text = "1" Then
                    PanelBusquedaRapida.Visible = True
                Else
                    PanelTickets.Visible = True
                End If
                Mensaje.alert("Estos Movimientos Ya estan Facturados o No son Ventas de Contado")
                Conn.Close()
                Conn = Nothing
                Return False
            End If

            ' The same command text runs a second time because a SqlDataReader can be read only
            ' once, and DatosFactura needs its own pass.
            ADR = Cmd.ExecuteReader
            DatosFactura.DataSource = ADR
            DatosFactura.DataBind()
            ADR.Close()

            'Obtener los Tickets sin Facturar
            Sql = "Select NumMov From TMovs " &
                    "Where NumMov in (" & CadaTicket & ") and " &
                    "NumFactura = 0 and " &
                    "TipoMov = 2 and " &
                    "(NumPosCarga > 0 or Producto > 3) and " &
                    "NumEmpresa = 0 " &
                    "Order By NumMov"

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            ADR = Cmd.ExecuteReader
            Tickets.DataSource = ADR
            Tickets.DataBind()
            Conn.Close()
            Conn = Nothing
            ' CTickets keeps the normalized list. RealizarFactura later uses it in the UPDATE that
            ' stamps the invoice number on these movements.
            CTickets.Text = CadaTicket


            ' Monto is a gross amount and TotalIVA its tax. Example: rows with Monto 116 and 58
            ' and IVA 16 and 8 give total 174, IVA 24 and subtotal 150. The labels are rewritten
            ' on every pass. A cell that fails to convert skips past Finally to the outer Catch
            ' and its redirect.
            For I = 0 To DatosFacturaAux.Items.Count - 1
                Try
                    SubTotal = SubTotal + DatosFacturaAux.Items(I).Cells(3).Text   'Va a la columna de Monto
                    Iva = Iva + DatosFacturaAux.Items(I).Cells(8).Text 'Va a la columna del IVA de la DatosFacturaAux
                Finally
                    LSubtotal.Text = FormatCurrency(SubTotal - Iva)
                    LTotal.Text = FormatCurrency(SubTotal)
                    LIVA.Text = FormatCurrency(Iva)
                End Try
            Next
            PanelFactura.Visible = True
            PanelTickets.Visible = False
            PanelBusquedaRapida.Visible = False

        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Return True

    End Function
    ''' <summary>
    ''' The payment-method format and the comments are both split on commas, and the invoice is made
    ''' only when the part counts match. Example: a format "a,b,c" with comments "x,y" gives 3
    ''' against 2, so the message is built. An empty comment still splits into one part, so it
    ''' matches a format with no comma.
    ''' </summary>
    Private Sub BtnRealizarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFactura.Click
        ' Obtener los comentarios de la factura
        Dim stFCMP() As String      ' Formato de Comentarios Metodo de Pago (FCMP)
        Dim stArrReemplazo() As String
        Dim stMsg As String

        stArrReemplazo = CInfoAdicional.Text.Split(","c)

        ' Obtener el Formato de los comentarios a introducir
        stFCMP = lblComentariosMetodoPago.Text.Split(","c)

        ' Checar que esten completos los datos
        If stFCMP.Length = stArrReemplazo.Length Then
            Call RealizarFactura()
        Else
            lblComentariosMetodoPago.ForeColor = Drawing.Color.Red
            stMsg = "Complete la informacion en el campo Comentarios, en el formato especificado bajo el mismo campo" & "\n\n" & _
                    lblComentariosMetodoPago.Text & ", el formato especificado utiliza " & stFCMP.Length.ToString & _
                    " valores y se han especificado " & stArrReemplazo.Length.ToString
            Mensaje.alert(stMsg)
        End If
    End Sub

    ''' <summary>
    ''' Writes the invoice inside one transaction on Cmd. The steps run in order: optional client
    ''' defaults, article lines, ticket stamping, then FacturaRapida. It then commits, prints
    ''' through Facturas.ImprimirFactura, writes the result file and redirects to the company list.
    ''' Each failed write rolls back and redirects. DameIVA and BuscarTickets open their own
    ''' connections, so their reads fall outside the transaction.
    ''' </summary>
    Private Sub RealizarFactura()

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As SqlClient.SqlCommand
        Dim Sql As String
        Dim Con As String
        Dim ADR As SqlClient.SqlDataReader
        Dim Comentario As String = ""
        Dim tipoImpresoraDestinoFacturas As Integer
        Dim CarpetaEnFE_PDF As String
        Dim NombreArchivoFacturaElectronica As String
        Dim Trans As SqlClient.SqlTransaction = Nothing
        Dim ImporteFacturado As Double
        Dim I As Integer
        Dim Volumen As String
        Dim Descripcion As String
        Dim Precio As String
        Dim Monto As String
        Dim IEPS As Double
        Dim TotalIEPS As Double
        Dim TotalIVA As Double

        ADR = Nothing

        '*** Comenzar con la Factura ***

        Cmd = New SqlClient.SqlCommand
        Sql = ""
        Con = Application("Conexion")

        'Grabar Bitacora
        Facturas.EscribirENBitacora("REALIZANDO FACTURA..." & LUsuario.Text)

        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
            ' Only commands sent through Cmd carry Trans, so every write below must use Cmd to be
            ' covered by the rollback.
            Trans = Conn.BeginTransaction      'Comenzar transaccion
            Cmd.Connection = Conn
            Cmd.Transaction = Trans

        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Grabar el Cliente cuando el tipo de empresa es 3
        If CTipoEmpresa.Text = "3" Then
            Try
                Sql = "Update TEmpresas " &
                        "Set TipoPagoDefault = " & CTipoPago.SelectedItem.Value.ToString & ", " &
                        "NumCtaPagoDefault = @NumCtaPago " &
                      "Where NumEmpresa = @NumEmpresa"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
                Cmd.Parameters.Add("@NumEmpresa", SqlDbType.Int).Value = CNumEmpresa.Text
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        End If

        'Traer el IVA
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), CDate(CFechaEmision.Value))
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If

        'Primer junta de los Tickets
        If Not BuscarTickets(Session("TicketsIn")) Then
            Trans.Rollback()
            Conn.Close()
            Exit Sub
        End If
        'Agrega los articulos de la factura
        For I = 0 To DatosFacturaAux.Items.Count - 1
            Volumen = DatosFacturaAux.Items(I).Cells(0).Text
            Descripcion = DatosFacturaAux.Items(I).Cells(1).Text
            Precio = DatosFacturaAux.Items(I).Cells(2).Text
            Monto = DatosFacturaAux.Items(I).Cells(3).Text
            IEPS = CDbl(DatosFacturaAux.Items(I).Cells(6).Text)
            TotalIEPS = CDbl(DatosFacturaAux.Items(I).Cells(7).Text)
            TotalIVA = CDbl(DatosFacturaAux.Items(I).Cells(8).Text)

            ImporteFacturado = ImporteFacturado + DatosFacturaAux.Items(I).Cells(3).Text   'Va a la columna de Monto

            ' Unchecked, each grouped row becomes its own article line and also adds a readable
            ' fragment to Comentario. Checked, no per-row lines are written, and a single line is
            ' written after the loop.
            If Not ChkComentarios.Checked Then           'Comentarios es el Concepto de la Factura
                Sql = "Insert Into TArticulosFactura " &
                      "(NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " &
                      "Values (" & CNumFactura.Text & ", " & CNumSerie.Text & "," & Volumen & ",'" &
                      Descripcion & "'," & Precio & "," & Monto & ", " & IEPS.ToString & ", " & TotalIEPS.ToString & ", " & TotalIVA.ToString & ")"

                ' Descriptions containing MAGNA, PREMIUM or DIESEL get "Litros de" in their
                ' fragment. Example: volume 40, description MAGNA and price 20 gives roughly
                ' "40.00 Litros de MAGNA ($20.00)". The exact text depends on the current
                ' culture's number and currency format.
                If Descripcion.ToUpper.IndexOf("MAGNA") >= 0 Or Descripcion.ToUpper.IndexOf("PREMIUM") >= 0 Or Descripcion.ToUpper.IndexOf("DIESEL") >= 0 Then
                    Comentario = Comentario & FormatNumber(Volumen) & " Litros de " & Trim(Descripcion) & " (" & FormatCurrency(Precio) & ") "
                Else
                    Comentario = Comentario & FormatNumber(Volumen) & " " & Trim(Descripcion) & " (" & FormatCurrency(Precio) & ") "

                End If
                Try
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Sql
                    Cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Trans.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=131&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try


            End If
        Next

        If ChkComentarios.Checked Then
            ' The user's comment text becomes the article description. CInfoAdicional is cleared,
            ' so the @InfoAdicional sent to FacturaRapida is empty in this mode.
            Comentario = CInfoAdicional.Text
            CInfoAdicional.Text = ""
            ' Extracts the tax from the gross amount. Example: 116 with CIVA 16 gives 116 / 1.16 ×
            ' 0.16 = 16.
            TotalIVA = ImporteFacturado / (1 + CIVA.Text / 100) * (CIVA.Text / 100)
            Try
                Sql = "Insert Into TArticulosFactura " &
                      "(NumFactura, NumSerie, Descripcion, Monto, TotalIVA) " &
                      "Values (" & CNumFactura.Text & ", " & CNumSerie.Text & ",@Descripcion," & ImporteFacturado.ToString & ", " & TotalIVA.ToString & ")"

                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Descripcion", Comentario)
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=131&ref=Comentarios es el Concepto de la Factura&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        End If

        'Actualizar los Tickets Usados en la Factura
        Try
            ' CTickets holds the list set by the rerun of BuscarTickets, so the movements stamped
            ' are the ones just summed into the articles.
            Sql = "Update TMovs " &
                  "Set   " &
                    "NumFactura = " & CNumFactura.Text & ", " &
                    "NumSerie = " & CNumSerie.Text &
                  " Where NumMov in (" & CTickets.Text & ")"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        'Grabar la Factura
        Try
            ' The emission date is passed as text under Set DateFormat dmy. Comments and extra
            ' information are parameters cut to 255 characters by Left.
            Sql = "Set DateFormat dmy " &
                  "Exec FacturaRapida " & CNumEs.Text & ",@NumEmpresa," & CNumUsuario.Text & ",'" & CFechaEmision.Value & "'," & CNumSerie.Text & "," &
                            CNumFactura.Text & "," & ImporteFacturado.ToString & "," & ImporteFacturado.ToString & ",@Comentario, " & CTipoPago.SelectedItem.Value.ToString & ", @InfoAdicional, 7, 0, 0"
            Cmd.Parameters.Clear()
            Cmd.Parameters.Add("@NumEmpresa", SqlDbType.Int).Value = CNumEmpresa.Text
            Cmd.Parameters.AddWithValue("@Comentario", Left(Comentario, 255))
            Cmd.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))
            ' The account number is saved only when the field is visible (not cash) and has at
            ' least four characters. It is added as a second statement in the same batch and
            ' transaction.
            If txtNumCtaPago.Visible And txtNumCtaPago.Text.Trim.Length >= 4 Then
                Sql = Sql & " Update TFacturas Set NumCtaPago = @NumCtaPago Where NumFactura = " & CNumFactura.Text & " and NumSerie = " & CNumSerie.Text
                Cmd.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
            End If
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=122&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        '*** Terminar la Factura ****
        Try
            ' Nothing is written permanently until this commit. A failure here rolls back every
            ' step above.
            Trans.Commit()
        Catch ex As Exception
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=502&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        'Grabar Bitacora
        Facturas.EscribirENBitacora("FACTURA INGRESADA...")

        Dim ResFacturaCopia As String
        Dim ResFactura As String = ""
        NombreArchivoFacturaElectronica = ""
        Dim EnviarCorreo As Boolean

        ' The folder name is the emission year followed by the two-digit month; month 3 gives the
        ' year then "03".
        CarpetaEnFE_PDF = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString, CDate(CFechaEmision.Value).Month.ToString.PadLeft(2, "0"c))
        tipoImpresoraDestinoFacturas = controlFacturacionElectronica.DameValor
        ' Destination type 2 is the only one that asks ImprimirFactura to send mail.
        If tipoImpresoraDestinoFacturas = 2 Then
            EnviarCorreo = True
        Else
            EnviarCorreo = False
        End If

        ResFacturaCopia = Facturas.ImprimirFactura(Con, CNumFactura.Text, CNumSerie.Text, CIVA.Text, CDate(CFechaEmision.Value), True, Application("BD_FEC"), EnviarCorreo, False)
        Try

            ' ImprimirFactura's result is a code string. "0" and "1" end the request with an
            ' error. Any other value is written to a text file named after the series description.
            Select Case ResFacturaCopia
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                Case Else
                    'Generamos el archivo a disco
                    ResFactura = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")
                    'viene el archivo de la factura electronica
                    If Left(ResFacturaCopia, 2) = "00" Then
                        NombreArchivoFacturaElectronica = Right(ResFacturaCopia, ResFacturaCopia.Length - 2)
                    End If
                    If Left(ResFacturaCopia, 2) = "01" Then
                        NombreArchivoFacturaElectronica = "MENSAJE " & Right(ResFacturaCopia, ResFacturaCopia.Length - 2)
                    End If
                    If Left(ResFacturaCopia, 7) = "MENSAJE" Then NombreArchivoFacturaElectronica = ResFacturaCopia

                    Facturas.GenerarArchivoFactura(ResFactura, Trim(CDescripcionSerie.Text), ResFacturaCopia, Request.ServerVariables("REMOTE_ADDR"))
            End Select

        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Conn.Close()
        Conn = Nothing

        If tipoImpresoraDestinoFacturas = 3 Then NombreArchivoFacturaElectronica = ""       'aqui mandar vacio el nombre del archivo pdf, por que en cancel se hace tipo 3 cuando se comprar el archivo PDF, en las otras 3 se manda a pantalla

        If CNumMov.Text <> "" Then
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & CarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & NombreArchivoFacturaElectronica & "&opcion=5")
        Else
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & CarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & NombreArchivoFacturaElectronica & "&opcion=5")
        End If

    End Sub
    ''' <summary>
    ''' Returns to the panel recorded in TipoBusqueda so the user can change the ticket selection.
    ''' </summary>
    Private Sub BtnAgregarQuitarTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarQuitarTickets.Click
        PanelFactura.Visible = False
        If TipoBusqueda.Text = "1" Then
            PanelBusquedaRapida.Visible = True
        Else
            PanelTickets.Visible = True
        End If
    End Sub
    Private Sub LnkBusquedaTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LnkBusquedaTickets.Click
        PanelTickets.Visible = True
        PanelBusquedaRapida.Visible = False
    End Sub

    Private Sub LnkCambiarRapida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LnkCambiarRapida.Click

        PanelTickets.Visible = False
        PanelBusquedaRapida.Visible = True

    End Sub

    Private Sub BtnMediaHora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMediaHora.Click
        Minutos(-30)
    End Sub

    Private Sub Btn5Minutos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn5Minutos.Click
        Minutos(-5)
    End Sub

    Private Sub BtnTodas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTodas.Click
        BuscarTicketsRapido()
    End Sub

    ''' <summary>
    ''' Example: Min = -30 at 10:15 sets the range from 09:45 to 10:16, with "0945" and "1016" after
    ''' the colons are removed. Each date is taken from the same DateAdd, so a range crossing
    ''' midnight starts on the previous day.
    ''' </summary>
    Protected Sub Minutos(ByVal Min As Integer)
        Dim FHASTA As String
        Dim FDESDE As String

        FDESDE = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now()), DateFormat.ShortTime)
        FHASTA = FormatDateTime(DateAdd(DateInterval.Minute, 1, Now), DateFormat.ShortTime)

        'Fechas Iniciales
        CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Minute, Min, Now), DateFormat.ShortDate)
        CHoraInicial.Text = Replace(FDESDE, ":", "")

        'Fechas Finales
        CFechaFinal.Value = FormatDateTime(DateAdd(DateInterval.Minute, 1, Now), DateFormat.ShortDate)
        CHoraFinal.Text = Replace(FHASTA, ":", "")

        BuscarTicketsRapido()

    End Sub

    Protected Sub BuscarTicketsRapido()

        Dim Sql As String = ""
        Dim Desde As String
        Dim Hasta As String

        ' Expects four-digit HHMM text. "0945" becomes "09:45" by taking the first and last two
        ' characters.
        Desde = Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        Hasta = Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)

        ' Lists only unbilled cash sales (TipoMov 2, NumEmpresa 0, NumFactura 0) in the chosen
        ' range, newest first. The date and time text is read as day-month-year because of Set
        ' DateFormat dmy.
        Sql = "Set DateFormat dmy " &
      "Select NumEs, NumMov, NumPosCarga, Volumen, Monto, Fecha=convert(char(16),Fecha,20), " &
      "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador) " &
      "From TMovs Where Fecha Between '" & Replace(CFechaInicial.Value, "'", "''") & " " & Replace(Desde, "'", "''") & "' and '" & Replace(CFechaFinal.Value, "'", "''") & " " & Replace(Hasta, "'", "''") & "' and TipoMov = 2 and NumEmpresa = 0 and (NumPosCarga > 0 or Producto > 3) and NumFactura = 0 " &
      " Order By Fecha Desc"

        ' The query text is kept in session because DatosTickets_PageIndexChanged rebinds from it.
        ' The page index resets to 0 so a new search does not open on a page past its end.
        Session("Sql") = Sql
        DatosTickets.CurrentPageIndex = 0
        DoDataBind(Sql)

    End Sub

    ''' <summary>
    ''' Fills a DataSet instead of binding a reader because DataGrid's built-in paging needs a
    ''' source that can be counted and indexed, which a DataView provides.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Con As String = Application("Conexion")
        Dim Adapter As SqlClient.SqlDataAdapter = Nothing
        Dim Data As DataSet

        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Adapter = New SqlClient.SqlDataAdapter(Sql, Conn)
            Data = New DataSet()
            Adapter.Fill(Data, "TMovs")
            DatosTickets.DataSource = Data.Tables("TMovs").DefaultView
            DatosTickets.DataBind()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The grid's delete command is used to pick a single ticket for invoicing. The comparison with
    ''' "0" is textual, so an empty cell fails it and nothing happens.
    ''' </summary>
    Private Sub DatosTickets_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTickets.DeleteCommand
        TipoBusqueda.Text = "1"
        If e.Item.Cells(2).Text > "0" Then
            BuscarTickets(e.Item.Cells(2).Text)
            DoDataBindTicketsFactura(e.Item.Cells(2).Text)
            PanelBusquedaRapida.Visible = False
            PanelFactura.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Binds the tickets that can still be invoiced: unbilled cash sales dated after the expiry
    ''' cutoff, filtered further by the user's reprint rule. CTickets is rebuilt from the rows
    ''' returned, so it never holds a ticket the query excluded.
    ''' </summary>
    Protected Sub DoDataBindTicketsFactura(ByVal Tickets As String)

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Con As String = Application("Conexion")
        Dim Adapter As SqlClient.SqlDataAdapter = Nothing
        Dim Data As DataSet
        Dim I As Integer
        Dim Sql As String = ""

        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Set DateFormat dmy " &
                  "Select NumEs, NumMov, NumPosCarga, Volumen, Monto, Fecha=convert(char(16),Fecha,20), " &
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador) " &
                  "From TMovs Where NumMov in (" & Tickets & ") and TipoMov = 2 and NumFactura = 0 and (NumPosCarga > 0 or Producto > 3) and Fecha > '" & Replace(CFechaCaducidad.Text, "'", "''") & "' and NumEmpresa = 0 "

            Dim tipo As String
            tipo = CPermitirTicketsReImpresos.Text.Trim
            ' Rule "1" allows tickets printed at most once, and rule "2" allows only those printed
            ' exactly once. Any other value adds no print filter.
            If tipo = "1" Then
                Sql = Sql & " and NumImpresiones <= 1 "
            ElseIf tipo = "2" Then
                Sql = Sql & " and NumImpresiones = 1 "
            End If

            Sql = Sql & " Order By Fecha"

            Adapter = New SqlClient.SqlDataAdapter(Sql, Conn)
            Data = New DataSet()
            Adapter.Fill(Data, "TMovs")
            DatosTicketsFacturar.DataSource = Data.Tables("TMovs").DefaultView

            DatosTicketsFacturar.DataBind()
            CTickets.Text = ""
            For I = 0 To DatosTicketsFacturar.Items.Count - 1
                If CTickets.Text <> "" Then CTickets.Text = CTickets.Text & ","
                CTickets.Text = CTickets.Text & DatosTicketsFacturar.Items(I).Cells(1).Text
            Next

        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Shows why entered tickets were rejected. It binds the entered tickets that are not eligible
    ''' and writes a reason into cell 8. It then lists the tickets that do not exist and keeps the
    ''' eligible list for BtnFolios2.
    ''' </summary>
    Protected Sub DoDataBindMalos(ByVal TicketsIn As String, ByVal TicketsEncontrados As String)

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Con As String = Application("Conexion")
        Dim Adapter As SqlClient.SqlDataAdapter = Nothing
        Dim Data As DataSet
        Dim I As Integer
        Dim Sql As String = ""
        Dim TicketsMalos As String = ""

        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The NOT IN clause is left out when nothing was found, because an empty list in
        ' parentheses is not valid SQL.
        If TicketsEncontrados = "" Then
            Sql = "Select NumEs, NumMov, Volumen, Monto, Fecha=convert(char(16),Fecha,20), NumFactura, NumEmpresa, NumImpresiones, " &
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " &
                "Factura=(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+LTrim(RTrim(str(NumFactura))), " &
                  "RazonSocial=(Select Left(RazonSocial, 30) From TEmpresas Where NumEmpresa = TMovs.NumEmpresa) " &
                  "From TMovs Where NumMov in (" & TicketsIn & ") " &
                  "Order By Fecha"
        Else
            Sql = "Select NumEs, NumMov, Volumen, Monto, Fecha=convert(char(16),Fecha,20), NumFactura, NumEmpresa, NumImpresiones, " &
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " &
                  "Factura=(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+LTrim(RTrim(str(NumFactura))), " &
                  "RazonSocial=(Select Left(RazonSocial, 30) From TEmpresas Where NumEmpresa = TMovs.NumEmpresa) " &
                  "From TMovs Where NumMov in (" & TicketsIn & ") and NumMov Not in (" & TicketsEncontrados & ") " &
                  "Order By Fecha"
        End If


        Try
            Adapter = New SqlClient.SqlDataAdapter(Sql, Conn)
            Data = New DataSet()
            Adapter.Fill(Data, "TMovs")
            DatosTicketsMalos.DataSource = Data.Tables("TMovs").DefaultView
            DatosTicketsMalos.DataBind()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        'Llenar los Motivos del rechazo
        For I = 0 To DatosTicketsMalos.Items.Count - 1
            If TicketsMalos <> "" Then TicketsMalos = TicketsMalos & ","
            TicketsMalos = TicketsMalos & DatosTicketsMalos.Items(I).Cells(1).Text
            'Verificar si el Ticket Caduco
            If CDate(DatosTicketsMalos.Items(I).Cells(7).Text) < CDate(CFechaCaducidad.Text) Then
                DatosTicketsMalos.Items(I).Cells(8).Text = "Ticket Caducado"
            End If
            'Verificar el Ticket que no pertenece a Empresa
            If CDbl(DatosTicketsMalos.Items(I).Cells(9).Text) > 0 Then
                DatosTicketsMalos.Items(I).Cells(8).Text = "Ticket otra Empresa"
            End If
            'Verificar el Ticket ya Facturado
            If CDbl(DatosTicketsMalos.Items(I).Cells(10).Text) > 0 Then
                DatosTicketsMalos.Items(I).Cells(8).Text = "Ticket Facturado"
            End If

            'Verificar Re Impresiones
            Select Case CPermitirTicketsReImpresos.Text
                Case "1"
                    If CInt(DatosTicketsMalos.Items(I).Cells(11).Text) > 1 Then
                        DatosTicketsMalos.Items(I).Cells(8).Text = "Ticket Impreso " & DatosTicketsMalos.Items(I).Cells(11).Text & " Veces"
                    End If
                Case "2"
                    If CInt(DatosTicketsMalos.Items(I).Cells(11).Text) <> 1 Then
                        DatosTicketsMalos.Items(I).Cells(8).Text = "Ticket Impreso " & DatosTicketsMalos.Items(I).Cells(11).Text & " Veces"
                    End If
            End Select

        Next

        'Llenar la lista de los que no se Encontraron
        NoEncontrados(TicketsIn, TicketsEncontrados, TicketsMalos)

        ' BtnFolios2_Click invoices just these eligible tickets when the user accepts leaving the
        ' rejected ones out.
        CFoliosEncontrados.Text = TicketsEncontrados

    End Sub

    ''' <summary>
    ''' Lists entered tickets that appear neither among the eligible nor the rejected rows, meaning
    ''' no movement with that number was returned. Matching is by text, so "012" typed by the user
    ''' does not match 12 from the database.
    ''' </summary>
    Protected Sub NoEncontrados(ByVal TicketsIn As String, ByVal TicketsEncontrados As String, ByVal TicketsMalos As String)
        Dim A As Array
        Dim B As Array
        Dim C As Array
        Dim Encontro As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim Maximo As Integer

        LTicketsNoEncontrados.Text = ""
        'Obtener los Tickets que no se usan
        'Preparar los Arreglos

        A = Split(TicketsIn, ",")
        B = Split(TicketsEncontrados, ",")
        C = Split(TicketsMalos, ",")

        ' J runs to the larger upper bound of B and C. An index past the end of the shorter array
        ' throws, and that error is swallowed. Setting J to Maximo ends the inner loop once a
        ' match is found. Example: entered 4,9,12 with found 4 and rejected 9 lists "12".
        Maximo = UBound(B)
        If Maximo < UBound(C) Then Maximo = UBound(C)

        For I = 0 To UBound(A)
            For J = 0 To Maximo
                Encontro = False
                Try
                    If A(I) = B(J) Then
                        Encontro = True
                        J = Maximo
                    End If
                Catch ex As Exception
                End Try
                Try
                    If A(I) = C(J) Then
                        Encontro = True
                        J = Maximo
                    End If
                Catch ex As Exception
                End Try
            Next
            If Not Encontro Then
                If LTicketsNoEncontrados.Text <> "" Then LTicketsNoEncontrados.Text = LTicketsNoEncontrados.Text & ", "
                LTicketsNoEncontrados.Text = LTicketsNoEncontrados.Text & A(I).ToString
            End If
        Next

    End Sub
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=5")
    End Sub
    ''' <summary>
    ''' Paging reruns the stored quick-search query, so the page shows the same range even if the
    ''' hour boxes were edited since.
    ''' </summary>
    Private Sub DatosTickets_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTickets.PageIndexChanged
        DatosTickets.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnFolios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFolios.Click
        If CFolios.Text <> "" Then
            ' Uses the typed folio list. On success TipoBusqueda "1" makes later back-navigation
            ' return to the quick search.
            If BuscarTickets(CFolios.Text) Then
                PanelBusquedaRapida.Visible = False
                PanelFactura.Visible = True
                TipoBusqueda.Text = "1"
            End If
        End If
    End Sub

    Private Sub ChkRedondeo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRedondeo.CheckedChanged
        ' Reruns the search on the current list so the totals switch between rounded and exact
        ' amounts.
        BuscarTickets(CTickets.Text)
    End Sub

    Private Sub BtnFolios2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFolios2.Click
        ' Invoices only the eligible tickets found during the failed search and hides the
        ' rejected-ticket panel.
        If CFoliosEncontrados.Text <> "" Then
            If BuscarTickets(CFoliosEncontrados.Text) Then
                CFolios.Text = CFoliosEncontrados.Text
                PanelBusquedaRapida.Visible = False
                PanelMedio.Visible = False
                PanelFactura.Visible = True
                TipoBusqueda.Text = "1"
            End If
        End If
    End Sub
    Protected Sub DropNumSerie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropNumSerie.SelectedIndexChanged
        CambioSerie()
    End Sub
    ''' <summary>
    ''' Electronic series show the electronic control, hide the emission date and force it to today
    ''' in both the field and the session. Other series just hide the control. If the query fails,
    ''' the empty Catch leaves the controls as they were, and Finally still closes the connection.
    ''' </summary>
    Protected Sub CambioSerie()

        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Con As String = Application("Conexion")

        Try
            Conn = New SqlClient.SqlConnection(Con)
            Conn.Open()
            Cmd.Connection = Conn
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obtener SerieElectronica
        Try
            Sql = "Select SerieElectronica From TSeriesFact Where NumSerie = " & DropNumSerie.SelectedItem.Value.ToString
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            dr = Cmd.ExecuteReader
            dr.Read()
            If dr("SerieElectronica") = 1 Then
                controlFacturacionElectronica.Visible = True
                CFechaEmision.Visible = False
                LFechaEmision.Visible = False
                Session("FechaEmision") = FormatDateTime(Now, DateFormat.ShortDate)
                CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
            Else
                controlFacturacionElectronica.Visible = False
            End If
            dr.Close()
        Catch ex As Exception
        Finally
            Conn.Close()
        End Try
    End Sub
    Protected Sub CTipoPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CTipoPago.SelectedIndexChanged
        CambioTipoPago()
    End Sub

    ''' <summary>
    ''' Matches "EFECTIVO" after trimming and uppercasing. That branch hides and clears the account
    ''' and leaves lblComentariosMetodoPago with whatever text it already holds, which the
    ''' comment-count check still uses.
    ''' </summary>
    Protected Sub CambioTipoPago()

        If CTipoPago.SelectedItem.Text.Trim.ToUpper = "EFECTIVO" Then
            'Ocultar
            lblNumCtaPago.Visible = False
            txtNumCtaPago.Visible = False
            txtNumCtaPago.Text = ""
        Else
            'cta de pago tarjeta
            'Mostar
            lblNumCtaPago.Visible = True
            txtNumCtaPago.Visible = True

            Dim Conn As SqlClient.SqlConnection = Nothing
            Dim Cmd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim Con As String = Application("Conexion")

            Try
                Conn = New SqlClient.SqlConnection(Con)
                Conn.Open()
                Cmd.Connection = Conn
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                Sql = "Select Comentarios From TTPago Where Tipopago = " & CTipoPago.SelectedItem.Value.ToString
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Sql
                dr = Cmd.ExecuteReader
                ' When no row matches, the label keeps its previous format text.
                If dr.Read() Then
                    lblComentariosMetodoPago.Text = dr("Comentarios").ToString.Trim
                End If

            Catch ex As Exception
            End Try
            Conn.Close()
        End If

    End Sub
End Class
