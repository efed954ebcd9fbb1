Imports System.Drawing
Partial Class factura_credito_tickets
    Inherits System.Web.UI.Page


    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada de método
    'No la modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


#End Region

    ''' <summary>
    ''' Runs on every request. It resolves the user identifier, makes sure an invoice series is
    ''' chosen, checks permissions, and loads the series and the workstation number. Only on the
    ''' first request does it load the comment, the payment types and the company, plus the tickets
    ''' when a movement number arrives. It ends every request by refreshing the emission date and
    ''' the IVA rate. The error paths leave through Response.Redirect, which ends the request, so
    ''' later steps rely on earlier ones having succeeded.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Validar los parámetros recibidos del Selvoto_Operacion.
        Try
            ' The identifier is resolved from the client address and the incoming idenvalidar2
            ' value, then copied into the idenvalidar control so the rendered page carries it; the
            ' permission checks below read it back from the session.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session ID is kept under a second key because the workstation lookup further
            ' down searches TEstacionesTrabajo by this value.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' One command object serves every query in this method. Its Parameters collection is never
        ' cleared here, so each query also carries the parameters added before it, and every
        ' parameter name added in this method must stay distinct.
        Dim Cmd As SqlClient.SqlCommand
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Selecciona As String
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim ConexionIn As String
        Cmd = New SqlClient.SqlCommand
        Selecciona = ""
        ConexionIn = Application("Conexion")
        ' An unset session value compares equal to the empty string in VB, so a visit without a
        ' chosen series also lands here. Session("Regresar") holds the address the series page
        ' sends the user back to, with the company and movement numbers preserved.
        If Session("NumSerie1") = "" Then
            Session("Regresar") = "/privivan/facturacion/factura_credito/factura_credito_tickets.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumMov=" & Request("NumMov")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=79")
        End If

        ' Only the value "1" in NumSerie2 lets the user switch series from this page.
        If Session("NumSerie2") = "1" Then
            BtnCambiarSerie.Visible = True
        Else
            BtnCambiarSerie.Visible = False
        End If
        CNumEmpresa.Text = Request("NumEmpresa")

        ' The outer Try exists for its Finally, which closes the connection however the method
        ' leaves, including through a redirect.
        Try
        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'verificar Permisos de Usuario
        Dim obj As New ClassSelvoto
        ' Permiso returns a status code. 0 goes to the error page, while -1 and 2 go back to the
        ' operations menu with the four session messages it displays. 1 fills the user nickname
        ' and the user number later sent as @NumUsuario. Any other value matches no case and the
        ' page continues.
        Select Case obj.Permiso(Application("Conexion"), Session("idenvalidar"), 77)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Factura Credito Tickets"
                Session("mensaje3") = "Opcion: Facturacion Credito"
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
        'Fin Verificar Permisos de Usuario

        Select Case obj.Permiso(Application("Conexion"), Session("idenvalidar"), 103)
            ' Apart from status 0, this second check doesn't block the page; its outcome is stored
            ' as "0" or "1" in Opcion103, which decides below whether the emission date can be
            ' edited on electronic series.
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("Opcion103") = "0"
            Case 1
                Session("Opcion103") = "1"
        End Select

        ' DR.Read isn't checked, so a series number with no row makes the next field access throw;
        ' the Catch then sends the user to pick a series again instead of to the error page.
        Try
            Selecciona = "Select 	NumSerie, Descripcion, NumFacturaSerie, SerieElectronica From TSeriesFact " & _
                         "Where NumSerie = @NumSerie1"
            Cmd.Parameters.AddWithValue("@NumSerie1", Session("NumSerie1"))
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            DR = Cmd.ExecuteReader
            DR.Read()
            CNumFactura.Text = DR("NumFacturaSerie")
            CNumSerie.Text = DR("NumSerie")
            CDescripcionSerie.Text = DR("Descripcion")
            ' Description and counter are joined for display, e.g. a description "A" and counter
            ' 125 give "A125".
            LNumFactura.Text = DR("Descripcion") + DR("NumFacturaSerie").ToString

            ' For an electronic series, users with Opcion103 = 1 may pick the emission date;
            ' others get the field hidden and fixed to today, both in the field and in
            ' Session("FechaEmision").
            If DR("SerieElectronica") = 1 Then
                controlFacturacionElectronica.Visible = True                            ' hacer visible al control que se utiliza para saber si la factura es electronica o no
                If Session("Opcion103") = 1 Then
                    CFechaEmision.Visible = True
                    LFechaEmision.Visible = True
                Else
                    CFechaEmision.Visible = False
                    LFechaEmision.Visible = False
                    Session("FechaEmision") = FormatDateTime(Now, DateFormat.ShortDate)
                    CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                End If
            Else
                controlFacturacionElectronica.Visible = False
            End If
            DR.Close()
        Catch
            Session("Regresar") = "/privivan/facturacion/factura_credito/factura_credito_tickets.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumMov=" & Request("NumMov")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End Try

        ' The workstation is looked up by the session ID kept in Session("adaptador"); the & ""
        ' turns a missing session value into an empty string, so the parameter always receives a
        ' string.
        Try
            Selecciona = "Select NumEs From TEstacionesTrabajo " & _
                        "Where Identificador = @Identificador"
            Cmd.Parameters.AddWithValue("@Identificador", Session("adaptador") & "")
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            DR = Cmd.ExecuteReader
            DR.Read()
            CNumEs.Text = DR("NumEs")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        Finally
            If DR IsNot Nothing Then DR.Close()
        End Try

        ' Everything in this block runs only on the first request; on postbacks the handlers below
        ' rebuild what they need.
        If Not Page.IsPostBack Then
            controlFacturacionElectronica.Cambiar(True)         ' forzar a que muestre la factura electronica como esta marcada
            ' The client-side handler relabels and colors the button when clicked, giving feedback
            ' while the postback that creates the invoice runs.
            BtnRealizarFactura.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")
            Session("RealizandoFactura") = "NO"
            Dim DA As SqlClient.SqlDataAdapter = Nothing
            Dim DS As New DataSet

            ' Comment number 4 provides the default text of CInfoAdicional; the empty Catch means
            ' a missing or cancelled comment only leaves the field as it was, without stopping the
            ' page.
            Try
                Selecciona = "Select Comentario From TComentarios " & _
                             "Where NumComentario = 4 and Cancelado = 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                DR = Cmd.ExecuteReader
                DR.Read()
                CInfoAdicional.Text = DR("Comentario")
            Catch
            Finally
                DR.Close()
            End Try

            Try
                ' Each payment type shows its Descripcion and posts its TipoPago code;
                ' RealizarFactura sends that code both to TEmpresas and to the invoicing
                ' procedure.
                Selecciona = "Select * From TTPago "
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                DR = Cmd.ExecuteReader

                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = DR
                CTipoPago.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=68&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
            Finally
                DR.Close()
            End Try

            Try
                ' Direccion is built in SQL from the trimmed street and neighborhood, the city and
                ' the state description taken from TEstados, giving the shape "street
                ' neighborhood, city state".
                Selecciona = "Select NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, TipoPagoDefault, NumCtaPagoDefault, " & _
                             "Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) " & _
                             "From TEmpresas " & _
                             "Where NumEmpresa = @NumEmpresa"
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                DR = Cmd.ExecuteReader
                DR.Read()
                CNumEmpresa.Text = DR("NumEmpresa")
                LRazonSocial.Text = DR("RazonSocial")
                LSiglas.Text = DR("Siglas")
                LRFC.Text = DR("RFC")
                LDireccion.Text = DR("Direccion")

                txtNumCtaPago.Text = Trim(DR("NumCtaPagoDefault"))
                ' The company's default payment type is preselected; when that code isn't in the
                ' list, FindByValue returns Nothing and IndexOf returns -1.
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(DR("TipoPagoDefault")))

                ' CambioTipoPago must run after the default type is selected, because it shows or
                ' hides the account field and loads the comment format that the invoice button
                ' later checks against.
                CambioTipoPago()

                ' A date already kept in the session wins over today's date, so a date chosen
                ' earlier in the session survives a new visit.
                If Session("FechaEmision") = "" Then
                    CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                Else
                    CFechaEmision.Value = Session("FechaEmision")
                End If
                ' The two validators bound the emission date: the lower limit comes from
                ' Fechas.FechaFacturacionInicial(-1) and the upper limit is today.
                REFechaEmision.ValueToCompare = Fechas.FechaFacturacionInicial(-1)
                REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=160&ref=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))

            Finally
                DR.Close()
            End Try

            CNumMov.Text = Request("NumMov")

            ' A movement number in the query string starts the direct mode. The page goes straight
            ' to the invoice for that ticket in quick-search mode. When BuscarTickets finds
            ' nothing billable for this company, it goes back to the self-service page instead.
            If Request("NumMov") <> "" Then
                If BuscarTickets(CNumMov.Text) Then
                    DoDataBindTicketsFactura(CNumMov.Text)
                    PanelBusquedaRapida.Visible = False
                    PanelFactura.Visible = True
                    TipoBusqueda.Text = "1"
                Else
                    Response.Redirect("/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=" + Session("idenvalidar") + "&VerificaDespachador=0")
                End If
            End If
        End If

        ' Runs on every request, so the session holds the last emission date shown in the field,
        ' which Page_Load reuses on the next first visit.
        If CFechaEmision.Value <> "" Then
            Session("FechaEmision") = CFechaEmision.Value
        End If

        ' The IVA rate depends on the emission date; DameIVA signals failure with a negative
        ' number.
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), CFechaEmision.Value)

        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If
        Finally
            If Conn IsNot Nothing Then Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Mode "2" marks a search from the ticket list panel; the 0 becomes the string "0", which
    ''' makes BuscarTickets read the list from the posted Tickets value.
    ''' </summary>
    Private Sub BtnBuscarTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarTickets.Click
        TipoBusqueda.Text = "2"
        If BuscarTickets(0) Then
            PanelFactura.Visible = True
        End If
    End Sub

    ' @UnTicket = 0 busca en la caja 
    ' cualquier otra cosa = buscar en @UnTicket
    Protected Function BuscarTickets(ByVal UnTicket As String) As Boolean
        ' Builds the ticket list, checks that at least one ticket is billable for the current
        ' company, and fills the ticket grid, the summary and the totals. It returns False only
        ' when nothing is billable; database errors end on the error page instead of returning.
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim con As Integer
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim Cmd As New SqlClient.SqlCommand,
            Selecciona As String = ""
        Dim ConexionIn As String
        Dim A As Array
        Dim campoSuma As String
        Dim clientesMovs As String

        ConexionIn = Application("Conexion")
        ' "0" is the only value that means "read the posted list"; any other text, including an
        ' empty string, is parsed as the list itself.
        If UnTicket = "0" Then
            clientesMovs = Request("Tickets")
        Else
            clientesMovs = UnTicket
        End If

        ' Commas become spaces so both separators work. Each token must convert with CInt to a
        ' number above zero; tokens that fail throw and are skipped by the empty Catch. For "12,
        ' 7,abc,-3" the tokens are "12", "", "7", "abc" and "-3", giving "12,7". CInt also rounds
        ' a token such as "7.6" to 8.
        clientesMovs = Replace(clientesMovs, ",", " ")
        A = Split(clientesMovs, " ")
        clientesMovs = ""
        For con = 0 To UBound(A)
            Try
                If CInt(A(con)) > 0 Then
                    If clientesMovs <> "" Then
                        clientesMovs = clientesMovs + ","
                    End If
                    clientesMovs = clientesMovs + CInt(A(con)).ToString
                End If
            Catch
            End Try
        Next

        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        If ChkRedondeo.Checked Then
            campoSuma = "Sum(Round(Monto, 0))"
        Else
            campoSuma = "Sum(Monto)"
        End If

        ' If no token survived, the list is empty and the SQL built from it has an empty IN list,
        ' which the server rejects; that error reaches the Catch below and the error page.
        Try
            'Primero valida que los Tickets Existan
            DoDataBindFactura(clientesMovs)
            'Si Encuentra un movimiento Facturado o de otra empresa, lo quita de la lista para que no lo Facture
            If DatosFacturaAux.Items.Count = 0 Then
                ' With nothing billable the invoice panel is hidden and the panel matching the
                ' current search mode reappears ("1" quick search, otherwise the ticket list),
                ' with the summary explaining why.
                PanelFactura.Visible = False
                If TipoBusqueda.Text = "1" Then
                    PanelBusquedaRapida.Visible = True
                Else
                    PanelTickets.Visible = True
                End If
                ResumenTickets(clientesMovs)
                Mensaje.alert("Estos Movimientos Ya estan Facturados o No son Ventas de Contado. Vea el Resumen para identificar cuantos movimientos de cada tipo se encontraron")
                Conn.Close()
                Conn = Nothing
                Return False
            End If
            Try
                ' The grid lists this company's unbilled TipoMov 3 movements, whether the list
                ' names the movement itself or the NumMovFact it is linked to.
                Selecciona = "Select NumMov From TMovs " &
                             "Where (NumMov in (" & clientesMovs & ") or NumMovFact in (" & clientesMovs & ")) and NumFactura = 0 and TipoMov = 3 and NumEmpresa = @NumEmpresa Order By NumMov"
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                DR = Cmd.ExecuteReader
                Tickets.DataSource = DR
                Tickets.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
            Finally
                DR.Close()
                Conn.Close()
                Conn = Nothing
            End Try
            ' CTickets is set to the parsed list here, but DoDataBindTicketsFactura at the end
            ' replaces it with the movement numbers actually found.
            CTickets.Text = clientesMovs
            ResumenTickets(clientesMovs)
            ' Same totals DoDataBindFactura already set, recalculated from cell 4 (amount with
            ' IVA) and cell 8 (IVA) of each summary row. For example, amounts 1160 and 580 with
            ' IVA 160 and 80 give a total of 1740, IVA of 240 and a subtotal of 1500.
            Dim TotalF As Double,
                TotalIVA As Double
            For con = 0 To DatosFacturaAux.Items.Count - 1

                ' The Finally refreshes the three labels on every pass, so if a cell fails to
                ' convert, the labels show the sums up to the previous row before the exception
                ' reaches the outer Catch.
                Try
                    TotalF = TotalF + DatosFacturaAux.Items(con).Cells(4).Text
                    TotalIVA = TotalIVA + DatosFacturaAux.Items(con).Cells(8).Text

                    'El Total de la Factura Debe ser Sin IVA
                Finally
                    LSubtotal.Text = FormatCurrency(TotalF - TotalIVA)
                    LTotal.Text = FormatCurrency(TotalF)
                    LIVA.Text = FormatCurrency(TotalIVA)
                End Try
            Next
            PanelFactura.Visible = True
            PanelTickets.Visible = False
            PanelBusquedaRapida.Visible = False
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try
        ' Fills the ticket detail grid and rewrites CTickets with the movement numbers found, in
        ' date order; RealizarFactura stamps exactly that list.
        DoDataBindTicketsFactura(clientesMovs)

        Return True
    End Function

    ''' <summary>
    ''' Counts the listed movements by company, movement type and invoice number on its own
    ''' connection and shows how many fall in each category, plus how many weren't found.
    ''' </summary>
    Protected Sub ResumenTickets(ByVal Tickets As String)
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim Selecciona As String = ""
        Dim ConexionIn As String

        Tickets = ListaNumerica(Tickets)
        ConexionIn = Application("Conexion")
        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Dim A As Array
            Dim CuantosEmpresa As Integer = 0,
                CuantosEmpresaContado As Integer = 0,
                CuantosFacturados As Integer = 0,
                CuantosEmpresaOtros As Integer = 0,
                CuantosContado As Integer = 0,
                CuantosOtraEmpresa As Integer = 0

            ' Grouping returns one row per company, type and invoice combination with its count,
            ' and the loop adds each count to a bucket. Rows of this company with TipoMov 0, 1 or
            ' 3 count as unbilled or billed according to NumFactura. TipoMov 2 and the remaining
            ' types of this company have their own buckets, and other companies go to
            ' CuantosOtraEmpresa.
            Selecciona = "Select Count(*) as Cuantos, NumEmpresa, TipoMov, NumFactura From TMovs " & _
                         "Where 	(NumMov in (" & Tickets & ") and NumEmpresa > 0) or (NumMovFact in (" & Tickets & ") and NumEmpresa > 0)" & _
                         "Group By NumEmpresa, TipoMov, NumFactura"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            DR = Cmd.ExecuteReader
            Dim NumEmp As String,
                TipoMov As String,
                NumFactura As String
            While DR.Read
                NumEmp = Trim(DR("NumEmpresa"))
                If NumEmp = Trim(CNumEmpresa.Text) Then
                    TipoMov = Trim(DR("TipoMov"))
                    If TipoMov = "0" OrElse TipoMov = "1" OrElse TipoMov = "3" Then
                        NumFactura = Trim(DR("NumFactura"))
                        If NumFactura = "0" Then
                            CuantosEmpresa += DR("Cuantos")
                        Else
                            CuantosFacturados += DR("Cuantos")
                        End If
                    ElseIf TipoMov = "2" Then
                        CuantosEmpresaContado += DR("Cuantos")
                    Else
                        CuantosEmpresaOtros += DR("Cuantos")
                    End If

                ElseIf NumEmp = "0" Then
                    CuantosContado += DR("Cuantos")
                Else
                    CuantosOtraEmpresa += DR("Cuantos")
                End If
            End While
            A = Split(Tickets, ",")
            LCuantosEmpresa.Text = CuantosEmpresa.ToString
            LCuantosFacturados.Text = CuantosFacturados.ToString
            LCuantosEmpresaContado.Text = CuantosEmpresaContado.ToString
            LCuantosContado.Text = CuantosContado.ToString
            LCuantosOtraEmpresa.Text = CuantosOtraEmpresa.ToString
            LCuantosEmpresaOtros.Text = CuantosEmpresaOtros.ToString
            ' The not-found count is the number of listed items minus every counted row, e.g. a
            ' list of 5 items with 2 unbilled and 1 billed leaves 2 not found.
            LNoEncontrados.Text = (A.Length - CuantosEmpresa - CuantosFacturados - CuantosEmpresaContado - CuantosEmpresaOtros - CuantosContado - CuantosOtraEmpresa).ToString
            PanelResumen.Visible = True
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        Finally
            DR.Close()
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the invoice lines for the given list: one row per product, price and IEPS combination
    ''' of the company's unbilled TipoMov 3 movements. The rows are bound to DatosFacturaAux (read
    ''' by code) and DatosFactura, and the subtotal, IVA and total labels are set. The normalized
    ''' list is kept in Session("TicketsIn") so RealizarFactura can rebuild the same lines when
    ''' billing.
    ''' </summary>
    Protected Sub DoDataBindFactura(ByVal TicketsIn As String)
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim con As Integer
        Dim DR As SqlClient.SqlDataReader = Nothing
        Dim Selecciona As String = ""
        Dim ConexionIn As String
        Dim campoSuma As String

        TicketsIn = ListaNumerica(TicketsIn)
        Session("TicketsIn") = TicketsIn
        ConexionIn = Application("Conexion")
        ' With rounding on, each movement's amount is rounded to whole units before summing, e.g.
        ' 100.40 and 50.40 give 150 instead of 150.80. The same expression feeds the desglosed
        ' amount and the IVA.
        If ChkRedondeo.Checked Then
            campoSuma = "Sum(Round(Monto, 0))"
        Else
            campoSuma = "Sum(Monto)"
        End If

        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' DMY makes SQL Server read the @FechaEmision string as day/month/year for the dbo
        ' functions. PrecioDesglosado passes volume 1, so the function works on the unit price,
        ' and both desglosed values are rounded to two decimals. The order matches the cells
        ' RealizarFactura reads: 0 Volumen, 1 Descripcion, 2 Precio, 3 IEPS, 4 Monto, 7 TotalIEPS,
        ' 8 TotalIVA.
        Selecciona = "Set DateFormat DMY " & _
                     "Select 	Volumen = Sum(Volumen), " & _
                             "Descripcion = TProductos.Descripcion, " & _
                             "Precio = TMovs.Precio, " & _
                             "IEPS = TMovs.IEPS, " & _
                             "Monto = " & campoSuma + ", " & _
                             "PrecioDesglosado = Round(dbo.MontoSinIVAConIEPS(TMovs.Precio, 1, TMovs.IEPS, @FechaEmision), 2), " & _
                             "MontoDesglosado = Round(dbo.MontoSinIVAConIEPS(" + campoSuma & ", Sum(TMovs.Volumen), TMovs.IEPS, @FechaEmision), 2), " & _
                             "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, " & _
                             "TotalIVA  = dbo.MontoIVA(" + campoSuma & ", SUM(TMovs.Volumen), TMovs.IEPS, @FechaEmision) " & _
                             "From TMovs, TProductos " & _
                             "Where 	TMovs.Producto = TProductos.Producto and (NumMov in (" & TicketsIn & ") or NumMovFact in (" & TicketsIn & ")) and NumFactura = 0 and TipoMov = 3 and NumEmpresa = @NumEmpresa " &
                             "Group By TProductos.Descripcion, TMovs.Precio, TMovs.IEPS"
        Cmd.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value.ToString)
        Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)

        Cmd.CommandTimeout = Variables.TimeOutCommand
        Cmd.CommandText = Selecciona
        ' A data reader is forward-only and can be bound once, so the same command runs a second
        ' time to fill the visible grid; with no Try around these calls, a query error propagates
        ' to the caller.
        DR = Cmd.ExecuteReader
        DatosFacturaAux.DataSource = DR
        DatosFacturaAux.DataBind()
        DR.Close()

        DR = Cmd.ExecuteReader
        DatosFactura.DataSource = DR
        DatosFactura.DataBind()
        DR.Close()

        Conn.Close()
        Conn = Nothing
        Dim TotalF As Double,
            TotalIVA As Double
        ' Cell 4 gives each row's amount with IVA and cell 8 its IVA; the subtotal is their
        ' difference, and the Finally updates the labels after every row.
        For con = 0 To DatosFacturaAux.Items.Count - 1

            Try
                TotalF = TotalF + DatosFacturaAux.Items(con).Cells(4).Text
                TotalIVA = TotalIVA + DatosFacturaAux.Items(con).Cells(8).Text

                'El Total de la Factura Debe ser Sin IVA
            Finally
                LSubtotal.Text = FormatCurrency(TotalF - TotalIVA)
                LTotal.Text = FormatCurrency(TotalF)
                LIVA.Text = FormatCurrency(TotalIVA)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The comment text must have as many comma-separated parts as the format text shown for the
    ''' payment type; e.g. a format with one comma needs exactly one comma in the comments. Split
    ''' returns one element for text without commas, even when empty, so an empty comment passes
    ''' when the format has no comma.
    ''' </summary>
    Private Sub BtnRealizarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFactura.Click
        Dim infoAdicional As String = CInfoAdicional.Text
        Dim seccion As String() = infoAdicional.Split(",")
        Dim tipoPago As String = lblComentariosMetodoPago.Text
        Dim seccionPago As String() = tipoPago.Split(",")

        If seccion.Length = seccionPago.Length Then
            RealizarFactura()
        Else
            lblComentariosMetodoPago.ForeColor = Color.Red
            ' VB doesn't interpret "\n", so these backslash sequences reach Mensaje.alert as
            ' typed.
            Dim texto As String = "Complete la informacion en el campo Comentarios, en el formato especificado bajo el mismo campo\n\n" & lblComentariosMetodoPago.Text
            texto = texto & ", el formato especificado utiliza " & seccionPago.Length.ToString & " valores y se han especificado " & seccion.Length.ToString
            Mensaje.alert(texto)
        End If
    End Sub

    ''' <summary>
    ''' Creates the invoice in one transaction. It saves the company's payment defaults, inserts the
    ''' invoice lines, stamps the tickets with the invoice and series numbers, calls FacturaCredito
    ''' and optionally stores the account number. It then commits, prints through
    ''' Facturas.ImprimirFactura and redirects. Each database write that fails rolls back and
    ''' redirects to the error page, and the redirect ends the request before the next step runs.
    ''' </summary>
    Private Sub RealizarFactura()

        Dim Cmd As New SqlClient.SqlCommand
        Dim Selecciona As String = ""
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim ConexionIn As String
        ConexionIn = Application("Conexion")
        Dim Comentarios As String = ""
        Dim FechaFinal As String = ""
        Dim ArchivoFac As String = ""
        Dim Trans As SqlClient.SqlTransaction = Nothing

        Dim DR As SqlClient.SqlDataReader = Nothing

        Try
        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()
            Trans = Conn.BeginTransaction

            Cmd.Connection = Conn
            Cmd.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The IVA rate is fetched again because the emission date may have changed since the page
        ' loaded.
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), CFechaEmision.Value)

        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If

        ' Rebuilds the invoice lines from Session("TicketsIn") on a separate connection outside
        ' the transaction, so the rows billed below are the movements still unbilled at this
        ' moment rather than what was on screen.
        DoDataBindFactura(Session("TicketsIn"))

        Dim Volumen As String,
            Descrip As String,
            Precio As String,
            Monto As String,
            con As Integer,
            IEPS As String, TotalIEPS As String, Tiva As String
        Dim ImporteTotal As Double

        Try
            ' The chosen payment type and account become the company's defaults, which Page_Load
            ' preselects the next time this company is invoiced.
            Selecciona = "Update TEmpresas " &
            "Set TipoPagoDefault = @TipoPago, " &
                "NumCtaPagoDefault = @NumCtaPago " &
            "Where NumEmpresa = @NumEmpresa"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try

        ' Each summary row becomes one invoice line unless ChkComentarios is checked. The numeric
        ' cell texts go into the statement as written, and the description is a parameter.
        ' Comentarios accumulates a readable text of the form "quantity Litros de product (price)
        ' " per row, later passed to FacturaCredito.
        For con = 0 To DatosFacturaAux.Items.Count - 1
            Volumen = DatosFacturaAux.Items(con).Cells(0).Text 'Volumen
            Descrip = DatosFacturaAux.Items(con).Cells(1).Text 'Descripcion
            Precio = DatosFacturaAux.Items(con).Cells(2).Text 'Precio
            IEPS = DatosFacturaAux.Items(con).Cells(3).Text 'IEPS
            Monto = DatosFacturaAux.Items(con).Cells(4).Text 'Monto
            TotalIEPS = DatosFacturaAux.Items(con).Cells(7).Text 'Total IEPS
            Tiva = DatosFacturaAux.Items(con).Cells(8).Text 'Total IVA
            ' ImporteTotal is summed whether or not lines are inserted, since both the single-line
            ' case and FacturaCredito use it.
            ImporteTotal = ImporteTotal + DatosFacturaAux.Items(con).Cells(4).Text

            If Not ChkComentarios.Checked Then
                Selecciona = "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " & _
                             "Values (@NumFactura, @NumSerie," & Volumen & ",@Descripcion," & Precio & "," & Monto & ", " & IEPS & ", " & TotalIEPS & ", " & Tiva & ")"
                Comentarios = Comentarios & FormatNumber(Volumen) & " Litros de " & Trim(Descrip) & " (" & FormatCurrency(Precio) & ") "
                Try
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                    Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                    Cmd.Parameters.AddWithValue("@Descripcion", Descrip)
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Selecciona
                    Cmd.ExecuteNonQuery()
                Catch
                    Trans.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=131&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
                End Try
            End If
        Next

        ' With ChkComentarios checked, a single line carries the user's comments as description
        ' and the whole amount. Its IVA is extracted from the IVA-inclusive total, e.g. 1160 at a
        ' rate of 16 gives 1160 / 1.16 × 0.16 = 160. CInfoAdicional is emptied so that text isn't
        ' also sent as @InfoAdicional.
        If ChkComentarios.Checked Then
            Comentarios = CInfoAdicional.Text
            CInfoAdicional.Text = ""
            Try
                Selecciona = "Insert Into TArticulosFactura (NumFactura, NumSerie, Descripcion, Monto, TotalIVA) " &
                             "Values (@NumFactura, @NumSerie,@Descripcion," &
                             ImporteTotal.ToString & ", " & (ImporteTotal / (1 + (CDbl(CIVA.Text) / 100)) * (CDbl(CIVA.Text) / 100)).ToString & ")"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                Cmd.Parameters.AddWithValue("@Descripcion", Comentarios)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                Cmd.ExecuteNonQuery()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=131&ref=Comentarios es el Concepto de la Factura&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
            End Try
        End If

        Try
            ' Only movements still unbilled, of TipoMov 3 and of this company are stamped. If none
            ' match, for instance because another request billed them first, the thrown exception
            ' rolls back everything written so far.
            Selecciona = "Update TMovs " &
                         "Set   NumFactura = @NumFactura, " &
                                "NumSerie = @NumSerie" &
                        " Where NumMov in (" & ListaNumerica(CTickets.Text) & ") and NumFactura = 0 and TipoMov = 3 and NumEmpresa = @NumEmpresa"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            If Cmd.ExecuteNonQuery() = 0 Then
                Throw New Exception("No hay movimientos pendientes de facturar")
            End If
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try

        Try
            ' The latest movement date among the billed tickets is read inside the transaction and
            ' passed to FacturaCredito as @FechaFinal.
            Selecciona = "Set DateFormat dmy Select Max(Fecha) as FechaFinal From TMovs " &
                         "Where NumMov in (" & ListaNumerica(CTickets.Text) & ")"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            DR = Cmd.ExecuteReader
            DR.Read()
            FechaFinal = DR("FechaFinal")
            DR.Close()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try

        ' FacturaCredito receives the total as a literal followed by a fixed 0. Comments and
        ' additional info are cut to 255 characters, and an empty string is sent as @FechaFinal
        ' when Fechas.FechaHora returns Nothing.
        Try
            'Estos Ultimos dos parametros son para la Facturacion Electronica
            Selecciona = "Set DateFormat dmy " & _
                "Exec FacturaCredito @NumEs,@NumEmpresa,@NumUsuario,@FechaEmision,@NumSerie,@NumFactura," & _
                ImporteTotal.ToString & ",0,@Comentarios, @TipoPago, @InfoAdicional, @FechaFinal"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value)
            Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            Cmd.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            Cmd.Parameters.AddWithValue("@Comentarios", Left(Comentarios, 255))
            Cmd.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))
            Cmd.Parameters.AddWithValue("@FechaFinal", If(Fechas.FechaHora(FechaFinal), ""))

            ' The account number is written to the new TFacturas row in the same batch, only when
            ' the field is visible (non-cash types) and has at least four characters; e.g. "1234"
            ' is stored and "123" is not.
            If txtNumCtaPago.Visible And txtNumCtaPago.Text.Trim.Length >= 4 Then
                Selecciona = Selecciona &
                    " Update TFacturas" &
                    " Set NumCtaPago = @NumCtaPago" &
                    " Where NumFactura = @NumFactura and NumSerie = @NumSerie"
                Cmd.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
            End If

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Selecciona
            Cmd.ExecuteNonQuery()

        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=122&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try

        Try
            ' The commit happens before printing, so any failure from here on leaves the invoice
            ' recorded.
            Trans.Commit()
        Catch
            Trans.Rollback() ' si no lo pudo hacer el commit, uso el rollback para salir
            Response.Redirect(Application("PaginaError") & "?back=-1&err=502&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try
        Dim Factura As String,
            ArchivoFacturaElectro As String,
            rutaEnFacturaElectronicaPDF As String
        ArchivoFac = ""
        ArchivoFacturaElectro = ""
        ' The PDF folder name is the emission year followed by the two-digit month, e.g. month 3
        ' becomes "03" after the four-digit year.
        rutaEnFacturaElectronicaPDF = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString, CDate(CFechaEmision.Value).Month.ToString.PadLeft(2, "0"c))

        Dim tipoImpresoraDestinoFacturas As Integer = controlFacturacionElectronica.DameValor
        Dim ImprimeEnImpresoraDeFacturas As Boolean
        If tipoImpresoraDestinoFacturas = 2 Then            ' 2 = OpcionesFE.OriginalMasCopia
            ImprimeEnImpresoraDeFacturas = True
        Else
            ImprimeEnImpresoraDeFacturas = False
        End If

        ' ImprimirFactura's result "0" or "1" leads to the error page; any other value is the
        ' invoice text written to a file, possibly starting with a prefix that carries the
        ' electronic file name.
        Factura = Facturas.ImprimirFactura(ConexionIn, CNumFactura.Text, CNumSerie.Text, CIVA.Text, CFechaEmision.Value, True, Application("BD_FEC"), ImprimeEnImpresoraDeFacturas, True)

        Try
            Select Case Factura
                Case "0"
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=911&ref=en el select case&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
                Case Else
                    ' The text file is named after the series description in the invoices folder.
                    ' A "00" prefix leaves the rest as the file name, e.g. "00ABC" gives "ABC".
                    ' "01" turns the rest into a "MENSAJE " text, and text already starting with
                    ' MENSAJE is passed whole.
                    ArchivoFac = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")
                    If Left(Factura, 2) = "00" Then
                        ArchivoFacturaElectro = Right(Factura, Factura.Length - 2)
                    End If
                    If Left(Factura, 2) = "01" Then
                        ArchivoFacturaElectro = "MENSAJE " & Right(Factura, Factura.Length - 2)
                    End If
                    If Left(Factura, 7) = "MENSAJE" Then ArchivoFacturaElectro = Factura
                    Facturas.GenerarArchivoFactura(ArchivoFac, Trim(CDescripcionSerie.Text), Factura, Request.ServerVariables("REMOTE_ADDR"))
            End Select
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=911&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        End Try

        Conn.Close()

        Conn = Nothing
        ' For this option the file name is blanked, so the next page receives an empty
        ' NombreArchivoFacturaElectronica.
        If tipoImpresoraDestinoFacturas = 3 Then            ' 3 = OpcionesFE.CopiaEnImpresoraEtiquetas
            ArchivoFacturaElectro = String.Empty
        End If

        'Imprimir el Archivo de Una
        If CNumMov.Text <> "" Then
            ' A page opened for a single ticket returns to the self-service screen, otherwise the
            ' user goes back to the company list; both receive the PDF folder and the electronic
            ' file name.
            Response.Redirect("/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?CarpetaEnFE_PDF=" & rutaEnFacturaElectronicaPDF & "&NombreArchivoFacturaElectronica=" & ArchivoFacturaElectro & "&idenvalidar=" + Session("idenvalidar") & "&VerificaDespachador=0")
        Else
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & rutaEnFacturaElectronicaPDF & "&NombreArchivoFacturaElectronica=" & ArchivoFacturaElectro & "&opcion=6")
        End If
        Finally
            ' Closes the connection even when a redirect ends the request; after the normal path
            ' Conn is already Nothing.
            If Conn IsNot Nothing Then Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both series keys forces a fresh choice, and Regresar brings the user back here with
    ''' the same company and movement numbers.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        Session("NumSerie1") = ""
        Session("NumSerie2") = ""

        Session("Regresar") = "/privivan/facturacion/factura_credito/factura_credito_tickets.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumMov=" & Request("NumMov")
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
    End Sub

    ''' <summary>
    ''' The search panel reopened is the one recorded in TipoBusqueda: "1" for quick search by
    ''' folios, anything else for the ticket list.
    ''' </summary>
    Private Sub BtnAgregarQuitarTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarQuitarTickets.Click
        PanelFactura.Visible = False
        PanelResumen.Visible = False
        If TipoBusqueda.Text = "1" Then
            PanelBusquedaRapida.Visible = True
        Else
            PanelTickets.Visible = True
        End If
    End Sub

    Private Sub LnkBusquedaTickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LnkBusquedaTickets.Click
        PanelTickets.Visible = True
        PanelBusquedaRapida.Visible = False
        PanelResumen.Visible = False
    End Sub

    Private Sub LnkCambiarRapida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LnkCambiarRapida.Click
        PanelTickets.Visible = False
        PanelBusquedaRapida.Visible = True
        PanelResumen.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the company's unbilled TipoMov 3 movements matching the list, oldest first, with the
    ''' despachador's nickname. It rebuilds CTickets from the grid so it holds exactly the movements
    ''' RealizarFactura will stamp.
    ''' </summary>
    Protected Sub DoDataBindTicketsFactura(ByVal Tickets As String)

        Dim DA As SqlClient.SqlDataAdapter = Nothing
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim ConexionIn As String
        Dim Selecciona As String = ""
        Dim DS As DataSet
        Tickets = ListaNumerica(Tickets)
        ConexionIn = Application("Conexion")

        'se abre la conecxion
        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            ' Fecha is converted with style 20 and cut to 16 characters, giving the form
            ' "yyyy-mm-dd hh:mi".
            Selecciona = "Select NumEs, NumMov, NumPosCarga, Volumen, Monto, " + _
                         "Fecha=convert(char(16),Fecha,20), " + _
                         "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador) " + _
                         "From TMovs " + _
                         "Where (NumMov in (" + Tickets + ") or NumMovFact in (" + Tickets + ")) and TipoMov = 3 and NumFactura = 0 and NumEmpresa = @NumEmpresa" & _
                         " Order By Fecha"

            DA = New SqlClient.SqlDataAdapter(Selecciona, Conn)
            DA.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            DS = New Data.DataSet
            DA.Fill(DS, "TMovs")
            DatosTicketsFacturar.DataSource = DS.Tables("TMovs").DefaultView
            DatosTicketsFacturar.DataBind()
            CTickets.Text = ""
            Dim Con As Integer
            ' Cell 2 of each row is read as the movement number, the same cell BtnEliminar_Click
            ' reads; the result is a list such as "101,102".
            For Con = 0 To DatosTicketsFacturar.Items.Count - 1
                If CTickets.Text <> "" Then
                    CTickets.Text = CTickets.Text + ","
                End If
                CTickets.Text = CTickets.Text + DatosTicketsFacturar.Items(Con).Cells(2).Text
            Next

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Selecciona))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=6")
    End Sub

    ''' <summary>
    ''' The folio list typed or imported into CFolios is searched as a list, and on success the page
    ''' switches to quick-search mode.
    ''' </summary>
    Private Sub BtnFolios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFolios.Click
        If CFolios.Text <> "" Then
            If BuscarTickets(CFolios.Text) Then
                PanelBusquedaRapida.Visible = False
                PanelFactura.Visible = True
                TipoBusqueda.Text = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-running the search with the current list recomputes the lines and totals with or without
    ''' rounding.
    ''' </summary>
    Private Sub ChkRedondeo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRedondeo.CheckedChanged
        BuscarTickets(CTickets.Text)
    End Sub

    ''' <summary>
    ''' Translates folio numbers from CFoliosCentro into this company's unbilled movement numbers,
    ''' shows a summary alert and appends the numbers to CFolios; the search itself still needs
    ''' BtnFolios.
    ''' </summary>
    Private Sub BtnImportarFolios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImportarFolios.Click
        'Con los Folios del Centro, los manda a Filtrar a los Tickets
        If CFoliosCentro.Text <> "" Then
            Dim A As Array
            Dim Cmd As New SqlClient.SqlCommand
            Dim Conn As SqlClient.SqlConnection = Nothing
            Dim Selecciona As String = "",
                ConexionIn As String,
                NumTickets As String = "",
                con As Integer
            Dim DR As SqlClient.SqlDataReader = Nothing
            ConexionIn = Application("Conexion")

            Try
                Conn = New SqlClient.SqlConnection(ConexionIn)
                Conn.Open()
                Cmd.Connection = Conn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Dim Tickets As String
            Tickets = Replace(CFoliosCentro.Text, ",", " ")
            A = Split(Tickets, " ")
            Tickets = ""
            ' Same token rule as BuscarTickets: numbers above zero are kept, anything else is
            ' skipped.
            For con = 0 To UBound(A)
                Try
                    If CInt(A(con)) > 0 Then
                        If Tickets <> "" Then
                            Tickets = Tickets + ","
                        End If
                        Tickets = Tickets + CInt(A(con)).ToString
                    End If
                Catch
                End Try
            Next

            If Tickets = "" Then
                Conn.Close()
                Mensaje.alert("Ingrese los Numeros de Folio separados por comas")
                Exit Sub
            End If

            Try
                ' Only the company filter and NumFactura = 0 apply here, with no TipoMov
                ' condition, so movements found here can still be left out by the TipoMov 3 filter
                ' of the search.
                Selecciona = "Select NumMov " & _
                             "From TMovs " & _
                             "Where FolioCR in (" & Tickets & ") and NumEmpresa = @NumEmpresa and NumFactura = 0"
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                DR = Cmd.ExecuteReader
                While DR.Read
                    If NumTickets <> "" Then
                        NumTickets = NumTickets & ","
                    End If
                    NumTickets = NumTickets & DR("NumMov").ToString
                End While
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Finally
                If DR IsNot Nothing Then DR.Close()
            End Try

            Try
                ' The summary groups every movement with those folios by company and invoice
                ' number, for any company; counts for this company split into billable and billed,
                ' and everything else counts as another company.
                Selecciona = "Select Count(*) as Cuantos, NumEmpresa, NumFactura From TMovs " & _
                             "Where 	FolioCR in (" & Tickets & ") Group By NumEmpresa, NumFactura"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Selecciona
                DR = Cmd.ExecuteReader
                Dim NumEmp As String,
                    Factura As String,
                    CuantosPorFacturar As Integer = 0,
                    CuantosFacturados As Integer = 0,
                    CuantosNoEncontrados As Integer = 0,
                    CuantosOtraEmpresa As Integer = 0,
                    Leyenda As String

                While DR.Read
                    NumEmp = Trim(DR("NumEmpresa"))
                    If NumEmp = Trim(CNumEmpresa.Text) Then
                        Factura = Trim(DR("NumFactura"))
                        If Factura = "0" Then
                            CuantosPorFacturar += DR("Cuantos")
                        Else
                            CuantosFacturados += DR("Cuantos")
                        End If
                    Else
                        CuantosOtraEmpresa += DR("Cuantos")
                    End If
                End While
                Leyenda = "Resumen de Ventas Encontradas\n\n"
                ' Not-found is measured against the raw text split on commas, e.g. "10,11,12" with
                ' 2 billable found gives 1; items separated only by spaces count as one item here.
                A = Split(CFoliosCentro.Text, ",")
                CuantosNoEncontrados = A.Length - CuantosPorFacturar - CuantosFacturados - CuantosOtraEmpresa
                Leyenda = Leyenda &
                             "Ventas para Facturar: " & CuantosPorFacturar.ToString &
                             "\nVentas Facturadas: " & CuantosFacturados.ToString &
                             "\nVentas de Otras Empresas: " & CuantosOtraEmpresa.ToString &
                             "\nVentas no Encontradas: " & CuantosNoEncontrados.ToString
                Mensaje.alert(Leyenda)
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            ' A comma is added only when both the existing list and the new numbers are non-empty,
            ' so repeated imports accumulate.
            If Not CFolios.Text = "" And Not NumTickets = "" Then
                CFolios.Text = CFolios.Text + ","
            End If
            CFolios.Text = CFolios.Text + NumTickets
            Conn.Close()
            Conn = Nothing
        Else
            Mensaje.alert("Ingrese los Numeros de Folio separados por comas")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the invoice from the rows whose ChkFacturar box is checked. DoDataBindFactura
    ''' stores the new list in Session("TicketsIn") and CTickets is overwritten, so the unchecked
    ''' rows are left out of the billing.
    ''' </summary>
    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click
        'Quitar elementos del proceso de facturacion
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Selecciona As String = ""
        Dim ConexionIn As String
        Dim Tickets As String
        Dim con As Integer
        Dim DR As SqlClient.SqlDataReader = Nothing
        ConexionIn = Application("Conexion")
        Tickets = ""
        Try
            Conn = New SqlClient.SqlConnection(ConexionIn)
            Conn.Open()
            Cmd.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        For con = 0 To DatosTicketsFacturar.Items.Count - 1
            ' Cell 2 holds the movement number, as in DoDataBindTicketsFactura.
            If CType(DatosTicketsFacturar.Items(con).FindControl("ChkFacturar"), System.Web.UI.WebControls.CheckBox).Checked Then
                If Tickets <> "" Then
                    Tickets += ","
                End If
                Tickets = Tickets & DatosTicketsFacturar.Items(con).Cells(2).Text 'NumMovs
            End If
        Next
        ' With no row checked the invoice is discarded and the user returns to quick search, since
        ' an invoice with no tickets would be for zero.
        If Tickets <> "" Then
            DoDataBindFactura(Tickets)
            PanelBusquedaRapida.Visible = False
            PanelFactura.Visible = True
            TipoBusqueda.Text = "1"
            CTickets.Text = Tickets
            ResumenTickets(Tickets)
        Else
            PanelBusquedaRapida.Visible = True
            PanelFactura.Visible = False
            PanelResumen.Visible = False
            TipoBusqueda.Text = "1"
            CTickets.Text = ""
            Mensaje.alert("No se puede Facturar en Cero Pesos")
        End If
        Conn.Close()
        Conn = Nothing
    End Sub

    Protected Sub CTipoPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CTipoPago.SelectedIndexChanged
        CambioTipoPago()
    End Sub

    ''' <summary>
    ''' Cash hides and clears the account number, so RealizarFactura saves an empty default and
    ''' skips the TFacturas update. Any other type shows the field and loads that type's comment
    ''' format into lblComentariosMetodoPago. For cash the label keeps its previous text, which
    ''' BtnRealizarFactura_Click still compares against.
    ''' </summary>
    Protected Sub CambioTipoPago()
        Dim tipoPago As String = CTipoPago.SelectedItem.Text.Trim.ToUpper

        If tipoPago = "EFECTIVO" Then
            lblNumCtaPago.Visible = False
            txtNumCtaPago.Visible = False
            txtNumCtaPago.Text = ""
        Else
            lblNumCtaPago.Visible = True
            txtNumCtaPago.Visible = True

            Dim objConexion As SqlClient.SqlConnection = Nothing
            Dim objCmd As New SqlClient.SqlCommand
            Dim objDR As SqlClient.SqlDataReader = Nothing
            Dim sSQL As String = ""
            Dim sConexion As String = Application("Conexion")

            Try
                objConexion = New SqlClient.SqlConnection(sConexion)
                objConexion.Open()
                objCmd.Connection = objConexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                sSQL = "Select Comentarios From TTPago Where Tipopago = @TipoPago"
                objCmd.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString)
                objCmd.CommandTimeout = Variables.TimeOutCommand
                objCmd.CommandText = sSQL
                objDR = objCmd.ExecuteReader
                ' If the type has no row or the query fails, the empty Catch leaves the label
                ' unchanged.
                If objDR.Read Then
                    lblComentariosMetodoPago.Text = objDR("Comentarios").ToString.Trim
                End If
            Catch ex As Exception

            End Try
            objConexion.Close()
        End If
    End Sub

    ''' <summary>
    ''' Normalizes a number list into a comma-separated string for an IN clause. Commas and spaces
    ''' both separate, tokens Long.TryParse rejects are dropped, and the rest are rewritten in
    ''' canonical form. Unlike the CInt loops, zero and negatives are kept and decimals are dropped,
    ''' e.g. "5, x,-2,7.5,007" gives "5,-2,7". Nothing becomes an empty result through the &amp; "".
    ''' </summary>
    Private Function ListaNumerica(ByVal Lista As String) As String
        Dim Elementos() As String
        Dim Resultado As String = ""
        Dim Numero As Long
        Dim con As Integer
        Elementos = Split(Replace(Lista & "", ",", " "), " ")
        For con = 0 To UBound(Elementos)
            If Long.TryParse(Elementos(con), Numero) Then
                If Resultado <> "" Then
                    Resultado = Resultado + ","
                End If
                Resultado = Resultado + Numero.ToString
            End If
        Next
        Return Resultado
    End Function
End Class
