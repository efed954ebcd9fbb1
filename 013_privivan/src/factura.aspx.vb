' Shows the full detail of one invoice, chosen by the NumEmpresa, NumFactura and NumSerie
' query-string values, after a session-identifier refresh and a privilege check. On the first
' request Page_Load reads the invoice header with one SQL query built from correlated subqueries
' and fills the labels. It then calls DoDataBind for the payment movements grid and, when the
' invoice is electronic, DoDataBindElectronica for the electronic-invoice history and the stored
' transaction response. Paging the payments grid reruns DoDataBind on postback, and the close
' button returns to one of three invoice lists chosen by tipobusqueda. Database and permission
' failures redirect to the error page named in application state.
Imports System.ComponentModel

Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.SessionState

Imports CrystalDecisions.Shared

Imports BtnCADISA
Imports msgBox

Public Class factura
  Inherits System.Web.UI.Page

  ''' <summary>
  ''' Carries the refreshed session identifier to the browser; Page_Load overwrites it on every
  ''' request so the next postback sends the current value.
  ''' </summary>
  Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
  Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
  Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
  Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
  Protected WithEvents Titulo As System.Web.UI.WebControls.Label
  ''' <summary>
  ''' These three boxes hold the invoice keys for the current request, and every query on the page
  ''' takes its parameters from them.
  ''' </summary>
  Protected WithEvents CNumEmpresa As System.Web.UI.WebControls.TextBox
  Protected WithEvents CNumFactura As System.Web.UI.WebControls.TextBox
  Protected WithEvents CNumSerie As System.Web.UI.WebControls.TextBox
  Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
  Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
  Protected WithEvents LRFC As System.Web.UI.WebControls.Label
  Protected WithEvents LDireccion As System.Web.UI.WebControls.Label
  Protected WithEvents LCiudad As System.Web.UI.WebControls.Label
  Protected WithEvents LFactura As System.Web.UI.WebControls.Label
  Protected WithEvents LCancelada As System.Web.UI.WebControls.Label
  Protected WithEvents LConcepto As System.Web.UI.WebControls.Label
  Protected WithEvents LInfoAdicional As System.Web.UI.WebControls.Label
  Protected WithEvents LTipoPago As System.Web.UI.WebControls.Label
  Protected WithEvents LFecha_Emision As System.Web.UI.WebControls.Label
  Protected WithEvents LMonto As System.Web.UI.WebControls.Label
  Protected WithEvents LTipoFactura As System.Web.UI.WebControls.Label
  Protected WithEvents LFecha_Vencimiento As System.Web.UI.WebControls.Label
  Protected WithEvents LMontoPagado As System.Web.UI.WebControls.Label
  Protected WithEvents LUsuarioF As System.Web.UI.WebControls.Label
  Protected WithEvents LFecha_Real As System.Web.UI.WebControls.Label
  Protected WithEvents LAdeudo As System.Web.UI.WebControls.Label
  Protected WithEvents LFacturaElectronica As System.Web.UI.WebControls.Label
  Protected WithEvents LFecha_Pago As System.Web.UI.WebControls.Label
  ''' <summary>
  ''' Pageable grid of payment movements; its PageIndexChanged handler rebinds it through
  ''' DoDataBind.
  ''' </summary>
  Protected WithEvents DatosPagos As System.Web.UI.WebControls.DataGrid
  Protected WithEvents DatosFacturaElectronica As System.Web.UI.WebControls.DataGrid
  ''' <summary>
  ''' Receives either the stored transaction response or the text of the exception raised while
  ''' reading it.
  ''' </summary>
  Protected WithEvents CResultado As System.Web.UI.WebControls.TextBox
  Protected WithEvents BtnCerrar As System.Web.UI.WebControls.Button
  Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

  End Sub

  Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
      'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
      'No la modifique con el editor de código.
      InitializeComponent()
  End Sub

  ''' <summary>
  ''' Runs on every request, postbacks included: identifier refresh and permission check always come
  ''' before any data is loaded.
  ''' </summary>
  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
  Try
    Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
    ' The stored identifier, the posted idenvalidar2 value and the session ID go in together, and
    ' the result replaces the session value used by the permission check below.
    Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
    idenvalidar.Value = Session("idenvalidar")
  Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
  End Try

  ' Reloaded on each request so postbacks such as grid paging still query the same invoice.
  CNumEmpresa.Text = Request("NumEmpresa")
  CNumFactura.Text = Request("NumFactura")
  CNumSerie.Text = Request("NumSerie")

  ' --- Validar Permisos ---
  Dim Privilegios As New ClassSelvoto()
  ' Outcome codes drive the page: 0 goes to the error page, -1 and 2 leave messages in session for
  ' the operation page, and 1 lets the page continue and shows the user's nickname.
  Select Case Privilegios.Permiso(Application("Conexion"), Session("idenvalidar"), 89)
    Case 0
      Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
    Case -1
      Session("mensaje1") = "Usuario no tiene Privilegios"
      Session("mensaje2") = "Privilegio Denegado: Mantenimiento Facturas"
      Session("mensaje3") = "Opcion: Consultar Consulta Facturas"
      Session("mensaje4") = ""
      Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
    Case 1
      LUsuario.Text = Privilegios.SobreNombre
    Case 2
      Session("mensaje1") = "Usuario Suspendido"
      Session("mensaje2") = "Pongase en Contacto con"
      Session("mensaje3") = "el Administrador del Sistema"
      Session("mensaje4") = ""
      Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
  End Select
  ' --- Validar Permisos ---

  If Not Page.IsPostBack Then

    ' Header and grids are filled only on the first request of the page.
    Dim cnnDatos As SqlConnection = Nothing
    Dim cmdDatos As New SqlCommand 'Command para la base de datos
    Dim rstDatos As SqlDataReader = Nothing
    Dim sqlQuery As String = ""
    Dim S_conexion As String = Application("Conexion")

    Try
      cnnDatos = New SqlConnection(S_conexion)
      cnnDatos.Open()
      cmdDatos.Connection = cnnDatos
    Catch
      Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
    End Try

    Try
      ' Each derived column is a subquery against its lookup table. Fecha_Vencimiento adds the
      ' company's DiasCreditoFact days to Fecha_Emision, so emission plus 30 credit days gives a
      ' due date 30 days later. Factura joins the series description to Str(NumFactura), which
      ' right-pads the number to ten characters, so 123 appears after seven spaces.
      sqlQuery = "Select 	Monto, MontoPagado, Fecha_Emision, Fecha_Real, Fecha_Pago, Concepto, InfoAdicional, Cancelada, NumFacturaSustituta, SerieElectronica, NumFacturaE, isnull(SerieE,'') as SerieE, " & _
                 "Fecha_Vencimiento=(SELECT DATEADD(day, (Select DiasCreditoFact From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), Fecha_Emision)), " & _
                 "TipoPago=(Select Descripcion From TTPago Where TipoPago = TFacturas.TipoPago), " & _
                 "Adeudo=Monto-MontoPagado, " & _
                 "UsuarioF=(Select SobreNombre From TUsuarios Where NumUsuario = TFacturas.NumUsuario), " & _
                 "TipoFactura=(Select Descripcion From TTFactura Where TipoFactura = TFacturas.TipoFactura), " & _
                 "Factura=(Select Descripcion From TSeriesFact Where NumSerie = TFacturas.NumSerie)+Str(NumFactura), " & _
                 "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
                 "Direccion=(Select Direccion+Colonia From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
                 "Ciudad=(Select RTrim(Ciudad)+', '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
                 "RFC=(Select RFC From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa) " & _
                 "From TFacturas Where NumFactura = @NumFactura and NumSerie = @NumSerie"

      cmdDatos.CommandTimeout = Variables.TimeOutCommand
      cmdDatos.CommandText = sqlQuery
      ' Values are passed as text from the boxes and converted by SQL Server to the column types.
      cmdDatos.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
      cmdDatos.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
      rstDatos = cmdDatos.ExecuteReader()

      ' Moves to the first row; every header field below is read from that row.
      rstDatos.Read()

      ' Llenado de los datos
      LFactura.Text = rstDatos("Factura")
      LRazonSocial.Text = rstDatos("RazonSocial")
      LDireccion.Text = rstDatos("Direccion")
      LCiudad.Text = rstDatos("Ciudad")
      LRFC.Text = rstDatos("RFC")
      LMonto.Text = FormatCurrency(rstDatos("Monto"))
      LMontoPagado.Text = FormatCurrency(rstDatos("MontoPagado"))
      ' Date and time are formatted separately with the short formats of the server's culture and
      ' joined with a space.
      LFecha_Emision.Text = FormatDateTime(rstDatos("Fecha_Emision"), DateFormat.ShortDate) & " " & FormatDateTime(rstDatos("Fecha_Emision"), DateFormat.ShortTime)
      LFecha_Real.Text = FormatDateTime(rstDatos("Fecha_Real"), DateFormat.ShortDate) & " " & FormatDateTime(rstDatos("Fecha_Real"), DateFormat.ShortTime)
      LFecha_Vencimiento.Text = FormatDateTime(rstDatos("Fecha_Vencimiento"), DateFormat.ShortDate) & " " & FormatDateTime(rstDatos("Fecha_Vencimiento"), DateFormat.ShortTime)

      ' A "1" flag shows the electronic series and number; otherwise the label becomes "NO", which
      ' is the exact text Page_Load tests before loading the electronic history.
      If rstDatos("SerieElectronica") = "1" Then
        LFacturaElectronica.Text = rstDatos("SerieE") + rstDatos("NumFacturaE").ToString
      Else
        LFacturaElectronica.Text = "NO"
      End If

      ' A NULL payment date is not a date to IsDate, so unpaid invoices show the red "Factura no
      ' Pagada" text.
      If IsDate(rstDatos("Fecha_Pago")) Then
        LFecha_Pago.Text = FormatDateTime(rstDatos("Fecha_Pago"), DateFormat.ShortDate) & " " & FormatDateTime(rstDatos("Fecha_Pago"), DateFormat.ShortTime)
      Else
        LFecha_Pago.Text = "Factura no Pagada"
        LFecha_Pago.ForeColor = System.Drawing.Color.Red
      End If

      LConcepto.Text = rstDatos("Concepto")
      LInfoAdicional.Text = rstDatos("InfoAdicional")

      ' Any value other than "0" shows the cancellation label.
      If rstDatos("Cancelada") <> "0" Then
        LCancelada.Visible = True
        LCancelada.Text = "CANCELADA"
      End If

      LTipoPago.Text = rstDatos("TipoPago")
      ' Adeudo is computed in SQL as Monto minus MontoPagado, e.g. 1000 billed and 250 paid shows
      ' 750 formatted as currency.
      LAdeudo.Text = FormatCurrency(rstDatos("Adeudo"))
      LTipoFactura.Text = rstDatos("TipoFactura")
      LUsuarioF.Text = rstDatos("UsuarioF")

      rstDatos.Close()

    Catch
      Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sqlQuery))
    Finally
      ' Closes the connection whether the header read succeeded or not.
      cnnDatos.Close()
      cnnDatos = Nothing
    End Try

    DoDataBind()
    ' Compares against the "NO" text set above, so the electronic grid is queried only for
    ' electronic invoices.
    If LFacturaElectronica.Text <> "NO" Then
      DoDataBindElectronica()
    End If
  End If
