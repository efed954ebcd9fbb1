' Shows the ten most recent movements from TMovs in a data grid, after the caller passes an
' identifier check, a privilege check and a workstation lookup. Page_Load runs the checks in
' order, redirecting to an error or message page when one fails. On the first request it stores
' the grid query in session and calls DoDataBind, and paging reruns that stored query. DoDataBind
' binds the grid, then reads each row's cells by position and, for type "2" movements, appends a
' hidden HTML detail table to lblTablas. It also puts an icon in the row whose mouse handlers pass
' that table's id, "T" plus the row index.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class movimientos
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'Requerido para el Diseñador Web Forms de ASP.NET
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each failing step sends the user to Application("PaginaError") with its own err code: 1100
    ''' for the identifier steps, 0 for connection or privilege errors, 19 for the workstation
    ''' lookup. This connection serves only the privilege and workstation steps and is closed before
    ''' binding.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
Dim Comm As SqlCommand
Dim Dat As SqlDataReader
Dim Con As SqlConnection
Dim Sql As String

Dim NumEmpresa As Integer

Try
    Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
    ' The previous session value and the posted idenvalidar2 both go in, and the result replaces
    ' the session value. It is then mirrored into the hidden field so the next post sends it back.
    Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
    idenvalidar.Value = Session("idenvalidar")
Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
End Try

Try
    ' The session ID is kept under "adaptador" because it is the key for the TEstacionesTrabajo
    ' lookup below and goes into the error reference when that lookup fails.
    Session("adaptador") = Session("IDSession")
    adaptador.Value = Session("adaptador")
Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
End Try

' Se obtienen los datos de la Empresa

Con = Nothing
Comm = New SqlCommand

Dim ConStr2 As String
ConStr2 = Application("Conexion")
NumEmpresa = Request("NumEmpresa")
Sql = ""

'Abrimos la Conexion
Try
    Con = New SqlConnection(ConStr2)
    Con.Open()
    Comm.Connection = Con
Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
End Try

Dim Clase As New ClassSelvoto

' Privilege 101 is checked. 0 means the check itself failed, -1 denied, 1 granted and 2 suspended
' user. For -1 and 2, the message texts are left in session for the page being redirected to. Any
' other return value falls through and the page continues.
Select Case Clase.Permiso(Application("Conexion"), Session("idenvalidar"), 101)
    Case 0  ' Error al revisar el Privilegio
        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
    Case -1 ' Priv Denegado
        Session("mensaje1") = "Usuario no tiene Privilegios"
        Session("mensaje2") = "Privilegio Denegado: ReImpresion Tickets"
        Session("mensaje3") = "Opcion: ReImpresión Tickets"
        Response.Redirect ("/privivan/selvoto_operacion.aspx?mensaje=1")
    Case 1 'Priv de Usuario Concedido
        LUsuario.Text = Clase.SobreNombre
    Case 2 'Usuario suspendido
        Session("mensaje1") = "Usuario Suspendido"
        Session("mensaje2") = "Pongase en Contacto con"
        Session("mensaje3") = "el Administrador del Sistema"
        Response.Redirect ("/privivan/selvoto_operacion.aspx?mensaje=1")
End Select

Try
    ' If no workstation matches the identifier, Read returns False and reading NumEs throws, which
    ' lands in the Catch with err=19. If the subquery matches more than one row, SQL Server raises
    ' an error and the same path is taken.
    Sql = "Select NumEs From TEstaciones Where NumEs = " & _
          "(Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"

    Comm.CommandTimeout = TimeOutCommand
    Comm.CommandText = Sql
    Comm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
    Dat = Comm.ExecuteReader()
    Dat.Read()
    CNumEs.Text = Dat.Item("NumEs")
    Dat.Close()
Catch
    If Not Dat Is Nothing Then Dat.Close()
    Con.Close()
    Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + _
                      "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
End Try

Con.Close()
Con = Nothing

' Postbacks skip the query, since the grid restores its rows from view state. Paging rebinds
' through the session copy instead.
If Not Me.Page.IsPostBack Then
    ' Every lookup is a scalar subquery, so a missing related row yields NULL rather than dropping
    ' the movement. T-SQL STR right-justifies the invoice number, so 0 comes back padded with
    ' spaces, which is why DoDataBind trims Factura before comparing it to "0". NumMovFact is the
    ' movement whose NumMovFact points back at this one, or 0 when none does.
    Sql = "Select " & vbTab & "Top 10 NumMov, NumPosCarga, Volumen, Monto, Volumen, Fecha, TipoMov, FechaIni, Precio, " & _
          "DescTipoMov = (Select Descripcion From TTipoMov Where TipoMov = TMovs.TipoMov), " & _
          "Empresa = (Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
          "Vehiculo = (Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " & _
          "Conductor = (Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " & _
          "Despachador = (Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
          "Factura = Case When NumFactura > 0 then (Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) Else Str(NumFactura) End, " & _
          "EmpresaFactura = (Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TFacturas Where NumFactura = TMovs.NumFactura and NumSerie = TMovs.NumSerie)), " & _
          "Producto = (Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
          "NumMovFact = isnull((Select NumMov From TMovs as TM Where TM.NumMovFact = TMovs.NumMov), 0), " & _
          "EmpresaReasignado = (Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TMovs as TM Where TM.NumMovFact = TMovs.NumMov)) " & _
          "From TMovs " & _
          "Order By NumMov Desc "

    ' Kept so DatosTickets_PageIndexChanged can rebind with the same statement.
    Session("Sql") = Sql
    DoDataBind(Sql)
End If
End Sub

''' <summary>
''' Uses its own connection, which is always closed in Finally. Only after binding are the rendered
''' grid items walked, so the cells read below reflect the current page.
''' </summary>
Protected Sub DoDataBind(ByVal Sql As String)
Dim I As Integer
Dim Con As SqlConnection = Nothing
Dim Da As SqlDataAdapter = Nothing
Dim Ds As DataSet
Dim ConStr As String
Dim Img As String

ConStr = Application("Conexion")
Img = ""

Try
    Con = New SqlConnection(ConStr)
    Con.Open()
Catch
    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
End Try

Try
    Da = New SqlDataAdapter(Sql, Con)
    Ds = New DataSet

    ' The table name given here must match the one used to pick the DataView on the next line.
    Da.Fill(Ds, "TMovs")

    DatosTickets.DataSource = Ds.Tables("TMovs").DefaultView
    DatosTickets.DataBind()
Catch
    Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Sql))
Finally
    Con.Close()
    Con = Nothing
End Try

Dim Factura As String
Dim NumPosCarga As Integer
Dim Monto, Precio, Volumen, NumMovFact As Double
Dim Producto, FechaIni, Fecha, DescTipoMov, Despachador As String
Dim TipoMov, Empresa, Vehiculo, Conductor As String
Dim RazonSocial, EmpresaFactura, EmpresaReasignado As String
Dim EstaFacturado As Boolean
Dim EstaReasignado As Boolean

lblTablas.Text = ""

' Cell indexes are positional and follow the grid's column order. Reordering or adding columns
' shifts every value read here. Cells passed to CInt or CDbl must never be empty, since an empty
' cell renders as "&nbsp;" and the conversion throws.
For I = 0 To DatosTickets.Items.Count - 1
    NumPosCarga = CInt(DatosTickets.Items(I).Cells(1).Text)
    Volumen = CDbl(DatosTickets.Items(I).Cells(3).Text)
    Monto = CDbl(DatosTickets.Items(I).Cells(4).Text)
    TipoMov = DatosTickets.Items(I).Cells(7).Text
    Empresa = DatosTickets.Items(I).Cells(8).Text
    Vehiculo = DatosTickets.Items(I).Cells(9).Text
    Conductor = DatosTickets.Items(I).Cells(10).Text
    Despachador = DatosTickets.Items(I).Cells(11).Text
    Factura = DatosTickets.Items(I).Cells(12).Text
    EmpresaFactura = DatosTickets.Items(I).Cells(13).Text
    Producto = DatosTickets.Items(I).Cells(14).Text
    DescTipoMov = DatosTickets.Items(I).Cells(15).Text
    Precio = CDbl(DatosTickets.Items(I).Cells(16).Text)
    NumMovFact = CDbl(DatosTickets.Items(I).Cells(17).Text)
    FechaIni = DatosTickets.Items(I).Cells(18).Text
    Fecha = DatosTickets.Items(I).Cells(19).Text
    EmpresaReasignado = DatosTickets.Items(I).Cells(20).Text

    EstaFacturado = False
    EstaReasignado = False
    RazonSocial = ""
    ' A nonzero NumMovFact means another movement references this one, so it is treated as
    ' reassigned and shown under that movement's company.
    If CInt(NumMovFact) > 0 Then
        EstaReasignado = True
        RazonSocial = EmpresaReasignado
    End If
    ' In this single-line If, both statements after the inner Then are conditional. Factura "-5"
    ' contains "-" and stays not invoiced. Padded "0" trims to "0" and also stays not invoiced. "A
    ' 123" is invoiced and overwrites RazonSocial, so for a row that is both reassigned and
    ' invoiced the invoice company is shown.
    If InStr(Factura, "-") <> 0 Then EstaFacturado = False Else If Trim(Factura) <> "0" Then EstaFacturado = True : RazonSocial = EmpresaFactura

    ' Only type "2" builds a detail table and sets Img. Img is reset per row, so a row of any
    ' other type shows no icon.
    Img = ""
    ' Cases other than "2" are empty and produce no table or icon. So does any value not listed.
    Select Case DatosTickets.Items(I).Cells(7).Text
        Case "0"
        Case "1"
        Case "2"
            lblTablas.Text = lblTablas.Text & DameTablaVentaContado(Producto, DescTipoMov, Volumen, Precio, Monto, _
                                                  FechaIni, Fecha, Despachador, NumPosCarga, I, EstaFacturado, EstaReasignado, _
                                                  RazonSocial, Factura, NumMovFact)
            Img = "VentaContado.bmp"
        Case "3"
        Case "4"
        Case "5"
        Case "6"
        Case "7"
        Case "8"
        Case "9"
        Case "10"
        Case "11"
        Case "12"
        Case "13"
    End Select
    Dim LabImg As Label = DatosTickets.Items(I).FindControl("lblImg")
    LabImg.Text = ""
    ' The ids restart at T0 on every page. They do not collide because lblTablas is cleared before
    ' the loop.
    If Img <> "" Then LabImg.Text = "<img src='/privivan/design/iconosmovs/" & Img & "' onmouseover='mostrar(T" & I.ToString & ")' onmouseout='quitar(T" & I.ToString & ")'>"
Next
End Sub

''' <summary>
''' Builds one detail table, hidden with display:none and absolutely positioned, with id and name
''' "T" plus i. Text fields go through CodificarHtml, while numbers and dates are formatted
''' directly. Each optional section closes the inner cell and outer table itself. When neither
''' section applies, the explicit close after them does that instead, and a final close ends the
''' markup.
''' </summary>
Public Function DameTablaVentaContado(ByVal Producto As String, ByVal DescTipoMov As String, _
                                        ByVal Volumen As Double, ByVal Precio As Double, ByVal Monto As Double, _
                                        ByVal FechaIni As String, ByVal Fecha As String, ByVal Despachador As String, _
                                        ByVal NumPosCarga As Integer, ByVal i As Integer, _
                                        ByVal Facturado As Boolean, ByVal Asignado As Boolean, _
                                        ByVal RazonSocial As String, ByVal Factura As String, ByVal NumMovFact As Integer) As String
