Imports System.Web.Mail
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web.HttpContext
Imports System.Web.UI.WebControls
Imports System.Xml.Schema

Partial Class listar_facturas
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs InitializeComponent during the page's Init event, before Page_Load.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. It may first queue a popup script from the query
    ''' string. It then stores the session identifiers and builds the user's option list in Combo.
    ''' On the first load only, it fills the company labels, binds the invoice grid and the series
    ''' list, presets the invoice range, and handles a reactivation request. One connection and one
    ''' command, with their parameters, serve every query here.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        'Put user code to initialize the page here

        Me.lblEjecutar.Text = ""
        ' The popup script is built only on the first load, so a postback clears lblEjecutar (line
        ' above) and the popup is not opened again.
        If Not Me.Page.IsPostBack Then
            If Request("NombreArchivoFacturaElectronica") <> "" Then
                Dim Cadena As String
                ' Turns each literal "%0d" in the incoming name into a space, so the text shown in
                ' the message window is on one line.
                Cadena = Request("NombreArchivoFacturaElectronica").Trim().Replace("%0d", " ")
                ' A value starting with "MENSAJE" is message text, not a file name, and goes to
                ' the message window. Any other value is treated as a PDF name under /FE-PDF/ in
                ' the folder given by CarpetaEnFE_PDF.
                If Left(Request("NombreArchivoFacturaElectronica"), 7) = "MENSAJE" Then
                    Me.lblEjecutar.Text = "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(Cadena) & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                Else
                    ' The request values are JavaScript-encoded before they go into the quoted
                    ' window.open arguments. The window features come from Session("VentanaFE").
                    Me.lblEjecutar.Text = ("<script>window.open('/FE-PDF/" & System.Web.HttpUtility.JavaScriptStringEncode(Request("CarpetaEnFE_PDF").ToString) & "/") + System.Web.HttpUtility.JavaScriptStringEncode(Request("NombreArchivoFacturaElectronica").Trim()) + "','FacturaElectronica','" + Session("VentanaFE") + "');</script>"
                End If
            Else
                Me.lblEjecutar.Text = ""
            End If
        End If
        ' Sql starts empty so that the error redirects below have a value to pass to
        ' QuitarCambioDeLinea even before any query is built.
        Dim Sql As String = ""


        'Obtiene el Identificador
        Try
            ' The results are stored in the session and echoed to the idenvalidar hidden field.
            ' Any exception sends the user to the error page with code 1100, and the rest of the
            ' page does not run.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application.Item("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            'Envia los datos a la página
            Me.idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch ex As Exception
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=1100&error=") & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obtiene la estación de trabajo
        Try
            ' The workstation key is the session id itself. Later queries match it against
            ' TEstacionesTrabajo.Identificador through @Adaptador.
            Session("adaptador") = Session("IDSession")
            Me.adaptador.Value = CStr(Session("adaptador"))
        Catch ex As Exception
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=1100&error=") & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ''INICIALIZA_LA_CONEXION

        Dim Conn As SqlClient.SqlConnection = Nothing
        ' A single command object is reused for every query in this method. Only its CommandText
        ' changes between queries.
        Dim Cmd As New SqlClient.SqlCommand
        Dim Reader As SqlClient.SqlDataReader = Nothing

        ' The same connection string from application state is passed on to EsperarRespuesta
        ' during reactivation.
        Dim CadenaConexion As String = CStr(Application.Item("Conexion"))

        ' The outer Finally closes the connection even when a Response.Redirect inside ends the
        ' request with a ThreadAbortException.
        Try
        Dim Item As New ListItem
        Try
            Conn = New SqlClient.SqlConnection(CadenaConexion)
            Conn.Open()
            Cmd.Connection = Conn
            ' The three parameters are added once and stay on Cmd for every later CommandText. A
            ' query that does not use one of them still carries it. Adding them again would raise
            ' a duplicate-parameter error.
            Cmd.Parameters.AddWithValue("@Adaptador", CStr(Session("adaptador")) & "")
            Cmd.Parameters.AddWithValue("@IdenValidar", CStr(Session("idenvalidar")) & "")
            Cmd.Parameters.AddWithValue("@NumEmpresa", Request("NumEmpresa") & "")
        Catch ex As Exception
            ' The error page receives the database and server names held in application state,
            ' together with the error description.
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: ") & CStr(Application.Item("BD")) & ", Servidor: " & CStr(Application.Item("Servidor")) & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        '_______________________________________ DA VALOR DEL COMBO NUMES

        Try
            ' Fills CNumEs with the workstation number. When there is no matching row, or the
            ' query fails, CNumEs keeps its current text and the page carries on.
            Sql = "Select NumEs From TEstacionesTrabajo Where Identificador = @Adaptador"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Reader = Cmd.ExecuteReader
            If Reader.Read() Then
                CNumEs.Text = Reader("NumEs")
            End If
            ' Each reader must be closed before the next ExecuteReader on the same connection, or
            ' that call throws.
            Reader.Close()
        Catch
        End Try
        '_______________________________________ FIN DE COMBO NUMES

        ''SELECCIONA DEL USUARIO SI TIENE ABIERTA LA CAJA DE DEVOLUCIONES

        Sql = "Select Opcion, Numusuario From TOpcionesAut " _
            & "Where 	NumUsuario = (Select NumUsuario From TUsuarios Where Identificador = @IdenValidar) and " _
            & "Opcion Between 81 and 89 "

        ' Builds the user's menu from their rows in TOpcionesAut with Opcion 81 to 89. DoDataBind
        ' later copies this menu into every grid row.
        Try
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Reader = Cmd.ExecuteReader

            ' The list is cleared because Page_Load runs on postbacks too. Without the clear,
            ' items would pile up on each request.
            Combo.Items.Clear()

            ' The placeholder has value -1, so a row whose list still shows it has no action
            ' chosen.
            Item = New ListItem("-Elige una Opcion-", -1)
            Combo.Items.Add(Item)
            While Reader.Read()
                ' Every row read carries the same NumUsuario, because the subquery picks one user.
                ' The last assignment therefore gives the same value as the first.
                CNumUsuario.Text = Reader.Item("NumUsuario").ToString
                Select Case CInt(Reader.Item("Opcion"))
                    ' Stored option numbers do not always match the item values. Option 81 becomes
                    ' value 90 ("Cancelar Especial") and option 82 becomes value 81 ("Cancelar").
                    ' The client script and DoDataBind work with the item values.
                    Case 81
                        Item = New ListItem("Cancelar Especial", 90)
                        Combo.Items.Add(Item)
                    Case 82
                        Item = New ListItem("Cancelar", 81)
                        Combo.Items.Add(Item)
                        ' Option 82 also grants cancelling every invoice. DoDataBind reads this
                        ' flag to decide whether a per-row "Cancelar" is needed.
                        CCancelarFacturasTodas.Text = "1"
                    Case 83
                        Item = New ListItem("ReImprimir", 83)
                        Combo.Items.Add(Item)
                    Case 84
                        ' Option 84 adds no menu item. It only sets the flag that lets DoDataBind
                        ' add "Cancelar" to invoices that belong to this user.
                        CCancelarFacturasPropias.Text = "1"
                    Case 85
                        Item = New ListItem("Cancelar Pago", 85)
                        Combo.Items.Add(Item)
                    Case 87
                        Item = New ListItem("Aplicar Pago", 87)
                        Combo.Items.Add(Item)

                    Case 89
                        Item = New ListItem("Consultar", 89)
                        Combo.Items.Add(Item)

                End Select
            End While
            Reader.Close()

        Catch
            ' A failure here stops the page by redirecting to the error page with code -1 and the
            ' failing SQL.
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=-1&error=") & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        ' Everything below runs only on the first load. On postbacks the grid and the series list
        ' keep their state, and paging and search rebind through their own handlers.
        If Not Me.Page.IsPostBack Then

            '_______________________________________ FUNCIONA PARA PONER EN LAS LABELS__________

            Sql = "Select NumEmpresa, RazonSocial, Siglas, RFC From TEmpresas " _
               & "Where NumEmpresa = @NumEmpresa"

            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Try
                Reader = Cmd.ExecuteReader

                ' The result of Read is not checked. If no company matches, reading the first
                ' column throws and the Catch redirects with code 160 and the requested company
                ' number.
                Reader.Read()

                CNumEmpresa.Text = Reader("NumEmpresa")
                CRazonSocial.Text = Reader("RazonSocial")
                CSiglas.Text = Reader("Siglas")
                CRFC.Text = Reader("RFC")
            Catch
                Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=160&ref=") & Request("NumEmpresa") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Reader.Close()
            End Try

            ' Builds the listing query. ErrorFacturaElectronica is empty when VerificadaCFD is 1,
            ' and otherwise holds the latest GeneraCFD response. VerificadaCCFD is 1 when the
            ' invoice is cancelled and no TFacturasElectronicas row for its electronic number has
            ' an empty certificate, original string and file name. Factura joins the trimmed
            ' series description, the invoice number, "-", SerieE and NumFacturaE; for example
            ' "A", 12, "B" and 7 give "A12-B7". Adeudo is Monto minus MontoPagado, and
            ' NombreArchivo is the first non-blank stored file name.
            Sql = "Select 	NumFactura, NumUsuario, NumSerie, Concepto, Fecha_Emision, Monto, Cancelada, " _
                & " TipoFactura, SerieElectronica, VerificadaCFD, " _
                & "ErrorFacturaElectronica = Case When VerificadaCFD = 1 then  '' Else " _
                & " (Select top 1 Respuesta From TTransaccionesFacturaElectronica Where NumFactura = TFacturas.NumFactura and " _
                & "NumSerie = TFacturas.NumSerie and Operacion = 'GeneraCFD' Order by Fecha desc)" _
                & " End, " _
                & "VerificadaCCFD = Case When Cancelada = 1 and " _
                & "(Select Count(*) From TFacturasElectronicas Where noCertificado = '' and " _
                & "CadenaOriginal = '' and NombreArchivo = '' and NumFacturaE = TFacturas.NumFacturaE " _
                & "and SerieE= TFacturas.SerieE) = 0 then 1 Else 0 " _
                & "End, " _
                & "Factura=(Select LTrim(Rtrim(Descripcion))+LTrim(RTrim(Str(TFacturas.NumFactura))) " _
                & "From TSeriesFact Where NumSerie = TFacturas.NumSerie)+ '-'+ LTrim(RTrim(SerieE)) + LTrim(RTrim(Str(NumFacturaE))), " _
                & "EnviadoPorCorreo=(Select Top 1 Estado From TTransaccionesFacturaElectronica " _
                & "Where NumFactura = TFacturas.NumFactura and " _
                & "NumSerie = TFacturas.NumSerie and Operacion = 'EnviarCFD' Order By Fecha Desc), " _
                & "Adeudo = Monto - MontoPagado, " _
                & "NombreArchivo = (Select Top 1 NombreArchivo From TFacturasElectronicas " _
                & "Where NumFacturaE = TFacturas.NumFacturaE and SerieE = TFacturas.SerieE and LTrim(RTrim(NombreArchivo)) <> '') " _
                & "From TFacturas " _
                & "Where NumEmpresa = " & Val(Request("NumEmpresa")) & " and TipoFactura <> 15 "

            ' The range filter is used only when the stored start is numeric. Val turns a
            ' non-numeric end into 0, which gives a range like "Between 10 and 0" that matches
            ' nothing.
            If IsNumeric(Session("FacturaInicial")) Then
                Sql &= " and NumFactura Between " & Val(Session("FacturaInicial").ToString) & " and " & Val(Session("FacturaFinal").ToString)
                Me.CFacturaInicial.Text = CStr(Session("FacturaInicial"))
                Me.CFacturaFinal.Text = CStr(Session("FacturaFinal"))
            End If
            Sql &= " Order by Fecha_Real Desc"
            ' The query is kept in the session so that paging, reactivation and later postbacks
            ' can rebind the grid without rebuilding it.
            Session("Sql") = Sql
            ' Band True keeps the page index already stored in the session.
            DoDataBind(Sql, True)
            Try
                ' Each series appears as its description followed by its current invoice number.
                ' Str pads the number on the left with spaces.
                Sql = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Reader = Cmd.ExecuteReader
                Me.CNumSerie.DataTextField = "Descripcion"
                Me.CNumSerie.DataValueField = "NumSerie"
                Me.CNumSerie.DataSource = Reader
                Me.CNumSerie.DataBind()
            Catch
            Finally
                Reader.Close()
            End Try
            ''Busca la factura inicial de la serie de la estacion de trabajo
            Try
                ' Presets the search to the last invoice issued in the workstation's NumSerie1
                ' series. If no row exists, reading the first column throws and the Catch
                ' redirects to the error page.
                Sql = "Select NumSerie, NumFacturaSerie From TSeriesFact " _
                      & "Where NumSerie in (Select NumSerie1 From TEstacionesTrabajo Where Identificador = @Adaptador)"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Reader = Cmd.ExecuteReader
                Reader.Read()
                ' FindByValue returns Nothing when the series is not in the list. IndexOf then
                ' gives -1, and no item is selected.
                Me.CNumSerie.SelectedIndex = Me.CNumSerie.Items.IndexOf(Me.CNumSerie.Items.FindByValue(Reader("NumSerie")))
                ' NumFacturaSerie is treated as the next number to issue, so the last issued one
                ' is that value minus one. For example, 501 gives a range from 500 to 500. This
                ' replaces the range copied from the session above.
                Me.CFacturaInicial.Text = Reader("NumFacturaSerie") - 1
                Me.CFacturaFinal.Text = Me.CFacturaInicial.Text
            Catch
                Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=-1&error=") & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Reader.Close()
            End Try
            Me.BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/facturacion/mantenimiento_facturas/listar_empresas_mantenimiento_facturas.aspx';"

            ' The Reactivar links built in DoDataBind lead here. They pass the invoice and series
            ' numbers of a row with a pending error. CInt throws if either value is missing or not
            ' numeric.
            If Request("ReactivarTransaccion") = "1" Then
                Dim NumFactura As Integer = CInt(Request("NumFactura"))
                Dim NumSerie As Integer = CInt(Request("NumSerie"))
                ' Looks for a type 'I' GeneraCFD transaction for that invoice whose Estado is not
                ' 8. Nothing happens when none is found.
                Sql = "Select top 1 NumTransaccion From TTransaccionesFacturaElectronica Where " _
                    & "NumFactura = " + NumFactura.ToString + " and " _
                    & " NumSerie = " + NumSerie.ToString + " and " _
                    & " Operacion = 'GeneraCFD' and " _
                    & " Estado <> 8 and " _
                    & " TipoComprobante = 'I'"

                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Reader = Cmd.ExecuteReader
                If Reader.Read Then
                    Dim NumTransaccion As Integer = CInt(Reader("NumTransaccion"))
                    Dim Facturacion As factFacturas
                    Facturacion = New factFacturas
                    Dim Respuesta As String
                    ''INVOCA PARA EJECUTAR LA TRANSACCION'
                    Respuesta = Facturacion.ReactivarTransaccion(NumTransaccion, CStr(Application.Item("Conexion")))
                    ''ESTE RECIBE EL RESULTADO DE EJECUTAR LA TRANSACCION
                    If Left(Respuesta, 2) = "OK" Then
                        ' Runs only when ReactivarTransaccion returns text starting with "OK".
                        ' EsperarRespuesta is given the current time together with the transaction
                        ' number.
                        Dim RTransFact As factFacturas.RespuestaTransaccion
                        RTransFact = Facturacion.EsperarRespuesta(NumTransaccion, Now, CadenaConexion)
                        If Not RTransFact.HuboError Then 'AQUI RESULTADO FINAL DE LA TRANSACCION (LA RESPUESTA COMPLETA PROVENIENTE DEL WEB SERVICE) (DESEMPAQUETAR PARA DETERMINAR EL RESULTADO REAL DE LA TRANSACCION)
                            ' The PDF folder name is the invoice year followed by a two-digit
                            ' month. For example, month 7 becomes "07", so the folder name ends in
                            ' "07".
                            Dim CarpetaEnFE_PDF As String = RTransFact.FechaFactura.Year.ToString + RTransFact.FechaFactura.Month.ToString.PadLeft(2, "0")

                            ' A response starting with "MENSAJE" is shown in the message window.
                            ' Otherwise ".pdf" is added to the returned file name and the file is
                            ' opened from the folder built above.
                            If Left(RTransFact.Respuesta, 7) = "MENSAJE" Then
                                lblEjecutar.Text = "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(RTransFact.Respuesta) & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                            Else
                                Me.lblEjecutar.Text = ("<script>window.open('/FE-PDF/" & CarpetaEnFE_PDF & "/") + System.Web.HttpUtility.JavaScriptStringEncode(RTransFact.NombreArchivo.Trim()) + ".pdf','FacturaElectronica','" + Session("VentanaFE") + "');</script>"
                            End If

                            ' Rebinding with the stored query shows the new state of the
                            ' reactivated invoice on the same page of the grid.
                            DoDataBind(CStr(Session("Sql")), True)
                        Else 'AQUI EN SI NO SE HA RECIBIDO RESPUESTA COMPLETA DEL WEB SERVICE (VERIFICAR EN QUE FASE SE QUEDÓ)
                            ' When HuboError is set, the response text itself is shown in
                            ' lblMensaje.
                            Me.lblMensaje.Text = RTransFact.Respuesta
                            ''EL ERROR YA VIENE DESCRIPTO EN LA RESPUESTA
                        End If
                    Else
                        ' When reactivation itself fails, the error text is shown after a fixed
                        ' heading.
                        Me.lblMensaje.Text = "NO SE PUDO REACTIVAR LA TRANSACCION" & "<br />" & Respuesta
                    End If
                    ' Closes the connection held by the factFacturas object. The page connection
                    ' is closed separately in the outer Finally.
                    Facturacion.objConn.Close()
                    Facturacion = Nothing
                End If
            End If
        End If
        Finally
        ' The connection may still be Nothing if creating it failed, hence the check.
        If Conn IsNot Nothing Then Conn.Close()
        Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs the given listing query into a DataSet and binds it to DatosFacturas at the page index
    ''' stored in the session. It then decorates each row by fixed cell positions with report and
    ''' PDF links, colours, a mail icon and a Reactivar link. Finally it fills each row's COpcion
    ''' list from Combo, adjusted for that row. A false Band resets the page index to 0, which is
    ''' what a new search needs.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String, ByVal Band As Boolean)
        ''INICIALIZA_LA_CONEXION

        If Not IsNumeric(Session("CurrentPageIndex")) Or Not Band Then
            Session("CurrentPageIndex") = 0
        End If

        ' The index stored in the session is applied before binding, so a user who returns to the
        ' page stays on the page they were viewing.
        Me.DatosFacturas.CurrentPageIndex = CInt(Session("CurrentPageIndex"))
        Dim Conn As SqlClient.SqlConnection = Nothing

        Dim Adap As SqlClient.SqlDataAdapter = Nothing

        Dim CadenaConexion As String = CStr(Application.Item("Conexion"))
        Dim I As Integer

        Dim Item As New ListItem

        Try
            Conn = New SqlClient.SqlConnection(CadenaConexion)
            Conn.Open()
        Catch ex As Exception
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: ") & CStr(Application.Item("BD")) & ", Servidor: " & CStr(Application.Item("Servidor")) & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The query text is run as given, so it must already carry its own filters and its
            ' ordering by Fecha_Real.
            Adap = New SqlClient.SqlDataAdapter(Sql, Conn)
            Dim DataSet As New DataSet

            Adap.Fill(DataSet, "TFacturas")


            Me.DatosFacturas.DataSource = DataSet.Tables.Item("TFacturas").DefaultView
            ' Binding throws when the stored page index is past the last page, for example after a
            ' narrower search. The Catch then goes back to the first page and binds again.
            Try
                Me.DatosFacturas.DataBind()
            Catch
                Me.DatosFacturas.CurrentPageIndex = 0
                Session("CurrentPageIndex") = 0
                Me.DatosFacturas.DataBind()
            End Try

            For I = 0 To Me.DatosFacturas.Items.Count - 1
                ' Cell 6 is rebuilt as a small HTML table. The RM and RF links pass CNumEs, cells
                ' 1 and 0, and the company number to the client report functions. The table is
                ' closed further down, after an optional PDF cell.
                Dim Celda As TableCell = DatosFacturas.Items(I).Cells(6)
                Celda.Text = ("<table cellpadding='1' cellspacing='0' class='TablaAngosta'><tr><td><a href='#' onclick='VerReporteFactura(" + CNumEs.Text + ", " + Me.DatosFacturas.Items(I).Cells(1).Text + ", " + Me.DatosFacturas.Items(I).Cells(0).Text + ", " + Val(Request("NumEmpresa")).ToString() + ")'>RM</a>") + "</td><td>-</td><td><a href='#' onclick='VerReporteFacturaF(" + CNumEs.Text + ", " + Me.DatosFacturas.Items(I).Cells(1).Text + ", " + Me.DatosFacturas.Items(I).Cells(0).Text + ", " + Val(Request("NumEmpresa")).ToString() + ")'>RF</a>" + "</td>"
                ' A PDF link is added only when cell 13 holds a file name and cell 8 is "0". A
                ' DataGrid writes "&nbsp;" for empty values, so that text counts as empty too.
                If Me.DatosFacturas.Items(I).Cells(13).Text.Trim() <> "" And Me.DatosFacturas.Items(I).Cells(13).Text.Trim() <> "&nbsp;" And Me.DatosFacturas.Items(I).Cells(8).Text = "0" Then
                    ' The folder is derived from the date in cell 17 in the same way as in
                    ' Page_Load: year, then a two-digit month. CDate throws when that cell is not
                    ' a date, and the Catch below then redirects.
                    Dim CarpetaEnFE_PDF As String = CDate(Me.DatosFacturas.Items(I).Cells(17).Text).Year.ToString + CDate(Me.DatosFacturas.Items(I).Cells(17).Text).Month.ToString.PadLeft(2, "0")
                    Celda = DatosFacturas.Items(I).Cells(6)
                    ''Modificar la tabla para obtener el nombre del archivo en el PDF
                    Celda.Text = DatosFacturas.Items(I).Cells(6).Text + "<td>-</td><td><a href='#' onclick='VerFactura(" + Chr(34) + Me.DatosFacturas.Items(I).Cells(13).Text.Trim() + Chr(34) + ", " + Chr(34) + CarpetaEnFE_PDF + Chr(34) + ");'>PDF</a></td>"

                End If
                DatosFacturas.Items(I).Cells(6).Text = DatosFacturas.Items(I).Cells(6).Text + "</tr></table>"
                ' Any row whose cell 8 is not "0" is drawn red with white text.
                If Me.DatosFacturas.Items(I).Cells(8).Text <> "0" Then
                    Me.DatosFacturas.Items(I).BackColor = Drawing.Color.Red
                    Me.DatosFacturas.Items(I).ForeColor = Drawing.Color.White
                End If
                ' This comparison works on the formatted text of cell 4, so it depends on the grid
                ' showing zero as "$0.00".
                If Me.DatosFacturas.Items(I).Cells(4).Text <> "$0.00" Then
                    Me.DatosFacturas.Items(I).Cells(4).ForeColor = Drawing.Color.Red
                End If
                ' When cell 10 is "1", cell 2 is coloured in steps, and later steps override
                ' earlier ones. The base colour is LightSteelBlue. It becomes pink when cell 11 is
                ' not "1", purple when cell 12 is "1", and red when both are true.
                If Me.DatosFacturas.Items(I).Cells(10).Text = "1" Then
                    Me.DatosFacturas.Items(I).Cells(2).BackColor = Drawing.Color.LightSteelBlue
                    If Me.DatosFacturas.Items(I).Cells(11).Text <> "1" Then
                        'fact electronica no verificada
                        DatosFacturas.Items(I).Cells(2).BackColor = Drawing.Color.Pink
                    End If
                    If Me.DatosFacturas.Items(I).Cells(12).Text = "1" Then
                        'cancelada no generada
                        DatosFacturas.Items(I).Cells(2).BackColor = Drawing.Color.Purple
                    End If
                    If Me.DatosFacturas.Items(I).Cells(11).Text <> "1" And Me.DatosFacturas.Items(I).Cells(12).Text = "1" Then
                        'ambos causales de cambio de color
                        DatosFacturas.Items(I).Cells(2).BackColor = Drawing.Color.Red
                    End If
                End If
                ' Cell 14 holds the latest EnviarCFD state. "2" shows a green envelope, an empty
                ' value shows nothing, and any other state shows a red envelope.
                If Me.DatosFacturas.Items(I).Cells(14).Text = "2" Then
                    CType(Me.DatosFacturas.Items(I).FindControl("lblCorreoEnviado"), Label).Text = ("<img src='/privivan/design/SobreVerde.gif' />")
                ElseIf Me.DatosFacturas.Items(I).Cells(14).Text.Trim() = "&nbsp;" Then
                    CType(Me.DatosFacturas.Items(I).FindControl("lblCorreoEnviado"), Label).Text = ("")
                Else
                    CType(Me.DatosFacturas.Items(I).FindControl("lblCorreoEnviado"), Label).Text = ("<img src='/privivan/design/SobreRojo.gif' />")
                End If
                ' When cell 16 holds error text, that text is added under cell 3 in red. A
                ' Reactivar link is added as well; it reloads this page with
                ' ReactivarTransaccion=1 and the row's invoice and series numbers from cells 0 and
                ' 1.
                If Me.DatosFacturas.Items(I).Cells(16).Text.Replace("&nbsp;", " ").Trim() <> "" Then
                    Me.DatosFacturas.Items(I).Cells(3).Text = (Me.DatosFacturas.Items(I).Cells(3).Text.Trim() + "<br><font color='Red' size='1px'>" + Me.DatosFacturas.Items(I).Cells(16).Text.Trim() + " <a href='/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" + Val(Request("NumEmpresa")).ToString() + "&ReactivarTransaccion=1&NumFactura=" + Me.DatosFacturas.Items(I).Cells(0).Text + "&NumSerie=" + Me.DatosFacturas.Items(I).Cells(1).Text + "'>Reactivar</a></font> ")
                End If
            Next
        Catch
            ' Any failure while filling or decorating sends the user to the error page with the
            ' query that was run.
            Response.Redirect(CStr(Application.Item("PaginaError") & "?back=-1&err=-1&error=") & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally

            Conn.Close()
            Conn = Nothing

        End Try


        ' This second pass runs after the connection is closed, because it uses only the bound
        ' rows, the Combo list and the page labels.
        For I = 0 To Me.DatosFacturas.Items.Count - 1
            Dim J As Integer

            For J = 0 To Me.Combo.Items.Count - 1
                ' Every row starts with the full menu of the user, copied item by item from Combo.
                ' That menu was rebuilt in Page_Load before this method runs.
                CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Add(Me.Combo.Items(J))
            Next

            Dim Factura As String


            Factura = CType(Me.DatosFacturas.Items(I).FindControl("lblFactura"), Label).Text

            ' When a row's choice changes, the client function combo gets cells 0, 1, 9 and 10,
            ' the constant 1 and the Factura label text, plus the company, the current page index
            ' and the workstation number. The Factura text is placed inside single quotes.
            CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Attributes("onchange") = "combo(this," & Me.DatosFacturas.Items(I).Cells(0).Text & "," & Me.DatosFacturas.Items(I).Cells(1).Text & "," & Me.DatosFacturas.Items(I).Cells(9).Text & ",1,'" & Factura & "'," & Me.CNumEmpresa.Text & "," & DatosFacturas.CurrentPageIndex.ToString() & "," & Me.CNumEs.Text & ", " & Me.DatosFacturas.Items(I).Cells(10).Text & ");"

            ' Cell 9 decides which menu entries a row keeps. For rows where it is "0" or "3", the
            ' values 90, 85 and 87 are removed.
            Select Case Me.DatosFacturas.Items(I).Cells(9).Text
                Case "0", "3"
                    'Correospondiente a Facturas de otros sistemas
                    'Limpiar los que no tienen mantenimiento
                    Try
                        ' FindByValue returns Nothing when the user's menu lacks that value.
                        ' IndexOf then gives -1 and RemoveAt throws, so each removal has its own
                        ' empty Catch and an absent item is skipped.
                        CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.RemoveAt(CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.IndexOf(CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.FindByValue(90)))
                    Catch ex As Exception
                    End Try
                    Try
                        CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.RemoveAt(CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.IndexOf(CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.FindByValue(85)))
                    Catch ex As Exception
                    End Try
                    Try
                        CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.RemoveAt(CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.IndexOf(CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.FindByValue(87)))
                    Catch ex As Exception
                    End Try

                Case "1", "2", "4"
                    'Correspondiente a las que son de facturacion
                    If Me.DatosFacturas.Items(I).Cells(4).Text <> "$0.00" Then
                        If Me.DatosFacturas.Items(I).Cells(4).Text = Me.DatosFacturas.Items(I).Cells(5).Text Then
                        Else

                        End If
                    End If
            End Select
            'Los disabled
            If Me.DatosFacturas.Items(I).Cells(8).Text <> "0" Then
                ' A row whose cell 8 is not "0" loses all inherited options and keeps only the
                ' placeholder and "Consultar" (89).
                CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Clear()
                Item = New ListItem("-Elige una Opcion-", -1)
                CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Add(Item)
                Item = New ListItem("Consultar", 89)
                CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Add(Item)
            Else
                ' When the user lacks option 82 but has option 84, "Cancelar" (81) is added only
                ' to rows whose cell 15 matches the user's number in CNumUsuario.
                If (Me.CCancelarFacturasTodas.Text.Trim() = "0") And (Me.CCancelarFacturasPropias.Text.Trim() = "1") And Me.DatosFacturas.Items(I).Cells(15).Text.Trim() = Me.CNumUsuario.Text.Trim() Then
                    Item = New ListItem("Cancelar", 81)
                    CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Add(Item)
                End If
                ' Rows whose cell 8 is "0" always get "Desglose de Factura" (88).
                Item = New ListItem("Desglose de Factura", 88)
                CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Add(Item)

                ' "Enviar por Email" (91) is added only to rows where cell 10 is "1", the same
                ' condition that turns on the colouring of cell 2.
                If Me.DatosFacturas.Items(I).Cells(10).Text = "1" Then
                    Item = New ListItem("Enviar por Email", 91)
                    CType(Me.DatosFacturas.Items(I).FindControl("COpcion"), DropDownList).Items.Add(Item)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Stores the requested page and rebinds the query saved in the session. Band True keeps the
    ''' new index instead of resetting it.
    ''' </summary>
    Private Sub DatosFacturas_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFacturas.PageIndexChanged
        Session("CurrentPageIndex") = e.NewPageIndex
        DoDataBind(CStr(Session("Sql")), True)
    End Sub

    ''' <summary>
    ''' Rebuilds the listing query with the range from the two text boxes and the selected series.
    ''' It saves the range and the query in the session, then binds from the first page.
    ''' </summary>
    Private Sub BtnBuscarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFactura.Click
        Dim Sql As String = ""

        Sql = "Select 	NumFactura, NumUsuario, NumSerie, Concepto, Fecha_Emision, Monto, Cancelada, " _
            & " TipoFactura, SerieElectronica, VerificadaCFD, " _
            & "ErrorFacturaElectronica = Case When VerificadaCFD = 1 then  '' Else " _
            & " (Select top 1 Respuesta From TTransaccionesFacturaElectronica Where NumFactura = TFacturas.NumFactura and " _
            & "NumSerie = TFacturas.NumSerie and Operacion = 'GeneraCFD' Order by Fecha desc)" _
            & " End, " _
            & "VerificadaCCFD = Case When Cancelada = 1 and " _
            & "(Select Count(*) From TFacturasElectronicas Where noCertificado = '' and " _
            & "CadenaOriginal = '' and NombreArchivo = '' and NumFacturaE = TFacturas.NumFacturaE " _
            & "and SerieE= TFacturas.SerieE) = 0 then 1 Else 0 " _
            & "End, " _
            & "Factura=(Select LTrim(Rtrim(Descripcion))+LTrim(RTrim(Str(TFacturas.NumFactura))) " _
            & "From TSeriesFact Where NumSerie = TFacturas.NumSerie)+ '-'+ LTrim(RTrim(SerieE)) + LTrim(RTrim(Str(NumFacturaE))), " _
            & "EnviadoPorCorreo=(Select Top 1 Estado From TTransaccionesFacturaElectronica " _
            & "Where NumFactura = TFacturas.NumFactura and " _
            & "NumSerie = TFacturas.NumSerie and Operacion = 'EnviarCFD' Order By Fecha Desc), " _
            & "Adeudo = Monto - MontoPagado, " _
            & "NombreArchivo = (Select Top 1 NombreArchivo From TFacturasElectronicas " _
            & "Where NumFacturaE = TFacturas.NumFacturaE and SerieE = TFacturas.SerieE and LTrim(RTrim(NombreArchivo)) <> '') " _
            & "From TFacturas " _
            & "Where NumEmpresa = " _
            & Val(Request("NumEmpresa")) _
            & " and TipoFactura <> 15 " _
            & " and NumFactura Between " _
            & Val(Me.CFacturaInicial.Text) _
            & " and " _
            & Val(Me.CFacturaFinal.Text) _
            & " and NumSerie = " _
            & Val(Me.CNumSerie.SelectedItem.Value) _
            & "Order by Fecha_Real Desc"

        ' Saving the range lets the next first load apply the same filter (Page_Load checks that
        ' FacturaInicial is numeric).
        Session("FacturaInicial") = Me.CFacturaInicial.Text
        Session("FacturaFinal") = Me.CFacturaFinal.Text
        Session("Sql") = Sql
        ' Band False also sets the stored page index to 0, so any paging through Session("Sql")
        ' starts from the new search's first page.
        Me.DatosFacturas.CurrentPageIndex = 0
        DoDataBind(Sql, False)

    End Sub

End Class