End Sub

''' <summary>
''' Reloads the query-string keys itself because the paging handler calls it on postback, then fills
''' a fresh DataSet every call; the grid pages over this full result.
''' </summary>
Protected Sub DoDataBind()
  ' Realización del enlace de los datos
  Dim cnnDatos As SqlConnection = Nothing
  Dim S_Consulta As String = ""
  Dim S_conexion As String = Application("Conexion")

  CNumEmpresa.Text = Request("NumEmpresa")
  CNumFactura.Text = Request("NumFactura")
  CNumSerie.Text = Request("NumSerie")

  Try
    cnnDatos = New SqlConnection(S_conexion)
    cnnDatos.Open()
  Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, S_Consulta))
  End Try

  Try
    Dim dstDatos As New DataSet
    Dim adpDatos As SqlDataAdapter = Nothing 'Base de datos  de los datos
    ' Only movements of types 7 through 10 for this company, invoice and series are listed, each
    ' with the nickname of the user who recorded it.
    S_Consulta = "Select 	NumMov, Descripcion, Monto, Fecha, TipoMov, Usuario=(Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario) From TMovs " & _
                 "Where 	TipoMov in (7,8,9,10) and NumEmpresa = @NumEmpresa and " & _
                 "NumFactura = @NumFactura and NumSerie = @NumSerie"

    adpDatos = New SqlDataAdapter(S_Consulta, cnnDatos)
    adpDatos.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
    adpDatos.SelectCommand.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
    adpDatos.SelectCommand.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
    ' Fill opens and closes nothing here because the connection is already open; rows land in the
    ' "Pagos" table.
    adpDatos.Fill(dstDatos, "Pagos")

    ' Set the DataGrid's DataSource property to the DataView and call 
    ' the DataGrid's DataBind method to bind the data.
    DatosPagos.DataSource = dstDatos.Tables("Pagos").DefaultView
    ' Binding uses the CurrentPageIndex already set by the paging handler, so the new page is
    ' shown.
    DatosPagos.DataBind()
  Catch
    Response.Redirect(Application("PaginaError") + "?back=-2&err=167&error=" + Codificar.QuitarCambioDeLinea(Err.Description, S_Consulta))
  Finally
    cnnDatos.Close()
    cnnDatos = Nothing
  End Try