Dim Cad As String
    Cad = "<table bgcolor='#e9ebaa' border='1' cellspacing='0' width='749' height='144' " & _
          "name='T" & i.ToString & "' id='T" & i.ToString & "' " & _
          "style='display:none; LEFT: 1px; POSITION: absolute; TOP: 50px'> " & _
          "<tr><td><table width='100%'><tr><td rowspan='2' valign='center' align='middle'><img src='/privivan/design/iconosmovs/VentaContado.bmp'><br /><font face='Eras Demi ITC'>" & _
                CodificarHtml(Producto) & "</font></td><td align='middle' colspan='2'><strong><font face='Eras Demi ITC' size='5'>" & _
                CodificarHtml(DescTipoMov) & "</font></strong></td></tr>" & _
                "<tr><td><table><tr><td><font face='Eras Demi ITC' size='2'>Volumen</font></td><td align='right'><font face='Eras Demi ITC' size='2'>" & _
                        FormatNumber(Volumen, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</font></td></tr>" & _
                        "<tr><td><font face='Eras Demi ITC' size='2'>Precio</font></td><td align='right'><font face='Eras Demi ITC' size='2'>" & _
                        Precio.ToString & "</font></td></tr>" & _
                        "<tr><td><font face='Eras Demi ITC' size='2'>Monto</font></td><td align='right'><font face='Eras Demi ITC' size='2'>" & _
                        FormatCurrency(Monto, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</font></td></tr></table></td>" & _
                            "<td><table ID='Table1'><tr><td><font face='Eras Demi ITC' size='2'>Fecha Inicio</font></td><td><font face='Eras Demi ITC' size='2'>" & _
                                    Fechas.FechaHora(FechaIni) & "</font></td></tr>" & _
                        "<tr><td><font face='Eras Demi ITC' size='2'>Fecha</font></td><td><font face='Eras Demi ITC' size='2'>" & _
                                    Fechas.FechaHora(Fecha) & "</font></td></tr>" & _
                        "<tr><td><font face='Eras Demi ITC' size='2'>Despachador</font></td><td><font face='Eras Demi ITC' size='2'>" & _
                                    CodificarHtml(Despachador) & "</font></td></tr>" & _
                        "<tr><td><font face='Eras Demi ITC' size='2'>Pos. Carga</font></td><td><font face='Eras Demi ITC' size='2'>" & _
                                    NumPosCarga.ToString & "</font></td></tr></table></td></tr>" & _
                        "<tr><td></td><td colspan='2'>"
    ' The invoiced section shows the company name and the Factura text.
    If Facturado Then
        Cad = Cad & "<table><tr><td colspan='2'><font face='Eras Demi ITC' size='2'>Facturado a:</font></td></tr>" & _
                    "<tr><td><font face='Eras Demi ITC' size='2'>Razon Social</font></td><td><font face='Eras Demi ITC'>" & _
                                CodificarHtml(RazonSocial) & "</font></td></tr>" & _
                    "<tr><td><font face='Eras Demi ITC' size='2'>Factura</font></td><td><font face='Eras Demi ITC'>" & _
                                CodificarHtml(Factura) & "</font></td></tr></table></td></tr></table>"
    End If
    ' The reassigned section shows the same company field. Its "Factura" row holds the referencing
    ' movement number, not an invoice.
    If Asignado Then
         Cad = Cad & "<table><tr><td colspan='2'><font face='Eras Demi ITC' size='2'>Asignado a:</font></td></tr>" & _
                    "<tr><td><font face='Eras Demi ITC' size='2'>Razon Social</font></td><td><font face='Eras Demi ITC'>" & _
                                CodificarHtml(RazonSocial) & "</font></td></tr>" & _
                    "<tr><td><font face='Eras Demi ITC' size='2'>Factura</font></td><td><font face='Eras Demi ITC'>" & _
                                NumMovFact.ToString & "</font></td></tr></table></td></tr></table>"
    End If

    If Not Facturado AndAlso Not Asignado Then Cad = Cad & "</td></tr></table>"
    Cad = Cad & "</td></tr></table>"

    Return Cad
End Function

Private Function CodificarHtml(ByVal Valor As String) As String
    ' DataGrid renders empty cells as "&nbsp;". Returning it unchanged keeps it from being encoded
    ' into visible "&amp;nbsp;" text.
    If Valor Is Nothing OrElse Valor = "&nbsp;" Then Return Valor
    ' Server.HtmlEncode escapes characters such as < and &, so data values cannot inject markup
    ' into the table.
    Return Server.HtmlEncode(Valor)
End Function

Private Sub DatosTickets_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTickets.PageIndexChanged
    ' The new index must be set before rebinding so the grid renders that page. The data source is
    ' not kept across postbacks, so the stored query is run again.
    DatosTickets.CurrentPageIndex = e.NewPageIndex
    DoDataBind(Session("Sql"))

End Sub


End Class
