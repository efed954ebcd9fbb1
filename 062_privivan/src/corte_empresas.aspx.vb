' Shows one company's unbilled balance and its outstanding invoices, and lets the user reset
' either one. Page_Load checks the caller's identifier and permission and loads the station number
' and cut-off hour. It then settles the cut-off date and time into Session("FechaFinal") and calls
' BuscarSaldo and then BuscarFacturas. Session("FechaFinal") is shared state: both queries read
' it, and AjustarSaldo passes it on as @FechaFinal. AjustarSaldo runs the chosen adjustment inside
' one transaction, rolls back and sends the user to the error page if any step fails, and reloads
' this page for the same company when it succeeds.
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class corte_empresas
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Identificador
        Try
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is resolved from the session and the posted idenvalidar2 value, then
            ' stored back into Session and into the hidden idenvalidar field, so the next postback
            ' carries it again.
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description))
        End Try

        'Adaptador
        Try
            ' The session identifier is reused as the "adaptador", which later becomes
            ' @Identificador when the work station is looked up.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description))
        End Try

        'Permiso
        Dim Selvoto As New ClassSelvoto
        ' A result of 0 goes to the error page, -1 (no privilege) and 2 (suspended) put their
        ' messages in Session and redirect, and 1 fills in the user's name and number; CNumUsuario
        ' later becomes @NumUsuario in AjustarSaldo. Any other value falls through with no action.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 107)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Corte de Saldo a Empresas"
                Session("mensaje3") = "Opcion: Ajustar Saldo por Facturar"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' This block runs on the first load only; on postbacks the labels and grids keep their
        ' rendered values, and only FechaFinal is refreshed further down.
        If Not Page.IsPostBack Then
            ' The company number comes from the query string; BuscarSaldo overwrites it with the
            ' value read back from TEmpresas.
            CNumEmpresa.Text = Request("NumEmpresa")

            Dim cmd As New SqlCommand
            Dim cn As SqlConnection = Nothing
            Dim rs As SqlDataReader = Nothing
            Dim Sel As String = ""
            Dim Cone As String = Application("Conexion")
            Try
                cn = New SqlConnection(Cone)
                cn.Open()
                cmd.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description))
            End Try

            'Datos de Estacion
            Dim HoraCorteGasolinera As Date
            Try
                ' The station is found through TEstacionesTrabajo by the session identifier. Its
                ' HoraCorteGasolinera supplies the default cut-off hour below.
                Sel = "Select NumEs, RazonSocial, Siglas, RFC, OpcionesEstacion, HoraCorteGasolinera " & _
                      "From TEstaciones " & _
                      "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                cmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
                cmd.CommandTimeout = TimeOutCommand
                cmd.CommandText = Sel
                rs = cmd.ExecuteReader
                ' The result of Read is not checked, so when no row is found the Item access
                ' throws and the Catch redirects to the error page.
                rs.Read()
                CNumEs.Text = rs.Item("NumEs")
                HoraCorteGasolinera = rs.Item("HoraCorteGasolinera")
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & QuitarCambioDeLinea(Err.Description, Sel))
            Finally
                rs.Close()
                cn.Close()
                cn = Nothing
            End Try

            CFechaHasta.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            CHoraHasta.Text = Left(FormatDateTime(Now(), DateFormat.ShortTime), 2) & Right(FormatDateTime(Now(), DateFormat.ShortTime), 2)

            ' With no cut-off in the session, today's date is combined with the station's cut-off
            ' hour. Otherwise the stored cut-off is reused, so reloading after an adjustment shows
            ' the same cut-off.
            If Session("FechaFinal") = "" Then
                CFechaHasta.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                CHoraHasta.Text = Fechas.Hora4(FormatDateTime(HoraCorteGasolinera, DateFormat.ShortTime))
            Else
                CFechaHasta.Value = FormatDateTime(Session("FechaFinal"), DateFormat.ShortDate)
                CHoraHasta.Text = Fechas.Hora4(FormatDateTime(Session("FechaFinal"), DateFormat.ShortTime))
            End If

            If CFechaHasta.Value <> "" Then
                ' FechaFinal is kept as "date time" text. The queries run Set Dateformat dmy
                ' before comparing against it, so its date part is read day first.
                Session("FechaFinal") = CFechaHasta.Value & " " & Fechas.Hora5(CHoraHasta.Text)
            End If

            ' The order matters, because BuscarFacturas adds lblSaldoPorFacturar, which
            ' BuscarSaldo fills, into the total balance.
            BuscarSaldo()
            BuscarFacturas()
        End If

        ' This runs on every request, including postbacks, so edits to the date and hour fields
        ' reach Session("FechaFinal") before the button handlers, which run after Page_Load, read
        ' it.
        If CFechaHasta.Value <> "" Then
            Session("FechaFinal") = CFechaHasta.Value & " " & Fechas.Hora5(CHoraHasta.Text)
        End If
    End Sub

    ''' <summary>
    ''' Loads the company header into labels, then nets its unbilled movements before the cut-off
    ''' into lblSaldoPorFacturar. Both queries share one command and its parameters, and the
    ''' connection is closed only after the second query.
    ''' </summary>
    Protected Sub BuscarSaldo()
        'Buscar Saldo
        lblSaldoPorFacturar.Text = "0"

        Dim cmd As New SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim rs As SqlDataReader = Nothing
        Dim Sel As String = ""
        Dim Cone As String = Application("Conexion")
        Try
            cn = New SqlConnection(Cone)
            cn.Open()
            cmd.Connection = cn
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@FechaFinal", Session("FechaFinal") & "")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description))
        End Try

        Try
            ' The address is built from the trimmed street and neighborhood, the city and the
            ' state description from TEstados.
            Sel = "Select	NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) " & _
                  "From TEmpresas " & _
                  "Where NumEmpresa = @NumEmpresa"
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Sel
            rs = cmd.ExecuteReader
            rs.Read()
            CNumEmpresa.Text = rs.Item("NumEmpresa")
            LRazonSocial.Text = rs.Item("RazonSocial")
            LSiglas.Text = rs.Item("Siglas")
            LRFC.Text = rs.Item("RFC")
            LDireccion.Text = rs.Item("Direccion")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            rs.Close()
        End Try

        'Saldo por Facturar
        Try
            ' Only movements with NumFactura = 0, of the listed types and with FechaFact strictly
            ' before the cut-off are counted, grouped so that each type gives one summed row.
            Sel = "Set Dateformat dmy " & _
                  "Select Sum(Monto) as Monto, TipoMov " & _
                  "From TMovs " & _
                  "Where NumEmpresa = @NumEmpresa and " & _
                        "NumFactura = 0 and " & _
                        "TipoMov in (0,1,3,11,12) and " & _
                        "FechaFact < @FechaFinal " & _
                  "Group By TipoMov"
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Sel
            rs = cmd.ExecuteReader
            While rs.Read
                ' Types 0 and 11 subtract and types 1, 3 and 12 add. For example, a type 1 sum of
                ' 500 and a type 0 sum of 200 give 300. With no rows the label stays "0".
                Select Case CInt(rs.Item("TipoMov"))
                    'Si el movimiento es un CARGO
                    Case 0, 11
                        lblSaldoPorFacturar.Text = (CDbl(lblSaldoPorFacturar.Text) - CDbl(rs.Item("Monto"))).ToString
                    Case 1, 3, 12
                        lblSaldoPorFacturar.Text = (CDbl(lblSaldoPorFacturar.Text) + CDbl(rs.Item("Monto"))).ToString
                End Select
            End While
            ' FormatNumber adds group separators, e.g. 1250 becomes "1,250.00"; this is why later
            ' arithmetic strips commas first.
            lblSaldoPorFacturar.Text = FormatNumber(lblSaldoPorFacturar.Text, 2)
            txtSaldoDeseado.Text = 0
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            rs.Close()
            cn.Close()
            cn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds the outstanding invoices oldest first and totals their sixth column into
    ''' CImportePagoFacturas. It then binds the five newest into a second grid and derives the
    ''' invoiced and total balances and the validator range.
    ''' </summary>
    Protected Sub BuscarFacturas()
        'Buscar Facturas
        CImportePagoFacturas.Text = "0"
        Dim cmd As New SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim rs As SqlDataReader = Nothing
        Dim Sel As String = ""
        Dim Cone As String = Application("Conexion")
        Try
            cn = New SqlConnection(Cone)
            cn.Open()
            cmd.Connection = cn
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description))
        End Try

        'Facturas con Adeudo
        Try
            ' Invoices that are cancelled, or that owe one unit or less (Monto must exceed
            ' MontoPagado + 1), are left out. Factura joins the series description with the
            ' invoice number.
            Sel = "Select *, " & _
                         "Factura = Descripcion+Str(NumFactura), " & _
                         "Adeudo = Monto-Montopagado " & _
                  "From TFacturas, TSeriesFact " & _
                  "Where TFacturas.NumSerie = TSeriesFact.NumSerie and " & _
                        "Monto > MontoPagado + 1 and " & _
                        "Cancelada = 0 and " & _
                        "NumEmpresa = @NumEmpresa " & _
                  "Order By Fecha_Emision"
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Sel
            rs = cmd.ExecuteReader
            dgFacturas.DataSource = rs
            dgFacturas.DataBind()

            Dim i As Integer

            ' Cells(5) is assumed to hold the debt column; AjustarSaldo also reads Cells(0),
            ' Cells(1) and Cells(5). Reordering the grid's columns changes both this total and the
            ' payments.
            For i = 0 To dgFacturas.Items.Count - 1
                CImportePagoFacturas.Text = (CDbl(CImportePagoFacturas.Text) + CDbl(dgFacturas.Items(i).Cells(5).Text)).ToString
            Next
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            rs.Close()
        End Try

        Try
            ' Uses the same filter as the first query but keeps only the five most recent
            ' invoices.
            Sel = "Select top 5 *, " & _
                         "Factura = Descripcion+Str(NumFactura), " & _
                         "Adeudo = Monto-Montopagado " & _
                  "From TFacturas, TSeriesFact " & _
                  "Where TFacturas.NumSerie = TSeriesFact.NumSerie and " & _
                        "Monto > MontoPagado + 1 and " & _
                        "Cancelada = 0 and " & _
                        "NumEmpresa = @NumEmpresa " & _
                  "Order By Fecha_Emision desc"
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Sel
            rs = cmd.ExecuteReader
            dgFacturasAUX.DataSource = rs
            dgFacturasAUX.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            rs.Close()
        End Try

        Try
            lblSaldoFacturado.Text = FormatNumber(CImportePagoFacturas.Text, 2)
            txtSaldoDeseadoFacturado.Text = 0

            ' Commas are removed because both labels hold FormatNumber output, and "* 1" forces
            ' numeric conversion. For example, "1,250.00" and "300.00" give "1,550.00".
            lblSaldo.Text = FormatNumber(lblSaldoPorFacturar.Text.Replace(",", "") * 1 + lblSaldoFacturado.Text.Replace(",", "") * 1, 2)

            ' The validator's upper bound is the total owed on invoices, and its message names the
            ' range from that total down to $0.
            Range.MaximumValue = CDbl(CImportePagoFacturas.Text).ToString
            Range.ErrorMessage = "El Saldo a Facturar Deseado debe de ser entre " & FormatCurrency(CImportePagoFacturas.Text, 2) & " y $0"
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            rs.Close()
            cn.Close()
            cn = Nothing
        End Try
    End Sub