End Sub

''' <summary>
''' Uses one connection for two reads: the electronic history grid, then the single stored
''' transaction response.
''' </summary>
Protected Sub DoDataBindElectronica()
  ' Realización del enlace de los datos
  Dim cnnDatos As SqlConnection = Nothing
  Dim S_Consulta As String = ""
  Dim S_conexion As String = Application("Conexion")

  CNumFactura.Text = Request("NumFactura")
  CNumSerie.Text = Request("NumSerie")

  Try
    cnnDatos = New SqlConnection(S_conexion)
    cnnDatos.Open()
  Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, S_Consulta))
  End Try

  Try
    Dim dstDatos As New DataSet
    Dim adpDatos As SqlDataAdapter = Nothing 'Base de datos  de los datos
    ' Rows whose certificate number, original chain and file name are all blank are labelled
    ' 'Cancelacion', any other row 'Generacion'. Style 21 cut to 16 characters gives yyyy-mm-dd
    ' hh:mi. History rows are matched on electronic number and series of the invoice and listed
    ' oldest first.
    S_Consulta = "Select " & _
                   "Tipo=Case " & _
                     "When noCertificado='' " & _
                       "and CadenaOriginal='' " & _
                       "and NombreArchivo='' then 'Cancelacion' " & _
                     "else 'Generacion' " & _
                   "end, " & _
                   "Fecha=Convert(Char(16),Fecha,21), " & _
                   "noCertificado, " & _
                   "CadenaOriginal " & _
                 "From " & _
                   "TFacturasElectronicas, TFacturas " & _
                 "Where " & _
                   "TFacturasElectronicas.NumFacturaE = TFacturas.NumFacturaE " & _
                   "and TFacturasElectronicas.SerieE = TFacturas.SerieE " & _
                   "and NumFactura = @NumFactura " & _
                   "and NumSerie = @NumSerie " & _
                 "order By fecha "

    adpDatos = New SqlDataAdapter(S_Consulta, cnnDatos)
    adpDatos.SelectCommand.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
    adpDatos.SelectCommand.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
    adpDatos.Fill(dstDatos, "Electronica")

    ' Set the DataGrid's DataSource property to the DataView and call 
    ' the DataGrid's DataBind method to bind the data.
    DatosFacturaElectronica.DataSource = dstDatos.Tables("Electronica").DefaultView
    DatosFacturaElectronica.DataBind()
  Catch
    ' The connection is closed here because this path leaves the method by redirect instead of
    ' reaching the next block.
    cnnDatos.Close()
    Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, S_Consulta))
  End Try

  ' Reuses the connection opened above for the transaction lookup.
  Try
    Dim cmdDatos As New SqlCommand 'Command para la base de datos
    Dim rstDatos As SqlDataReader = Nothing

    cmdDatos.Connection = cnnDatos
    S_Consulta = "Select * From TTransaccionesFacturaElectronica " & _
                 "Where NumFactura = @NumFactura and NumSerie = @NumSerie"
    cmdDatos.CommandTimeout = Variables.TimeOutCommand
    cmdDatos.CommandText = S_Consulta
    cmdDatos.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
    cmdDatos.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
    rstDatos = cmdDatos.ExecuteReader()

    ' Only the first matching row is read; with no row the result box keeps its previous text.
    If rstDatos.Read() Then
      CResultado.Text = rstDatos("Respuesta")
    End If

  Catch ex As Exception
    ' Errors in this step are shown in the result box instead of redirecting, so the rest of the
    ' page still renders.
    CResultado.Text = ex.Message
  Finally
    ' Closes the connection shared by both reads in this method.
    cnnDatos.Close()
    cnnDatos = Nothing
  End Try
End Sub

Private Sub DatosPagos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosPagos.PageIndexChanged
  ' The new index must be set before DoDataBind so the rebind renders the requested page.
  DatosPagos.CurrentPageIndex = e.NewPageIndex
  DoDataBind()
End Sub

Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
  ' Each search type returns to its own list page with the filters it was opened with; any other
  ' value leaves the user on this page.
  Select Case Request("tipobusqueda")
    Case "1"
      Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request("NumEmpresa"))
    Case "2"
      Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?FacturaInicial=" & Request("FacturaInicial") & "&FacturaFinal=" & Request("FacturaFinal"))
    Case "3"
      Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas_adeudo.aspx?Adeudo=" & Request("Adeudo"))
  End Select
End Sub

End Class
