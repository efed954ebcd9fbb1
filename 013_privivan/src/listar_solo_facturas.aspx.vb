Imports System.Drawing.Color
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Math
Imports System.Web.HttpServerUtility

Partial Class listar_solo_facturas1
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs during Init, before Page_Load; the designer-required InitializeComponent call has an
    ''' empty body, so this handler changes nothing on the page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Turns a session or request value into text that can be placed directly in SQL. Nothing
    ''' becomes "" through Convert.ToString, so it gives "NULL". " 42 " is trimmed and gives "42".
    ''' "12a" fails TryParse and gives "NULL". With a NULL bound, comparisons such as NumFactura
    ''' Between NULL and 5 match no rows, so a bad range yields an empty grid rather than an error.
    ''' </summary>
    Private Function NumeroSql(ByVal Valor As Object) As String
        Dim Numero As Long
        If Long.TryParse(Convert.ToString(Valor).Trim, Numero) Then
            Return Numero.ToString
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' On every request this handler resolves the session identifiers and the workstation. It
    ''' builds the permission template in Combo and handles the ReactivarTransaccion link. Only on
    ''' the first load does it emit the window-opening script, fill the series list, settle the
    ''' invoice range, and build and bind the invoice query. A single connection and command serve
    ''' all queries here, and that connection is closed in the outer Finally.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both labels are cleared on every request, so a script or message from an earlier
        ' response is not emitted again on a postback.
        lblEjecutar.Text = ""
        lblMensaje.Text = ""
        If Me.Page.IsPostBack = False Then
            Dim NombreArchivoFacturaElectronica As String
            Dim NombreArchivoNotaCredito As String


            ' VB treats a missing parameter (Nothing) as equal to "", so this branch runs only
            ' when at least one of the two file-name parameters has text.
            If Request.Item("NombreArchivoFacturaElectronica") <> "" Or Request.Item("NombreArchivoNotaCredito") <> "" Then
                NombreArchivoFacturaElectronica = ""
                NombreArchivoNotaCredito = ""

                ' When only the other parameter was sent, Request.Item returns Nothing and .Trim
                ' throws. The empty Catch then leaves the variable as "". The literal text "%0d"
                ' is replaced with a space.
                Try
                    NombreArchivoFacturaElectronica = Request.Item("NombreArchivoFacturaElectronica").Trim.Replace("%0d", " ")
                Catch ex As Exception

                End Try

                Try
                    NombreArchivoNotaCredito = Request.Item("NombreArchivoNotaCredito").Trim.Replace("%0d", " ")
                Catch ex As Exception

                End Try

                ' The script opens the invoice and the credit-note windows in the same response.
                ' Each uses its own window name, so the second one does not replace the first.
                lblEjecutar.Text = "<script>"
                If NombreArchivoFacturaElectronica.Trim <> "" Then
                    ' A value starting with MENSAJE is message text rather than a file name and is
                    ' shown in the mensajes.asp popup. The prefix test uses the untrimmed
                    ' parameter, while the popup text uses the trimmed one.
                    If Left(Request.Item("NombreArchivoFacturaElectronica"), 7) = "MENSAJE" Then
                        lblEjecutar.Text = lblEjecutar.Text & "window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(NombreArchivoFacturaElectronica) & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');"
                    Else
                        lblEjecutar.Text = lblEjecutar.Text + "window.open('/FE-PDF/" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("CarpetaEnFE_PDF").Trim) + "/" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("NombreArchivoFacturaElectronica").Trim) + "','FacturaElectronica','" + Session("VentanaFE") + "');"
                    End If
                End If

                ' Mirrors the invoice branch, but uses the MensajeNC and NotaCredito window names.
                If NombreArchivoNotaCredito.Trim <> "" Then
                    If Left(Request.Item("NombreArchivoNotaCredito"), 7) = "MENSAJE" Then
                        lblEjecutar.Text = lblEjecutar.Text & "window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Nota Credito&Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(NombreArchivoNotaCredito) & "','MensajeNC','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');"
                    Else
                        lblEjecutar.Text = lblEjecutar.Text + "window.open('/FE-PDF/" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("CarpetaEnFE_PDF").Trim) + "/" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("NombreArchivoNotaCredito").Trim) + "','NotaCredito','" + Session("VentanaFE") + "');"
                    End If
                End If

                lblEjecutar.Text = lblEjecutar.Text & "</script>"
            Else
                lblEjecutar.Text = ""
            End If

        End If

        ' Runs on every request. The LID string is derived from the client address, and
        ' idenvalidar is resolved from the session, the posted idenvalidar2 value and the
        ' connection string, then copied into the idenvalidar field. Any exception redirects to
        ' the error page with code 1100 and the message passed through QuitarCambioDeLinea.
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' adaptador mirrors IDSession, both in the session and in the page field. It is the key
        ' used below to find this client's workstation number.
        Try
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' With no series chosen, the return URL is stored in Regresar and the user is sent to
        ' series selection. Response.Redirect(url) ends the response, so nothing below runs on
        ' that request.
        If Session("NumSerie1") = "" Then
            Session("Regresar") = "/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?algo=2"
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=89")
        End If

        ' Conn and Comm are reused for every query in this handler. Each reader has to be closed
        ' before the next ExecuteReader, because a connection can have only one open reader unless
        ' multiple active result sets are enabled.
        Dim Conn As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim Datos As SqlDataReader = Nothing
        Dim ConnString As String = Application("Conexion")
        Dim SqlString As String = ""
        Dim newItem As New ListItem

        ' A failed open redirects with the database and server names. SqlString is still "" at
        ' this point.
        Try
            Conn = New SqlConnection(ConnString)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SqlString))
        End Try

        ' The Finally of this outer Try closes the shared connection whatever happens in the
        ' queries below.
        Try

        Try
            ' Single quotes in the session value are doubled before it is embedded in the literal.
            ' If the lookup fails, or no row matches, CNumEs stays unchanged; its text is later
            ' written into the report links and the onchange calls in DoDataBind.
            SqlString = "Select NumEs From TEstacionesTrabajo Where Identificador = '" & Convert.ToString(Session("adaptador")).Replace("'", "''") & "'"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = SqlString
            Datos = Comm.ExecuteReader()
            If Datos.Read() Then
                CNumEs.Text = Datos.Item("NumEs")
            End If
            Datos.Close()
        Catch

        Finally
            If Datos IsNot Nothing Then Datos.Close()
        End Try

        ' Reads the user's authorised options. These are only 81 through 89 and 154, for the user
        ' whose Identificador equals the resolved idenvalidar.
        SqlString = "Select Opcion, NumUsuario From TOpcionesAut " & _
                    "Where 	NumUsuario = (Select NumUsuario From TUsuarios " + _
                                        "Where Identificador = '" + Convert.ToString(Session("idenvalidar")).Replace("'", "''") + "') and " & _
                           "(Opcion Between 81 and 89 or Opcion = 154)"
        Try
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = SqlString
            Datos = Comm.ExecuteReader()
            ' Combo is rebuilt on every request as a template, starting with the -1 placeholder;
            ' DoDataBind copies its items into each row's COpcion list. Permission codes and item
            ' values differ: permission 81 adds value 90 and permission 82 adds value 81.
            ' Permission 82 also sets CCancelarFacturasTodas, and 84 adds no item but sets
            ' CCancelarFacturasPropias. Codes 86 and 88 add nothing.
            Combo.Items.Clear()
            newItem = New ListItem("-Elige una Opcion-", -1)
            Combo.Items.Add(newItem)

            Do While Datos.Read
                ' Every row carries the NumUsuario from the same subquery, so repeated assignment
                ' leaves CNumUsuario holding this user's number. DoDataBind compares it with each
                ' row's owner.
                CNumUsuario.Text = Datos.Item("NumUsuario").ToString
                Select Case CInt(Datos.Item("Opcion"))
                    Case 81
                        newItem = New ListItem("Cancelar Especial", 90)
                        Combo.Items.Add(newItem)
                    Case 82
                        newItem = New ListItem("Cancelar", 81)
                        Combo.Items.Add(newItem)
                        CCancelarFacturasTodas.Text = "1"
                    Case 83
                        newItem = New ListItem("ReImprimir", 83)
                        Combo.Items.Add(newItem)
                    Case 84
                        CCancelarFacturasPropias.Text = "1"
                    Case 85
                        newItem = New ListItem("Cancelar Pago", 85)
                        Combo.Items.Add(newItem)
                    Case 87
                        newItem = New ListItem("Aplicar Pago", 87)
                        Combo.Items.Add(newItem)
                    Case 89
                        newItem = New ListItem("Consultar", 89)
                        Combo.Items.Add(newItem)
                    Case 154
                        newItem = New ListItem("Nota Credito (Cancelar)", 154)
                        Combo.Items.Add(newItem)
                End Select
            Loop
            Datos.Close()
        Catch
            ' A failure here redirects with error code -1 and the SQL text, passed through
            ' QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SqlString))
        End Try
        ' Everything in this block runs only on the first load. Postbacks keep the series list,
        ' the range boxes and the grid through view state, and rebind only through the event
        ' handlers below.
        If Not Me.Page.IsPostBack Then

            Try
                ' T-SQL Str right-aligns the number with leading spaces, so each entry shows the
                ' series description, then padding, then that series' NumFacturaSerie.
                SqlString = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact"
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = SqlString
                Datos = Comm.ExecuteReader()
                CNumSerie.DataTextField = "Descripcion"
                CNumSerie.DataValueField = "NumSerie"
                CNumSerie.DataSource = Datos
                CNumSerie.DataBind()

            Catch
            Finally
                Datos.Close()
            End Try

            ' An explicit range in the query string overrides the session. Otherwise the series
            ' falls back to NumSerie1, and the range is computed only when the session has none
            ' yet.
            If Request.Item("FacturaInicial") <> "" Then
                Session("FacturaInicial") = Request.Item("FacturaInicial")
                Session("FacturaFinal") = Request.Item("FacturaFinal")
                If Request.Item("NumSerie") <> "" Then Session("NumSerie") = Request.Item("NumSerie")
            Else
                If Session("NumSerie") = "" Then
                    Session("NumSerie") = Session("NumSerie1")
                End If

                Try
                    ' The default range covers the eleven numbers below the stored
                    ' NumFacturaSerie: a value of 500 gives 489 to 499. If no row matches,
                    ' Datos.Item throws, the empty Catch swallows it, and the session range stays
                    ' empty.
                    SqlString = "Select NumFacturaSerie From TSeriesFact Where NumSerie = " + NumeroSql(Session("NumSerie"))
                    Comm.CommandTimeout = TimeOutCommand
                    Comm.CommandText = SqlString
                    Datos = Comm.ExecuteReader()
                    Datos.Read()
                    If Session("FacturaInicial") = "" Then
                        Session("FacturaInicial") = (Datos.Item("NumFacturaSerie") - 11).ToString
                        Session("FacturaFinal") = (Datos.Item("NumFacturaSerie") - 1).ToString
                    End If
                Catch
                Finally
                    Datos.Close()
                End Try
            End If


            ' The computed columns are these. ErrorFacturaElectronica is empty once VerificadaCFD
            ' = 1, and otherwise holds the latest GeneraCFD response. VerificadaCCFD is 1 only for
            ' a cancelled invoice with no electronic row whose certificate, original chain and
            ' file name are all empty. Factura joins the trimmed series description and number, a
            ' hyphen, then SerieE and NumFacturaE, e.g. A125-F77. EnviadoPorCorreo is the latest
            ' EnviarCFD state, Adeudo is the unpaid amount, and NombreArchivo is the first
            ' non-blank file name. All filter values pass through NumeroSql.
            SqlString = "Select 	NumFactura, NumSerie, Fecha_Emision, NumUsuario, NumEmpresa, Monto, Cancelada, Concepto, " & _
                        " TipoFactura, SerieElectronica, VerificadaCFD, " & _
                        "ErrorFacturaElectronica = Case When VerificadaCFD = 1 then  '' Else " & _
                        " (Select top 1 Respuesta From TTransaccionesFacturaElectronica Where NumFactura = TFacturas.NumFactura and NumSerie = TFacturas.NumSerie and Operacion = 'GeneraCFD' Order by Fecha desc) End, " & _
                        "VerificadaCCFD = Case When Cancelada = 1 and (Select Count(*) From TFacturasElectronicas " & _
                        "Where noCertificado = '' and CadenaOriginal = '' and NombreArchivo = '' and NumFacturaE = TFacturas.NumFacturaE and SerieE= TFacturas.SerieE) = 0 then 1 Else 0 End, " & _
                        "Factura=(Select LTrim(Rtrim(Descripcion))+LTrim(RTrim(Str(TFacturas.NumFactura))) From TSeriesFact Where NumSerie = TFacturas.NumSerie)+ '-'+ LTrim(RTrim(SerieE)) + LTrim(RTrim(Str(NumFacturaE))), " & _
                        "EnviadoPorCorreo=(Select Top 1 Estado From TTransaccionesFacturaElectronica " & _
                        "Where NumFactura = TFacturas.NumFactura and NumSerie = TFacturas.NumSerie and Operacion = 'EnviarCFD' Order By Fecha Desc), Adeudo = Monto - MontoPagado, " & _
                        "NombreArchivo = (Select Top 1 NombreArchivo From TFacturasElectronicas Where NumFacturaE = TFacturas.NumFacturaE and SerieE = TFacturas.SerieE and LTrim(RTrim(NombreArchivo)) <> ''), " & _
                        "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa) From TFacturas " & _
                        "Where NumSerie = " + NumeroSql(Session("NumSerie")) + "  " & _
                        " and NumFactura Between " + NumeroSql(Session("FacturaInicial")) + " and " + NumeroSql(Session("FacturaFinal")) & _
                        " Order by Fecha_Real Desc"

            ' The query is kept in the session so that paging and reactivation can rebind exactly
            ' the same list without rebuilding it.
            Session("Sql") = SqlString

            DoDataBind(SqlString, True)

            CFacturaInicial.Text = Session("FacturaInicial")
            CFacturaFinal.Text = Session("FacturaFinal")
            ' If the series value is not in the list, FindByValue returns Nothing, IndexOf gives
            ' -1 and the selection is cleared.
            CNumSerie.SelectedIndex = CNumSerie.Items.IndexOf(CNumSerie.Items.FindByValue(Session("NumSerie")))
        End If

        Dim NumFactura As Integer
        Dim NumSerie As Integer
        Dim NumTransaccion As Integer
        Dim objFactFacturas As factFacturas
        Dim rta As String
        Dim RespuestaTransaccion As factFacturas.RespuestaTransaccion

        Dim CarpetaEnFE_PDF As String


        ' Triggered by the Reactivar link that DoDataBind puts in a row's error text. NumFactura
        ' and NumSerie come from the query string through implicit conversion to Integer.
        If Request.Item("ReactivarTransaccion") = "1" Then
            NumFactura = Request.Item("NumFactura")
            NumSerie = Request.Item("NumSerie")

            ' Looks for a GeneraCFD transaction of type 'I' for this invoice whose Estado is not
            ' 8. If none is found, nothing else happens.
            SqlString = "Select top 1 NumTransaccion From TTransaccionesFacturaElectronica Where " & _
                        "NumFactura = " & NumFactura.ToString & " and " & _
                        " NumSerie = " & NumSerie.ToString & " and " & _
                        " Operacion = 'GeneraCFD' and " & _
                        " Estado <> 8 and " & _
                        " TipoComprobante = 'I'"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = SqlString
            Datos = Comm.ExecuteReader()
            If Datos.Read Then
                NumTransaccion = Datos.Item("NumTransaccion")

                objFactFacturas = New factFacturas
                ' A result starting with OK means the transaction was reactivated.
                ' EsperarRespuesta then waits for its outcome, taking the current time as its
                ' starting point.
                rta = objFactFacturas.ReactivarTransaccion(NumTransaccion, Application("Conexion"))
                If Left(rta, 2) = "OK" Then
                    RespuestaTransaccion = objFactFacturas.EsperarRespuesta(NumTransaccion, Now, ConnString)
                    If Not RespuestaTransaccion.HuboError Then
                        ' The PDF folder is the four-digit year followed by the month padded to
                        ' two digits, so month 3 gives ...03. DoDataBind builds the PDF-link
                        ' folder the same way.
                        CarpetaEnFE_PDF = RespuestaTransaccion.FechaFactura.Year.ToString & RespuestaTransaccion.FechaFactura.Month.ToString.PadLeft(2, "0")
                        If Left(RespuestaTransaccion.Respuesta, 7) = "MENSAJE" Then
                            lblEjecutar.Text = "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(RespuestaTransaccion.Respuesta) & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                        Else
                            ' Unlike the first-load branch, which uses the file-name parameter as
                            ' given, this branch appends .pdf to the returned NombreArchivo.
                            lblEjecutar.Text = "<script>window.open('/FE-PDF/" + CarpetaEnFE_PDF + "/" + System.Web.HttpUtility.JavaScriptStringEncode(RespuestaTransaccion.NombreArchivo.Trim) + ".pdf','FacturaElectronica','" + Session("VentanaFE") + "');</script>"
                        End If
                        ' Rebinds the stored query and keeps the page index, so the row's new
                        ' status and error text appear right away.
                        DoDataBind(Session("Sql"), True)
                    Else
                        lblMensaje.Text = RespuestaTransaccion.Respuesta
                    End If
                Else
                    lblMensaje.Text = "NO SE PUDO REACTIVAR LA TRANSACCION<br />" & rta
                End If
                ' The factFacturas object's own connection is closed here, apart from the page's
                ' shared connection, which the Finally below closes.
                objFactFacturas.objConn.Close()
                objFactFacturas = Nothing

            End If
        End If

        Finally
            If Conn IsNot Nothing Then Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet from Sql, binds DatosFacturas, and then decorates each rendered row: links,
    ''' colours, the mail icon and the Reactivar link. Each row's COpcion list is built from the
    ''' Combo template and pruned by the row's values. Band = False, or a non-numeric stored index,
    ''' resets paging to the first page. Cells are read by position, so the grid's column layout and
    ''' these indexes have to change together.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String, ByVal Band As Boolean)
        If Not IsNumeric(Session("CurrentPageIndex")) Or Band = False Then
            Session("CurrentPageIndex") = 0
        End If

        ' Any failure to apply the stored index is kept in Session("X") and binding goes on with
        ' the grid's current index.
        Try
            DatosFacturas.CurrentPageIndex = Session("CurrentPageIndex")
        Catch ex As Exception
            Session("X") = ex.Message
        End Try

        Dim Conn As SqlConnection = Nothing
        Dim daFacturas As SqlDataAdapter = Nothing
        Dim ConnString As String = Application("Conexion")
        Dim newItem As New ListItem
        Dim i As Integer

        Try
            Conn = New SqlConnection(ConnString)
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Dim dsFacturas As DataSet
        Dim j As Integer
        Dim CadFecha As String
        Dim Factura As String


        Try
            daFacturas = New SqlDataAdapter(Sql, Conn)
            dsFacturas = New DataSet()

            daFacturas.Fill(dsFacturas, "TFacturas")

            DatosFacturas.DataSource = dsFacturas.Tables("TFacturas").DefaultView
            ' After a narrower search the stored page may no longer exist, which makes DataBind
            ' throw. For example, a list on page 4 whose new result has 2 pages is retried from
            ' page 0, and the session index is reset to match.
            Try
                DatosFacturas.DataBind()
            Catch
                DatosFacturas.CurrentPageIndex = 0
                Session("CurrentPageIndex") = 0
                DatosFacturas.DataBind()
            End Try

            For i = 0 To DatosFacturas.Items.Count - 1
                ' Cell 7 is rewritten as a small table with the RM and RF report links. Each
                ' passes the workstation number and the text of cells 1, 0 and 11 as unquoted
                ' script arguments, so those cells must render as plain numbers.
                DatosFacturas.Items(i).Cells(7).Text = "<table class='TablaAngosta'><tr><td><a href='#' onclick='VerReporteFactura(" & CNumEs.Text & ", " & DatosFacturas.Items(i).Cells(1).Text & ", " & DatosFacturas.Items(i).Cells(0).Text & ", " & DatosFacturas.Items(i).Cells(11).Text & ")'>RM</a></td><td>-</td><td><a href='#' onclick='VerReporteFacturaF(" & CNumEs.Text & ", " & DatosFacturas.Items(i).Cells(1).Text & ", " & DatosFacturas.Items(i).Cells(0).Text & ", " & DatosFacturas.Items(i).Cells(11).Text & ")'>RF</a></td>"
                ' An empty bound value renders as &nbsp;, so both forms count as blank. The PDF
                ' link is added only when a file name exists and cell 9 is "0". Its folder is
                ' built from cell 19 in the same year-and-padded-month form used for reactivation.
                If DatosFacturas.Items(i).Cells(15).Text.Trim <> "" And DatosFacturas.Items(i).Cells(15).Text.Trim <> "&nbsp;" And DatosFacturas.Items(i).Cells(9).Text = "0" Then
                    CadFecha = CDate(DatosFacturas.Items(i).Cells(19).Text).Year.ToString & CDate(DatosFacturas.Items(i).Cells(19).Text).Month.ToString.PadLeft(2, "0")
                    DatosFacturas.Items(i).Cells(7).Text = DatosFacturas.Items(i).Cells(7).Text & "<td>-</td><td><a href='#' onclick='VerFactura(" & """" & DatosFacturas.Items(i).Cells(15).Text.Trim & """" & "," & """" & CadFecha & """" & ");'>PDF</a></td>"
                End If
                DatosFacturas.Items(i).Cells(7).Text = DatosFacturas.Items(i).Cells(7).Text & "</tr></table>"
                ' Any row whose cell 9 is not "0" is painted red on white. The same test later
                ' cuts its option list down to Consultar.
                If DatosFacturas.Items(i).Cells(9).Text <> "0" Then
                    DatosFacturas.Items(i).BackColor = Red
                    DatosFacturas.Items(i).ForeColor = White
                End If
                ' The test is on the formatted text, so it depends on the column's format
                ' producing exactly $0.00 for a zero amount; any other text is shown in red.
                If DatosFacturas.Items(i).Cells(5).Text <> "$0.00" Then
                    DatosFacturas.Items(i).Cells(5).ForeColor = Red
                End If
                ' For rows flagged with cell 12 = "1", the last assignment to cell 2's colour
                ' wins. Starting from LightSteelBlue, cell 13 not "1" gives Pink and cell 14 = "1"
                ' gives Purple. Both together end as Red: with 13 = "0" and 14 = "1", the colour
                ' goes Pink, then Purple, then Red.
                If DatosFacturas.Items(i).Cells(12).Text = "1" Then
                    DatosFacturas.Items(i).Cells(2).BackColor = LightSteelBlue
                    If DatosFacturas.Items(i).Cells(13).Text <> "1" Then
                        DatosFacturas.Items(i).Cells(2).BackColor = Pink
                    End If
                    If DatosFacturas.Items(i).Cells(14).Text = "1" Then
                        DatosFacturas.Items(i).Cells(2).BackColor = Purple
                    End If
                    If DatosFacturas.Items(i).Cells(13).Text <> "1" And DatosFacturas.Items(i).Cells(14).Text = "1" Then
                        DatosFacturas.Items(i).Cells(2).BackColor = Red
                    End If
                End If

                ' A mail state of "2" shows the green envelope, a blank state shows nothing, and
                ' any other value shows the red envelope.
                If DatosFacturas.Items(i).Cells(16).Text = "2" Then
                    CType(DatosFacturas.Items(i).FindControl("lblCorreoEnviado"), Label).Text = "<img src='/privivan/design/SobreVerde.gif' />"
                Else
                    If DatosFacturas.Items(i).Cells(16).Text.Trim = "&nbsp;" Then
                        CType(DatosFacturas.Items(i).FindControl("lblCorreoEnviado"), Label).Text = ""
                    Else
                        CType(DatosFacturas.Items(i).FindControl("lblCorreoEnviado"), Label).Text = "<img src='/privivan/design/SobreRojo.gif' />"
                    End If
                End If

                ' When cell 18 holds error text, it is appended under cell 4 in red. A Reactivar
                ' link to this same page carries the row's invoice and series numbers, and
                ' Page_Load acts on it.
                If DatosFacturas.Items(i).Cells(18).Text.Replace("&nbsp;", " ").Trim <> "" Then
                    DatosFacturas.Items(i).Cells(4).Text = DatosFacturas.Items(i).Cells(4).Text.Trim & "<br><font color='Red' size='1px'>" & DatosFacturas.Items(i).Cells(18).Text.Trim & " <a href='/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?ReactivarTransaccion=1&NumFactura=" & DatosFacturas.Items(i).Cells(0).Text & "&NumSerie=" & DatosFacturas.Items(i).Cells(1).Text & "'>Reactivar</a></font> "
                End If

            Next
        Catch
            ' Any failure while filling or decorating redirects with code -1 and the SQL text. The
            ' Finally still closes the connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' Copies the Combo template into each row's list in order. The placeholder comes first, so
        ' item 154 is inserted at index 1 and lands right after it rather than at the end. The
        ' numeric comparison works because VB converts the string value.
        For i = 0 To DatosFacturas.Items.Count - 1
            For j = 0 To Combo.Items.Count - 1
                If Combo.Items(j).Value = 154 Then
                    CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Insert(1, Combo.Items(j))
                Else
                    CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Add(Combo.Items(j))
                End If

            Next

            Factura = CType(DatosFacturas.Items(i).FindControl("lblFactura"), Label).Text
            ' The client-side combo handler receives the invoice and series cells, cell 10, the
            ' constant 2, and the quoted Factura label. It also gets cell 11, the current page
            ' index and the workstation number, so the chosen action can return to the same page.
            CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Attributes("onchange") = "combo(this," & DatosFacturas.Items(i).Cells(0).Text & "," & DatosFacturas.Items(i).Cells(1).Text & "," & DatosFacturas.Items(i).Cells(10).Text & ",2" & ",'" & Factura & "'," & DatosFacturas.Items(i).Cells(11).Text & "," & DatosFacturas.CurrentPageIndex.ToString & "," + CNumEs.Text + " );"
            ' For rows whose cell 10 is 0, 3, 5 or 7, the special cancel (90), cancel payment (85)
            ' and apply payment (87) options are removed. When an option is absent, IndexOf gives
            ' -1 and RemoveAt throws, which the empty Catch absorbs.
            Select Case DatosFacturas.Items(i).Cells(10).Text
                Case "0", "3", "5", "7"
                    Try
                        CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.RemoveAt(CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.IndexOf(CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.FindByValue(90)))
                    Catch ex As Exception

                    End Try
                    Try
                        CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.RemoveAt(CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.IndexOf(CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.FindByValue(85)))
                    Catch ex As Exception

                    End Try
                    Try
                        CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.RemoveAt(CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.IndexOf(CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.FindByValue(87)))
                    Catch ex As Exception

                    End Try
            End Select
            ' A row with cell 9 not "0" loses every copied option and gets only the placeholder
            ' and Consultar, whatever the user's permissions.
            If DatosFacturas.Items(i).Cells(9).Text <> "0" Then
                CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Clear()
                newItem = New ListItem("-Elige una Opcion-", -1)
                CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Add(newItem)

                newItem = New ListItem("Consultar", 89)
                CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Add(newItem)
            Else
                ' Users who may cancel only their own invoices have permission 84 without 82. They
                ' get a per-row Cancelar (81), but only on rows whose cell 17 owner matches
                ' CNumUsuario.
                If CCancelarFacturasTodas.Text.Trim = "0" And CCancelarFacturasPropias.Text.Trim = "1" Then
                    If DatosFacturas.Items(i).Cells(17).Text.Trim = CNumUsuario.Text.Trim Then
                        newItem = New ListItem("Cancelar", 81)
                        CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Add(newItem)
                    End If
                End If

                ' Every row that passes the cell 9 test gets the breakdown option (88). The email
                ' option (91) is added only when cell 12 is "1", the same flag that drives the
                ' cell 2 colours.
                newItem = New ListItem("Desglose de Factura", 88)
                CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Add(newItem)
                If DatosFacturas.Items(i).Cells(12).Text = "1" Then
                    newItem = New ListItem("Enviar por Email", 91)
                    CType(DatosFacturas.Items(i).FindControl("COpcion"), DropDownList).Items.Add(newItem)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Stores the requested page and rebinds the query saved in the session. Band = True keeps that
    ''' index instead of resetting it.
    ''' </summary>
    Private Sub DatosFacturas_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFacturas.PageIndexChanged
        Session("CurrentPageIndex") = e.NewPageIndex
        DoDataBind(Session("Sql"), True)
    End Sub

    Private Sub DatosFacturas_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFacturas.DeleteCommand
        ' This compares text, not numbers, so any cell text that sorts after "0", such as "5" or
        ' "10", leads to the invoice list of the company in cell 11.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & e.Item.Cells(11).Text)
        End If
    End Sub

    ''' <summary>
    ''' Builds the same query as the first load, with the same computed columns, from the range
    ''' boxes and the selected series. It saves the query for paging and reactivation, then binds
    ''' it. If the kept page index no longer exists, DoDataBind falls back to page 0.
    ''' </summary>
    Private Sub BtnBuscarFactura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscarFactura.Click
        Dim SqlString As String = ""
        Session("FacturaInicial") = CFacturaInicial.Text
        Session("FacturaFinal") = CFacturaFinal.Text
        Session("NumSerie") = CNumSerie.SelectedItem.Value

        SqlString = "Select 	NumFactura, NumSerie, NumUsuario, NumEmpresa, Fecha_Emision, " & _
                        "Concepto, Monto, Cancelada,  TipoFactura, SerieElectronica, VerificadaCFD, " & _
                        "ErrorFacturaElectronica = Case When VerificadaCFD = 1 then  '' Else " & _
                        " (Select top 1 Respuesta From TTransaccionesFacturaElectronica Where NumFactura = TFacturas.NumFactura and NumSerie = TFacturas.NumSerie and Operacion = 'GeneraCFD' Order by Fecha desc) End, " & _
                        "VerificadaCCFD = Case When Cancelada = 1 and (Select Count(*) From TFacturasElectronicas " & _
                        "Where noCertificado = '' and CadenaOriginal = '' and NombreArchivo = '' and NumFacturaE = TFacturas.NumFacturaE and SerieE= TFacturas.SerieE) = 0 then 1 Else 0 End, " & _
                        "Factura=(Select LTrim(Rtrim(Descripcion))+LTrim(RTrim(Str(TFacturas.NumFactura))) From TSeriesFact Where NumSerie = TFacturas.NumSerie)+ '-'+ LTrim(RTrim(SerieE)) + LTrim(RTrim(Str(NumFacturaE))), " & _
                        "EnviadoPorCorreo=(Select Top 1 Estado From TTransaccionesFacturaElectronica " & _
                        "Where NumFactura = TFacturas.NumFactura and NumSerie = TFacturas.NumSerie and Operacion = 'EnviarCFD' Order By Fecha Desc), Adeudo = Monto - MontoPagado, " & _
                        "NombreArchivo = (Select Top 1 NombreArchivo From TFacturasElectronicas Where NumFacturaE = TFacturas.NumFacturaE and SerieE = TFacturas.SerieE  and LTrim(RTrim(NombreArchivo)) <> ''), " & _
                        "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa) From TFacturas " & _
                        "Where NumSerie = " + NumeroSql(Session("NumSerie")) + "  " & _
                        " and NumFactura Between " + NumeroSql(Session("FacturaInicial")) + " and " + NumeroSql(Session("FacturaFinal")) & _
                        " Order by Fecha_Real Desc"

        Session("Sql") = SqlString

        DoDataBind(SqlString, True)

    End Sub

    ''' <summary>
    ''' Leaves this page for the company listing used to search invoices by company.
    ''' </summary>
    Protected Sub BtnBuscarPorEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscarPorEmpresa.Click
        Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_empresas_mantenimiento_facturas.aspx")
    End Sub


End Class