#Region " Botones "

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx")
    End Sub

    Private Sub BtnAjustarPorFacturar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/facturacion/marcar_desmarcar/corte_empresas_por_facturar.aspx?NumEmpresa=" & Request("NumEmpresa"))
    End Sub

    Private Sub BtnAjustarFacturado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/facturacion/marcar_desmarcar/corte_empresas_facturado.aspx?NumEmpresa=" & Request("NumEmpresa"))
    End Sub

    ''' <summary>
    ''' Recomputes only the unbilled balance, using the FechaFinal that Page_Load has just refreshed
    ''' from the fields.
    ''' </summary>
    Private Sub BtnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click
        BuscarSaldo()
    End Sub

    Private Sub btnAjustarSaldoPorFacturar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjustarSaldoPorFacturar.Click
        AjustarSaldo("PORFACTURAR")
    End Sub

    Private Sub BtnAjustarSaldoFacturado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAjustarSaldoFacturado.Click
        AjustarSaldo("FACTURADO")
    End Sub
#End Region

#Region " Ajustar Saldo "
    ''' <summary>
    ''' Runs every statement on one connection inside a single ReadCommitted transaction named
    ''' "FacturaCredito". All statements share the parameters added here. Key picks the branch; any
    ''' other value runs nothing and commits nothing before the final redirect.
    ''' </summary>
    Protected Sub AjustarSaldo(ByVal Key As String)
        Dim cmd As New SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim i As Integer
        Dim rs As SqlDataReader = Nothing
        Dim Ins As String = ""
        Dim Cone As String = Application("Conexion")
        Dim trn As SqlTransaction = Nothing
        Dim nSaldo, nSaldoFactura As Double
        Try
            cn = New SqlConnection(Cone)
            cn.Open()
            trn = cn.BeginTransaction(IsolationLevel.ReadCommitted, "FacturaCredito")
            cmd.Connection = cn
            cmd.Transaction = trn
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@FechaFinal", Session("FechaFinal") & "")
            cmd.Parameters.AddWithValue("@SaldoDeseado", txtSaldoDeseado.Text)
            cmd.Parameters.AddWithValue("@SaldoDeseadoFacturado", txtSaldoDeseadoFacturado.Text)
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description))
        End Try

        Select Case Key
            Case "PORFACTURAR"
                'Corte a Empresa
                Try
                    ' The branch only decides which procedure zeroes the current balance and which
                    ' posts the new one. Both amounts go in as positive magnitudes through Abs.
                    If CDbl(lblSaldoPorFacturar.Text) < 0 Then
                        'Cargo a Empresa dejar saldo a CERO
                        'Abono a Empresa saldo nuevo
                        Ins = "Set DateFormat dmy " & _
                              "Exec CargoEmpresa @NumEs, @NumEmpresa, @NumUsuario, @FechaFinal, " & Abs(CDbl(lblSaldoPorFacturar.Text)).ToString & ", 'Saldo a CERO' " & _
                              "Exec AbonoEmpresaMasivo @NumEs, @NumEmpresa, @NumUsuario, '" & Fechas.FechaHora(DateAdd(DateInterval.Minute, 1, CDate(Session("FechaFinal"))).ToString) & "', " & Abs(CDbl(Me.txtSaldoDeseado.Text.Replace(",", ""))).ToString & ", 'Saldo Nuevo a Empresa' "
                    Else
                        'Abono a Empresa dejar saldo a CERO
                        'Cargo a Empresa saldo nuevo
                        Ins = "Set DateFormat dmy " & _
                              "Exec AbonoEmpresaMasivo @NumEs, @NumEmpresa, @NumUsuario, @FechaFinal, " & Abs(CDbl(lblSaldoPorFacturar.Text)).ToString & ", 'Saldo a CERO' " & _
                              "Exec CargoEmpresa @NumEs, @NumEmpresa, @NumUsuario, '" & Fechas.FechaHora(DateAdd(DateInterval.Minute, 1, CDate(Session("FechaFinal"))).ToString) & "', " & Abs(CDbl(Me.txtSaldoDeseado.Text.Replace(",", ""))).ToString & ", 'Saldo Nuevo a Empresa'"
                    End If

                    ' The second call is dated one minute after the cut-off, e.g. 31/01 23:59
                    ' becomes 01/02 00:00, so it falls past the <= @FechaFinal bound of the Update
                    ' below.
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = Ins
                    cmd.ExecuteNonQuery()
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try

                ' Marks every unbilled movement up to and including the cut-off with NumFactura
                ' -201, which takes them out of BuscarSaldo's NumFactura = 0 sum.
                Try
                    'Facturas a Empresa
                    Ins = "Set DateFormat dmy " & _
                          "Update TMovs " & _
                                "Set NumFactura = -201 " & _
                          "Where NumEmpresa = @NumEmpresa and " & _
                                "NumFactura = 0 and " & _
                                "TipoMov in (0,1,3,11,12) and " & _
                                "FechaFact <= @FechaFinal"
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = Ins
                    cmd.ExecuteNonQuery()
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try

                ' The log entry appends the desired-balance text as typed to a fixed prefix.
                Try
                    'Bitacora
                    Ins = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) " & _
                          "Values (@NumUsuario, @NumEmpresa, " & _
                          "'Ajusta de Movimientos: ' + @SaldoDeseado)"
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = Ins
                    cmd.ExecuteNonQuery()
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try

                Try
                    trn.Commit()
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try

            Case "FACTURADO"
                ' nSaldo is the amount to pay off: the invoiced balance minus the desired invoiced
                ' balance.
                nSaldo = CDbl(lblSaldoFacturado.Text) - CDbl(txtSaldoDeseadoFacturado.Text)
                Try
                    ' Payments go down the grid's rows, oldest invoice first as bound on the last
                    ' load. While the remainder exceeds an invoice's debt, that invoice is paid in
                    ' full. The first invoice that is not exceeded takes the remainder, and later
                    ' invoices get nothing. For example, 1000 - 300 = 700 against debts of 400 and
                    ' 500 pays 400, then 300, leaving 0.
                    For i = 0 To dgFacturas.Items.Count - 1
                        nSaldoFactura = CDbl(dgFacturas.Items(i).Cells(5).Text)
                        If nSaldo > nSaldoFactura Then
                            ' The values of Cells(1) and then Cells(0) are placed into the
                            ' statement as text, followed by the amount.
                            Ins = "Set Dateformat dmy " & _
                                  "Exec PagoFactura @NumEs, @NumUsuario, " & dgFacturas.Items(i).Cells(1).Text & ", " & dgFacturas.Items(i).Cells(0).Text & ", " & nSaldoFactura.ToString & ", 'Corte de Saldo a Empresa', @FechaFinal"
                            cmd.CommandTimeout = TimeOutCommand
                            cmd.CommandText = Ins
                            cmd.ExecuteNonQuery()

                            nSaldo = nSaldo - nSaldoFactura
                        ElseIf nSaldo > 0 Then
                            nSaldoFactura = nSaldo
                            Ins = "Set Dateformat dmy " & _
                                  "Exec PagoFactura @NumEs, @NumUsuario, " & dgFacturas.Items(i).Cells(1).Text & ", " & dgFacturas.Items(i).Cells(0).Text & ", " & nSaldoFactura.ToString & ", 'Corte de Saldo a Empresa', @FechaFinal"
                            cmd.CommandTimeout = TimeOutCommand
                            cmd.CommandText = Ins
                            cmd.ExecuteNonQuery()

                            nSaldo = nSaldo - nSaldoFactura
                        End If

                    Next
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try

                Try
                    'Bitacora
                    Ins = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) " & _
                          "Values (@NumUsuario, @NumEmpresa, " & _
                          "'Ajuste de Facturas: ' + @SaldoDeseadoFacturado)"
                    cmd.CommandTimeout = TimeOutCommand
                    cmd.CommandText = Ins
                    cmd.ExecuteNonQuery()
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try

                Try
                    trn.Commit()
                Catch
                    trn.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, Ins))
                End Try
        End Select
        ' After either branch the connection is closed, and the redirect reloads this page for the
        ' same company; the session keeps the cut-off.
        cn.Close()
        cn = Nothing

        Response.Redirect("/privivan/facturacion/marcar_desmarcar/corte_empresas.aspx?NumEmpresa=" & CNumEmpresa.Text)
    End Sub
#End Region

End Class
