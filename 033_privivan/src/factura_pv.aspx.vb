Imports System.Collections
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Builds a point-of-sale invoice for one company in a Web Forms page. On every request Page_Load
''' checks the session's invoice series and the user's privilege, loads the series, and refreshes
''' the IVA rate into CIVA; the first load also fills user limits, workstation, payment types and
''' company data. BtnBuscar_Click has BuscarProducto turn the typed text into a pending catalogue
''' item or sale ticket held in the C* controls, then CreateDataSource and CreateDataSourceAUX fold
''' it into the grids DatosFactura and DatosFacturaAUX. Rows in both grids share the ID in cell 12,
''' so a delete removes them together, and CTicketsAgregados keeps the comma list of tickets already
''' added so none is added twice. BtnRealizarFactura_Click writes the lines, the movements and the
''' invoice in one transaction, then calls ImprimirFactura and GenerarArchivoFactura and redirects
''' with the resulting file name.
''' </summary>
Public Class factura_pv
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

    ''' <summary>
    ''' Runs on every request, postbacks included, before any click handler. It stores the identity
    ''' and workstation keys, enforces a chosen series and privilege 150, and loads the series row.
    ''' Only the first load reads user limits, workstation, payment types and company data. It ends
    ''' by refreshing the IVA rate on every request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Both identifiers go into session state, and the validated one is echoed into the
            ' idenvalidar control, whose Value is appended to the redirect after invoicing; any
            ' failure goes to the error page with code 1100.
            Session.Item("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session identifier also serves as the workstation key: it is matched against
            ' TEstacionesTrabajo.Identificador to find CNumEs, and its copy in the adaptador
            ' control travels in the final redirect.
            Session.Item("adaptador") = Session.Item("IDSession")
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Comm As New SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""

        Dim CadenaConexion As String = CType(Application("Conexion"), String)

        'Se agrego la verificacion del numero de Empresa
        If Session("NumSerie1") = "" Then
            ' Without a chosen series no invoice can be numbered, so the return URL is stored and
            ' the user is sent to pick one; Response.Redirect ends the request here, so nothing
            ' below runs.
            Session.Item("Regresar") = "/privivan/facturacion/factura_pv/factura_pv.aspx?opcion=8&NumEmpresa=" & Request("NumEmpresa")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=99")
        End If

        ' Only the value "1" in NumSerie2 offers the change-series button.
        If Session("NumSerie2") = "1" Then
            BtnCambiarSerie.Visible = True
        Else
            BtnCambiarSerie.Visible = False
        End If
        CNumEmpresa.Text = Request("NumEmpresa")

        'abrimos la conexion y el comando
        Try
            ' This one connection serves the TSeriesFact, TUsuarios, TEstacionesTrabajo, TTPago
            ' and TEmpresas reads below and is closed after the IsPostBack block.
            Conn = New SqlConnection(CadenaConexion)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' Result 1 fills the user name and number that later queries and inserts use; -1 and 2 put
        ' four message lines in session for selvoto_operacion.aspx; 0 goes to the error page. Any
        ' other value falls through and leaves the user fields as they were.
        Select Case Selvoto.Permiso(Application("Conexion"), Session.Item("idenvalidar"), 150)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene el privilegio
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Factura PV"
                Session.Item("mensaje3") = "Opcion: AutoFactura"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Si tiene el privilegio
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        CNumEmpresa.Text = Request("NumEmpresa")

        If Session("NumSerie1") = "" Then
            Session.Item("Regresar") = "/privivan/facturacion/factura_pv/factura_pv.aspx?opcion=8&NumEmpresa=" & Request("NumEmpresa")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=99")
        End If

        If Session("NumSerie2") = "1" Then
            BtnCambiarSerie.Visible = True
        Else
            BtnCambiarSerie.Visible = False
        End If

        Try
            ' NumFacturaSerie becomes the invoice number that BtnRealizarFactura_Click writes, and
            ' the label shows description and number run together, so description A with number
            ' 120 shows A120.
            Sql = "Select " & vbTab & "NumSerie, " _
             & "Descripcion, " _
             & "NumFacturaSerie, " _
             & "SerieElectronica" _
             & " From TSeriesFact " _
             & "Where NumSerie = @NumSerie"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Sql
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumSerie", Session.Item("NumSerie1"))
            Dr = Comm.ExecuteReader()
            Dr.Read()
            CNumFactura.Text = Dr("NumFacturaSerie")
            CNumSerie.Text = Dr("NumSerie")
            CDescripcionSerie.Text = Dr("Descripcion")
            LNumFactura.Text = Dr("Descripcion") + Dr("NumFacturaSerie").ToString
            ' SerieElectronica equal to 1 shows the electronic-invoice control, whose DameValor
            ' later chooses the printing option.
            If Dr("SerieElectronica") = 1 Then
                controlFacturacionElectronica.Visible = True
            Else
                controlFacturacionElectronica.Visible = False
            End If
            Dr.Close()
        Catch
            ' If the series row is missing or unreadable, the return URL keeps NumMov and
            ' VentaContado from the request, and the user is sent to choose a series again.
            Session("Regresar") = "/privivan/facturacion/factura_pv/factura_pv.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumMov=" & Request("NumMov") & "&VentaContado=" & Request("VentaContado")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End Try

        If Not Page.IsPostBack Then
            ' First load only: the electronic-invoice option is reset, and the invoice button gets
            ' a client-side handler that relabels it and turns it red when clicked.
            controlFacturacionElectronica.Cambiar(False)
            BtnRealizarFactura.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")
            Session("RealizandoFactura") = "NO"
            Dim Disponibles As String

            Try
                ' The current user's FechaCadMovs, TiposProductos and Opciones decide how old a
                ' ticket may be, which kinds of item may be invoiced, and which reprint rule
                ' BuscarProducto applies.
                Sql = "Select FechaCadMovs, TiposProductos, Opciones From TUsuarios Where NumUsuario = " & CNumUsuario.Text
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Dr = Comm.ExecuteReader()
                Dr.Read()

                CFechaCaducidad.Text = Dr("FechaCadMovs")
                Disponibles = Trim(Dr("TiposProductos"))
                Try
                    ' The first character of Opciones is the reprint rule. An empty value makes
                    ' Substring throw, and the inner Catch turns that into "0", under which
                    ' BuscarProducto checks no print count.
                    CPermitirTicketsReImpresos.Text = Dr("Opciones").ToString.Substring(0, 1)
                Catch ex As Exception
                    CPermitirTicketsReImpresos.Text = "0"
                End Try
                ' FechaCadMovs is read as an offset from the fixed reference date, and that many
                ' minutes are subtracted from now. A stored value two days after the reference
                ' gives 2880 minutes, so the cutoff becomes now minus two days; BuscarProducto
                ' rejects tickets dated before it.
                CFechaCaducidad.Text = DateDiff(DateInterval.Minute, CDate("28-01-1979"), CDate(CFechaCaducidad.Text))
                CFechaCaducidad.Text = FechaHora(DateAdd(DateInterval.Minute, -CDbl(CFechaCaducidad.Text), Now))

                ' Each of the four flag characters enables one kind and appends its type code to
                ' the session list: position 1 products (0), 2 fuel (1), 3 vouchers (2), 4
                ' services (3). "1101" with an empty session value gives "0,1,3". A shorter string
                ' leaves the missing kinds False, because Mid returns an empty string. The session
                ' value is appended to, not reset.
                If Mid(Disponibles, 1, 1) = "1" Then
                    CProductos.Text = "True"
                    If Session.Item("TiposProductos") <> "" Then
                        Session.Item("TiposProductos") = Session.Item("TiposProductos") + ","
                    End If
                    Session.Item("TiposProductos") = Session.Item("TiposProductos") + "0"
                Else
                    CProductos.Text = "False"
                End If
                If Mid(Disponibles, 2, 1) = "1" Then
                    CCombustibles.Text = "True"
                    If Session.Item("TiposProductos") <> "" Then
                        Session.Item("TiposProductos") = Session.Item("TiposProductos") + ","
                    End If
                    Session.Item("TiposProductos") = Session.Item("TiposProductos") + "1"
                Else
                    CCombustibles.Text = "False"
                End If
                If Mid(Disponibles, 3, 1) = "1" Then
                    CVales.Text = "True"
                    If Session.Item("TiposProductos") <> "" Then
                        Session.Item("TiposProductos") = Session.Item("TiposProductos") + ","
                    End If
                    Session.Item("TiposProductos") = Session.Item("TiposProductos") + "2"
                Else
                    CVales.Text = "False"
                End If
                If Mid(Disponibles, 4, 1) = "1" Then
                    CServicios.Text = "True"
                    If Session.Item("TiposProductos") <> "" Then
                        Session.Item("TiposProductos") = Session.Item("TiposProductos") + ","
                    End If
                    Session.Item("TiposProductos") = Session.Item("TiposProductos") + "3"
                Else
                    CServicios.Text = "False"
                End If
            Catch
            Finally
                ' The empty Catch lets the page continue with whatever was read before the error;
                ' the reader is closed either way.
                Dr.Close()
            End Try

            Try
                ' If no workstation row matches, Dr("NumEs") throws, the Catch only closes the
                ' reader, and CNumEs keeps its previous text.
                Sql = "Select NumEs From TEstacionesTrabajo " & "Where Identificador = @Identificador"
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@Identificador", Session.Item("adaptador"))
                Dr = Comm.ExecuteReader()
                Dr.Read()
                CNumEs.Text = Dr("NumEs")
                Dr.Close()
            Catch
                Dr.Close()
            End Try

            Try
                ' The reader is bound directly to the payment-type list, so DataBind must consume
                ' it before the Finally closes it; the TipoPago column becomes the item value
                ' later sent to FacturaRapida.
                Sql = "Select * From TTPago "
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Dr = Comm.ExecuteReader()
                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = Dr
                CTipoPago.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=68&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Dr.Close()
            End Try

            Try
                ' Header, default payment type, account and company type come from TEmpresas;
                ' Direccion is assembled in SQL from Direccion, Colonia, Ciudad and the TEstados
                ' description.
                Sql = "Select NumEmpresa, " & _
                      "RazonSocial, " & _
                      "RFC, " & _
                      "FechaUltFact, " & _
                      "Siglas, " & _
                      "TipoPagoDefault, " & _
                      "NumCtaPagoDefault, " & _
                      "TipoEmpresa, " & _
                      "Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) " & _
                      "From TEmpresas " & _
                      "Where NumEmpresa = @NumEmpresa"
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Dr = Comm.ExecuteReader()
                Dr.Read()

                CNumEmpresa.Text = Dr("NumEmpresa")
                LRazonSocial.Text = Dr("RazonSocial")
                LSiglas.Text = Dr("Siglas")
                LRFC.Text = Dr("RFC")
                LDireccion.Text = Dr("Direccion")
                txtNumCtaPago.Text = Trim(Dr("NumCtaPagoDefault"))
                ' The company's default payment type is selected by its value, and CambioTipoPago
                ' then shows or hides the account field for that type.
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(Dr("TipoPagoDefault")))
                CTipoEmpresa.Text = Dr("TipoEmpresa")
                CambioTipoPago()

                ' The emission date is today's short date; the IVA lookup, the FacturaRapida call
                ' and the PDF folder name all read it back from this label.
                LFechaEmision.Text = FormatDateTime(Now, DateFormat.ShortDate)
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Dr.Close()
            End Try

            ' LlenarDatosEmpresa reads the header labels again over its own connection, using the
            ' CNumEmpresa value just set from the database.
            LlenarDatosEmpresa()
            CProducto.Attributes.Add("onfocus", "javascript: cambiaFocus('CProducto');")
            Javascript.SetFocusControl("CBuscarProducto", Page)
        End If

        'Cerramos la conexión y destruimos los objetos
        Conn.Close()
        Conn = Nothing
        ' CIVA is recomputed here for LFechaEmision on every request, so BuscarProducto and the
        ' grid merges in later handlers use the current rate. A negative value means the rate
        ' could not be read and sends the user to the error page.
        CIVA.Text = DameIVA(CType(Application("Conexion"), String), CDate(LFechaEmision.Text))
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If

    End Sub

    ''' <summary>
    ''' Refills the company name, RFC, initials and address labels for CNumEmpresa on a connection
    ''' it opens and closes itself; if the company is absent, the column reads throw and the user
    ''' goes to the error page.
    ''' </summary>
    Protected Sub LlenarDatosEmpresa()
        Dim Comm As New SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""

        Dim Conexion As String = CType(Application("Conexion"), String)

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Select RazonSocial, " & _
                  "RFC, " & _
                  "Siglas, " & _
                  "Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) " & _
                  "From TEmpresas " & _
                  "Where NumEmpresa = @NumEmpresa"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Sql
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Dr = Comm.ExecuteReader()
            Dr.Read()
            LRazonSocial.Text = Dr("RazonSocial")
            LSiglas.Text = Dr("Siglas")
            LRFC.Text = Dr("RFC")
            LDireccion.Text = Dr("Direccion")

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Dr.Close()

            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the main grid from its rendered cells and folds the pending item from the C*
    ''' controls into it. A row matches when Producto, numeric price and IEPS are equal: matched
    ''' rows are summed in place, others are copied unchanged, and with no match a new row is
    ''' appended. Cell 5 is never copied, so from Producto on each table column sits one below its
    ''' cell (Producto is cell 6, ID is cell 12).
    ''' </summary>
    Public Function CreateDataSource() As ICollection
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("Codigo", GetType(String)))
        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("NumMov", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))
        dt.Columns.Add(New DataColumn("ID", GetType(String)))
        Dim dr As DataRow

        Dim j As Integer
        Dim Agregar As Boolean = True

        ' The next row ID is one more than the last row's ID, or 0 for an empty grid. Rows with
        ' IDs 0, 1, 4 give 5, and only the last row counts.
        Session.Item("ID") = DatosFactura.Items.Count.ToString
        If DatosFactura.Items.Count > 0 Then Session.Item("ID") = (CInt(DatosFactura.Items(DatosFactura.Items.Count - 1).Cells(12).Text) + 1).ToString

        For j = 0 To DatosFactura.Items.Count - 1
            ' Price cells hold currency text, so "$" and thousands commas are stripped before the
            ' numeric comparison; "$1,250.50" compares as 1250.5.
            If Trim(CProducto.Text) = Trim(DatosFactura.Items(j).Cells(6).Text) And CDbl(CPrecio.Text) = CDbl(Trim(Replace(Replace(DatosFactura.Items(j).Cells(3).Text, "$", ""), ",", ""))) And CDbl(CIEPS.Text) = CDbl(DatosFactura.Items(j).Cells(9).Text) Then
                Agregar = False
                ' Producto codes above 3 merge by adding whole-number quantities (CInt rounds
                ' them) and amounts and adding the IVA share of the added amount. The NumMov list,
                ' TotalIEPS and the ticket list stay as they were.
                If CInt(CProducto.Text) > 3 Then
                    dr = dt.NewRow
                    dr(0) = DatosFactura.Items(j).Cells(0).Text  'Codigo
                    dr(1) = FormatNumber(CInt(DatosFactura.Items(j).Cells(1).Text) + CInt(CCantidad.Text), , , , )  'Cantidad            
                    dr(2) = DatosFactura.Items(j).Cells(2).Text 'Descripcion
                    dr(3) = FormatCurrency(DatosFactura.Items(j).Cells(3).Text, 2, , , ) 'Precio
                    dr(4) = FormatCurrency(CDbl(DatosFactura.Items(j).Cells(4).Text) + CDbl(CImporte.Text), , , , )  'Importe
                    dr(5) = DatosFactura.Items(j).Cells(6).Text  'Producto
                    dr(6) = DatosFactura.Items(j).Cells(7).Text  'NumMov
                    dr(7) = DatosFactura.Items(j).Cells(8).Text  'Tipo
                    dr(8) = DatosFactura.Items(j).Cells(9).Text  'IEPS
                    dr(9) = DatosFactura.Items(j).Cells(10).Text  'TotalIEPS
                    ' The IVA share of a tax-inclusive amount is amount / (1 + rate/100) *
                    ' rate/100; at a rate of 16, an added 116.00 contributes 16.00.
                    dr(10) = CDbl(DatosFactura.Items(j).Cells(11).Text) + CDbl(CImporte.Text) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)  'toTAL IVA
                    dr(11) = DatosFactura.Items(j).Cells(12).Text  'ID 
                    dt.Rows.Add(dr)
                    ' Pointing the session ID at the merged row lets CreateDataSourceAUX give any
                    ' new auxiliary row the same ID, so a later delete by ID removes the matching
                    ' rows of both grids.
                    Session.Item("ID") = DatosFactura.Items(j).Cells(12).Text
                ElseIf CDbl(CPrecio.Text) = CDbl(DatosFactura.Items(j).Cells(3).Text) Then
                    dr = dt.NewRow
                    dr(0) = DatosFactura.Items(j).Cells(0).Text  'Codigo
                    dr(1) = FormatNumber(CDbl(DatosFactura.Items(j).Cells(1).Text) + CDbl(CCantidad.Text), , , , )  'Cantidad            
                    dr(2) = DatosFactura.Items(j).Cells(2).Text 'Descripcion
                    dr(3) = FormatCurrency(DatosFactura.Items(j).Cells(3).Text, 2, , , ) 'Precio
                    dr(4) = FormatCurrency(CDbl(DatosFactura.Items(j).Cells(4).Text) + CDbl(CImporte.Text), , , , )  'Importe
                    dr(5) = DatosFactura.Items(j).Cells(6).Text  'Producto
                    dr(6) = DatosFactura.Items(j).Cells(7).Text + "," + CNumMov.Text  'NumMOv
                    dr(7) = DatosFactura.Items(j).Cells(8).Text  'Tipo
                    dr(8) = DatosFactura.Items(j).Cells(9).Text  'IEPS
                    dr(9) = CDbl(DatosFactura.Items(j).Cells(10).Text) + CDbl(CTotalIEPS.Text)  'totalIEPS
                    dr(10) = CDbl(DatosFactura.Items(j).Cells(11).Text) + CDbl(CTotalIVA.Text)  'toTAL IVA
                    dr(11) = DatosFactura.Items(j).Cells(12).Text  'ID 
                    ' Recording the NumMov in CTicketsAgregados makes the ticket lookup exclude it
                    ' from now on.
                    CTicketsAgregados.Text = CTicketsAgregados.Text & "," & CNumMov.Text
                    dt.Rows.Add(dr)
                    Session.Item("ID") = DatosFactura.Items(j).Cells(12).Text
                Else
                    Agregar = True
                End If
            Else
                dr = dt.NewRow
                dr(0) = DatosFactura.Items(j).Cells(0).Text  'Codigo
                dr(1) = DatosFactura.Items(j).Cells(1).Text  'Cantidad            
                dr(2) = DatosFactura.Items(j).Cells(2).Text 'Descripcion
                dr(3) = DatosFactura.Items(j).Cells(3).Text 'Precio
                dr(4) = DatosFactura.Items(j).Cells(4).Text  'Importe
                dr(5) = DatosFactura.Items(j).Cells(6).Text  'Producto
                dr(6) = DatosFactura.Items(j).Cells(7).Text  'NumMov
                dr(7) = DatosFactura.Items(j).Cells(8).Text  'Tipo
                dr(8) = DatosFactura.Items(j).Cells(9).Text  'IEPS
                dr(9) = DatosFactura.Items(j).Cells(10).Text  'TotalIEPS
                dr(10) = DatosFactura.Items(j).Cells(11).Text  'toTAL IVA
                dr(11) = DatosFactura.Items(j).Cells(12).Text  'ID 
                dt.Rows.Add(dr)
            End If
        Next
        ' With no merge, the pending item becomes a new row with two-decimal quantity and currency
        ' price and amount, carrying the ID computed above. Its NumMov, "0" for catalogue items,
        ' is also appended to CTicketsAgregados.
        If Agregar Then
            dr = dt.NewRow
            dr(0) = CCodigo.Text  'Codigo
            dr(1) = FormatNumber(CCantidad.Text, 2, , , )  'Cantidad
            dr(2) = CDescripcion.Text  'Descripcion
            dr(3) = FormatCurrency(CPrecio.Text, 2, , , )  'Precio
            dr(4) = FormatCurrency(CImporte.Text, 2, , , )  'Importe
            dr(5) = CProducto.Text  'Producto
            dr(6) = CNumMov.Text  'NumMov
            dr(7) = CTipoProducto.Text  'Tipo
            dr(8) = CIEPS.Text  'IEPS
            dr(9) = CTotalIEPS.Text
            dr(10) = CTotalIVA.Text  'toTAL IVA
            dr(11) = Session.Item("ID")  'ID
            CTicketsAgregados.Text = CTicketsAgregados.Text & "," & CNumMov.Text
            dt.Rows.Add(dr)
        End If

        Return New DataView(dt)
    End Function

    ''' <summary>
    ''' Folds the pending item into DatosFacturaAUX, the grid whose rows become TMovs inserts or
    ''' updates when invoicing. It must run after CreateDataSource, because it neither computes a
    ''' row ID nor updates CTicketsAgregados; it takes the ID left in session.
    ''' </summary>
    Public Function CreateDataSourceAUX() As ICollection
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("Codigo", GetType(String)))
        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("NumMov", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))
        dt.Columns.Add(New DataColumn("ID", GetType(String)))
        Dim dr As DataRow

        Dim j As Integer
        Dim Agregar As Boolean = True

        Dim Movs As Array

        Dim Puede As Boolean

        For j = 0 To DatosFacturaAUX.Items.Count - 1

            ' Puede keeps catalogue items and tickets in separate rows. An item with NumMov "0"
            ' only joins a row whose list starts with "0", and a ticket only joins one whose list
            ' starts with a positive number. This is what lets BtnRealizarFactura_Click tell the
            ' two apart by the first character.
            Movs = Split(DatosFacturaAUX.Items(j).Cells(7).Text, ",")
            If CNumMov.Text = "0" Then
                If Movs(0) = "0" Then
                    Puede = True
                Else
                    Puede = False
                End If
            Else
                If CInt(Movs(0)) > 0 Then
                    Puede = True
                Else
                    Puede = False
                End If
            End If


            ' Unlike CreateDataSource, price and IEPS are compared here as trimmed text, so "25"
            ' and "25.00" do not match.
            If Trim(CProducto.Text) = Trim(DatosFacturaAUX.Items(j).Cells(6).Text) And Puede And Trim(CPrecio.Text) = Trim(Replace(Replace(DatosFacturaAUX.Items(j).Cells(3).Text, "$", ""), ",", "")) And CIEPS.Text = DatosFacturaAUX.Items(j).Cells(9).Text Then
                Agregar = False
                If CInt(CProducto.Text) > 3 Then
                    dr = dt.NewRow
                    dr(0) = DatosFacturaAUX.Items(j).Cells(0).Text  'Codigo
                    dr(1) = FormatNumber(CInt(DatosFacturaAUX.Items(j).Cells(1).Text) + CInt(CCantidad.Text), , , , )  'Cantidad            
                    dr(2) = DatosFacturaAUX.Items(j).Cells(2).Text 'Descripcion
                    dr(3) = FormatCurrency(DatosFacturaAUX.Items(j).Cells(3).Text, 2, , , ) 'Precio
                    dr(4) = FormatCurrency(CDbl(DatosFacturaAUX.Items(j).Cells(4).Text) + CDbl(CImporte.Text), , , , )  'Importe
                    dr(5) = DatosFacturaAUX.Items(j).Cells(6).Text  'Producto
                    dr(6) = DatosFacturaAUX.Items(j).Cells(7).Text  'NumMov
                    dr(7) = DatosFacturaAUX.Items(j).Cells(8).Text  'Tipo
                    dr(8) = DatosFacturaAUX.Items(j).Cells(9).Text  'IEPS
                    dr(9) = DatosFacturaAUX.Items(j).Cells(10).Text  'TotalIEPS
                    dr(10) = CDbl(DatosFacturaAUX.Items(j).Cells(11).Text) + CDbl(CImporte.Text) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)  'toTAL IVA
                    dr(11) = DatosFacturaAUX.Items(j).Cells(12).Text  'ID 
                    dt.Rows.Add(dr)
                ElseIf CDbl(CPrecio.Text) = CDbl(DatosFacturaAUX.Items(j).Cells(3).Text) Then
                    dr = dt.NewRow
                    dr(0) = DatosFacturaAUX.Items(j).Cells(0).Text  'Codigo
                    dr(1) = FormatNumber(CDbl(DatosFacturaAUX.Items(j).Cells(1).Text) + CDbl(CCantidad.Text), , , , )  'Cantidad            
                    dr(2) = DatosFacturaAUX.Items(j).Cells(2).Text 'Descripcion
                    dr(3) = FormatCurrency(DatosFacturaAUX.Items(j).Cells(3).Text, 2, , , ) 'Precio
                    dr(4) = FormatCurrency(CDbl(DatosFacturaAUX.Items(j).Cells(4).Text) + CDbl(CImporte.Text), , , , )  'Importe
                    dr(5) = DatosFacturaAUX.Items(j).Cells(6).Text  'Producto
                    ' Ticket rows accumulate their NumMov values here, and this list is what the
                    ' invoicing UPDATE places in its IN clause.
                    dr(6) = DatosFacturaAUX.Items(j).Cells(7).Text + "," + CNumMov.Text  'NumMov
                    dr(7) = DatosFacturaAUX.Items(j).Cells(8).Text  'Tipo
                    dr(8) = DatosFacturaAUX.Items(j).Cells(9).Text  'IEPS
                    dr(9) = CDbl(DatosFacturaAUX.Items(j).Cells(10).Text) + CDbl(CTotalIEPS.Text) 'TotalIEPS 
                    dr(10) = CDbl(DatosFacturaAUX.Items(j).Cells(11).Text) + CDbl(CTotalIVA.Text)  'TotalIVA
                    dr(11) = DatosFacturaAUX.Items(j).Cells(12).Text  'ID 
                    dt.Rows.Add(dr)
                Else
                    Agregar = True
                End If
            Else
                dr = dt.NewRow
                dr(0) = DatosFacturaAUX.Items(j).Cells(0).Text  'Codigo
                dr(1) = DatosFacturaAUX.Items(j).Cells(1).Text  'Cantidad            
                dr(2) = DatosFacturaAUX.Items(j).Cells(2).Text 'Descripcion
                dr(3) = DatosFacturaAUX.Items(j).Cells(3).Text 'Precio
                dr(4) = DatosFacturaAUX.Items(j).Cells(4).Text  'Importe
                dr(5) = DatosFacturaAUX.Items(j).Cells(6).Text  'Producto
                dr(6) = DatosFacturaAUX.Items(j).Cells(7).Text  'NumMov
                dr(7) = DatosFacturaAUX.Items(j).Cells(8).Text  'Tipo
                dr(8) = DatosFacturaAUX.Items(j).Cells(9).Text  'IEPS
                dr(9) = DatosFacturaAUX.Items(j).Cells(10).Text  'TotalIEPS
                dr(10) = DatosFacturaAUX.Items(j).Cells(11).Text  'toTAL IVA
                dr(11) = DatosFacturaAUX.Items(j).Cells(12).Text  'ID 
                dt.Rows.Add(dr)
            End If
        Next
        ' A new auxiliary row takes the ID that CreateDataSource left in session: either a fresh
        ' one or that of the main row just merged.
        If Agregar Then
            dr = dt.NewRow
            dr(0) = CCodigo.Text  'Codigo
            dr(1) = FormatNumber(CCantidad.Text, 2, , , )  'Cantidad
            dr(2) = CDescripcion.Text  'Descripcion
            dr(3) = FormatCurrency(CPrecio.Text, 2, , , )  'Precio
            dr(4) = FormatCurrency(CImporte.Text, 2, , , )  'Importe
            dr(5) = CProducto.Text  'Producto
            dr(6) = CNumMov.Text  'NumMov
            dr(7) = CTipoProducto.Text  'Tipo
            dr(8) = CIEPS.Text  'IEPS
            dr(9) = CTotalIEPS.Text
            dr(10) = CTotalIVA.Text  'toTAL IVA
            dr(11) = Session.Item("ID")  'ID
            dt.Rows.Add(dr)
        End If

        Return New DataView(dt)
    End Function


    ''' <summary>
    ''' Handles one entry from the search box. The pending IEPS and tax fields are reset first,
    ''' because catalogue items do not set IEPS and must carry zeros. On success both grids are
    ''' rebuilt, main grid first. The Importe column is then summed into the footer and into CTotal,
    ''' which BtnRealizarFactura_Click sends as the invoice total.
    ''' </summary>
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Session.Item("ID") = "0"
        CIEPS.Text = "0"
        CTotalIEPS.Text = "0"
        CTotalIVA.Text = "0"
        If BuscarProducto() Then
            DatosFactura.DataSource = CreateDataSource()
            DatosFactura.DataBind()
            DatosFacturaAUX.DataSource = CreateDataSourceAUX()
            DatosFacturaAUX.DataBind()
            Javascript.SetFocusControl("CBuscarProducto", Page)
        End If
        If DatosFactura.Items.Count > 0 Then
            DatosFactura.Visible = True
            LNingun.Visible = False
        Else
            DatosFactura.Visible = False
            LNingun.Visible = True
        End If
        'Totalizando los montos del grid
        Dim i As Integer
        Dim imp As Double = 0

        For i = 0 To DatosFactura.Items.Count - 1
            imp = imp + DatosFactura.Items(i).Cells(4).Text
        Next
        ' Footer text is set after binding, so the grid is bound again from its own rows for the
        ' footer to render; the search box is then cleared for the next entry.
        DatosFactura.Columns(3).FooterText = "TOTAL"
        DatosFactura.Columns(4).FooterText = FormatCurrency(imp, 2, , , )
        DatosFactura.DataSource = RefreshDatos()
        DatosFactura.DataBind()
        DatosFacturaAUX.DataSource = RefreshDatosAUX()
        DatosFacturaAUX.DataBind()
        CBuscarProducto.Text = ""
        CTotal.Text = imp.ToString()
    End Sub

    ''' <summary>
    ''' Turns the search text into the pending item fields and returns True when one is ready to
    ''' add. Text of the form quantity*code splits into its two parts, so "3*1050" gives quantity 3
    ''' and code 1050. The code is tried first as a product code, unless the text ends in a space,
    ''' and then as a sale ticket number (NumMov).
    ''' </summary>
    Protected Function BuscarProducto() As Boolean
        'Creamos nuestros objetos
        Dim Comm As New SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim Codigo As Array
        Dim Tipo As Integer

        Dim Sql As String = ""
        Dim CadenaConexion As String = CType(Application("Conexion"), String)

        Try
            Conn = New SqlConnection(CadenaConexion)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Without a "*", Split returns one element and Codigo(1) throws, so the Catch leaves the
        ' search text whole and sets quantity 1.
        Codigo = Split(CBuscarProducto.Text, "*")
        Try

            CBuscarProducto.Text = Codigo(1)
            CCantidad.Text = Codigo(0)
        Catch
            CCantidad.Text = "1"
        End Try

        ' A trailing space skips the product lookup and forces the ticket lookup.
        If Right(CBuscarProducto.Text, 1) <> " " Then
            Try
                'Buscamos el Producto
                Sql = "Select Codigo, " & _
                    "Producto, " & _
                    "Descripcion, " & _
                    "IEPSFact, " & _
                    "PrecioFact, " & _
                    "Disponibles, " & _
                    "Tipo " & _
                    "From TProductos " & _
                    "Where Codigo = @Codigo"
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@Codigo", CBuscarProducto.Text)
                Dr = Comm.ExecuteReader()
                Dr.Read()
                ' When no product matches, Read returns False and Dr("Tipo") throws; the Catch
                ' closes the reader and control falls through to the ticket lookup.
                Tipo = CInt(Dr("Tipo"))
                Select Case Tipo
                    Case "0", "2", "3"
                        ' Types 0, 2 and 3 are each refused unless the matching flag loaded from
                        ' TUsuarios is True; a refusal shows an alert and returns False without
                        ' touching the grids.
                        If Tipo = "0" And CProductos.Text = "False" Then
                            Mensaje.alert("Usuario no tiene Autorizado a Facturar Productos")
                            Conn.Close()
                            Return False
                        End If
                        If Tipo = "2" And CVales.Text = "False" Then
                            Mensaje.alert("Usuario no tiene Autorizado a Facturar Vales")
                            Conn.Close()
                            Return False
                        End If
                        If Tipo = "3" And CServicios.Text = "False" Then
                            Mensaje.alert("Usuario no tiene Autorizado a Facturar Servicios")
                            Conn.Close()
                            Return False
                        End If
                        ' Catalogue items carry NumMov "0", and their amount is price times
                        ' quantity with the IVA share taken from it; price 58 and quantity 2 give
                        ' 116 and, at rate 16, an IVA of 16.
                        CNumMov.Text = "0"
                        CCodigo.Text = Dr("Codigo")
                        CDescripcion.Text = Dr("Descripcion")
                        CPrecio.Text = Dr("PrecioFact")
                        CImporte.Text = Dr("PrecioFact") * CCantidad.Text
                        CProducto.Text = Dr("Producto")
                        CTipoProducto.Text = Tipo.ToString
                        CTotalIVA.Text = (CDbl(CImporte.Text)) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)
                    Case "1"
                        If CCombustibles.Text = "False" Then
                            Mensaje.alert("Usuario no tiene Autorizado a Combustibles")
                            Conn.Close()
                            Return False
                        End If
                        ' For fuel, the number before "*" is money, not volume: it becomes the
                        ' amount, and dividing it by the price gives litres. "200*code" at price
                        ' 20 gives amount 200 and 10 litres; TotalIEPS is IEPS per litre times 10,
                        ' and IVA is taken from the amount left after IEPS.
                        CNumMov.Text = "0"
                        CCodigo.Text = Dr("Codigo")
                        CDescripcion.Text = Dr("Descripcion")
                        CPrecio.Text = Dr("PrecioFact")
                        CImporte.Text = CCantidad.Text
                        CCantidad.Text = CCantidad.Text / Dr("PrecioFact")
                        CIEPS.Text = Dr("IEPSFact")
                        CTotalIEPS.Text = Dr("IEPSFact") * CCantidad.Text
                        CTotalIVA.Text = (CDbl(CImporte.Text) - CDbl(CTotalIEPS.Text)) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)

                        CProducto.Text = Dr("Producto")
                        CTipoProducto.Text = Tipo.ToString
                        Conn.Close()
                        Return True
                End Select

                Dr.Close()
                Conn.Close()

                Return True

            Catch
                Dr.Close()
            End Try
        End If

        Try
            ' The NOT IN list, rebuilt by ListaNumerica from CTicketsAgregados, hides tickets
            ' already on this invoice, so re-entering one produces no row and reaches the Catch
            ' below.
            Sql = "Select NumMov, " & _
                "Volumen, " & _
                "Precio, " & _
                "IEPS, " & _
                "Monto, " & _
                "Producto, " & _
                "NumFactura, " & _
                "NumEmpresa, " & _
                "TipoMov, " & _
                "NumPosCarga, " & _
                "NumKioscoSelvoto, " & _
                "Fecha, " & _
                "NumImpresiones, " & _
                "DescripcionProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " & _
                "From TMovs " & _
                "Where NumMov = @NumMov" & _
                " and NumMov not in (" & ListaNumerica(CTicketsAgregados.Text) & ")"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Sql
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumMov", CBuscarProducto.Text)
            Dr = Comm.ExecuteReader()
            Dr.Read()
            ' Under reprint rule "1", tickets printed more than once are refused; under "2", only
            ' tickets printed exactly once are accepted; any other rule skips the check. Each
            ' Return inside this Try still runs the Finally, which closes the connection.
            Select Case CPermitirTicketsReImpresos.Text
                Case "1"
                    If CInt(Dr("NumImpresiones")) > 1 Then
                        Mensaje.alert("Ticket Impreso " & Dr("NumImpresiones").ToString & " Veces")
                        Return False
                    End If
                Case "2"
                    If CInt(Dr("NumImpresiones")) <> 1 Then
                        Mensaje.alert("Ticket Impreso " & Dr("NumImpresiones").ToString & " Veces")
                        Return False
                    End If
            End Select
            ' A ticket is accepted only if it is not yet invoiced, not charged to a company, a
            ' cash sale (TipoMov 2), made at a pump position or a kiosk, and not older than the
            ' user's cutoff date.
            If Dr("NumFactura") > "0" Then
                Mensaje.alert("Este Movimiento ya esta Facturado")
                Return False
            End If
            If Dr("NumEmpresa") > "0" Then
                Mensaje.alert("Este Movimiento Pertenece a una Empresa")
                Return False
            End If
            If Dr("TipoMov") <> "2" Then
                Mensaje.alert("Este Movimiento no es una venta de Contado")
                Return False
            End If
            If Dr("NumPosCarga") = "0" And Dr("NumKioscoSelvoto") = 0 Then
                Mensaje.alert("Este Movimiento no es una Venta Realizada en una Posicion de Carga o en un Kiosco Selvoto")
                Return False
            End If
            If CDate(Dr("Fecha")) < CDate(CFechaCaducidad.Text) Then
                Mensaje.alert("Este Movimiento no puede ser facturado ya que esta Caducado para este Usuario")
                Return False
            End If

            ' An accepted ticket is always treated as fuel (type "1") with no catalogue code. Its
            ' volume, price, amount and IEPS come from the movement itself, and IVA is taken from
            ' the amount less IEPS.
            CNumMov.Text = Dr("NumMov")
            CCodigo.Text = ""
            CCantidad.Text = Dr("Volumen")
            CDescripcion.Text = Dr("DescripcionProducto")
            CPrecio.Text = Dr("Precio")
            CImporte.Text = Dr("Monto")
            CProducto.Text = Dr("Producto")
            CTipoProducto.Text = "1"
            CIEPS.Text = Dr("IEPS")
            CTotalIEPS.Text = Dr("IEPS") * CCantidad.Text
            CTotalIVA.Text = (CDbl(CImporte.Text) - CDbl(CTotalIEPS.Text)) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)

            Dr.Close()

        Catch er As Exception
            ' Any failure here, an empty result included, is explained by checking the typed
            ' number against CTicketsAgregados: a hit means the NOT IN filter removed it.
            If TicketIn(Trim(CTicketsAgregados.Text), Trim(CBuscarProducto.Text)) Then
                Mensaje.alert("Este Movimiento ya a sido agregado a esta Factura")
                Return False
            Else
                Mensaje.alert("No se encontro el Movimiento, o no es un Producto")
                Return False
            End If
        Finally
            'Cerramos la conexión y destruimos los obejtos
            Conn.Close()
            Conn = Nothing
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Deletes by the ID in cell 12, dropping every row with that ID from both grids and releasing
    ''' their tickets, then rebuilds the total and footer as BtnBuscar_Click does.
    ''' </summary>
    Private Sub DatosFactura_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFactura.DeleteCommand
        DatosFactura.DataSource = CreateDataSourceEliminar(e.Item.Cells(12).Text)
        DatosFactura.DataBind()
        DatosFacturaAUX.DataSource = CreateDataSourceEliminarAux(e.Item.Cells(12).Text)
        DatosFacturaAUX.DataBind()
        If DatosFactura.Items.Count = 0 Then
            DatosFactura.Visible = False
            LNingun.Visible = True
        End If
        'Totalizando los montos del grid
        Dim i As Integer
        Dim imp As Double = 0

        For i = 0 To DatosFactura.Items.Count - 1
            imp = imp + DatosFactura.Items(i).Cells(4).Text
        Next
        DatosFactura.Columns(3).FooterText = "TOTAL"
        DatosFactura.Columns(4).FooterText = FormatCurrency(imp, 2, , , )
        DatosFactura.DataSource = RefreshDatos()
        DatosFactura.DataBind()
        CTotal.Text = imp.ToString()
    End Sub

    ''' <summary>
    ''' Copies every main-grid row except those whose ID equals the argument. A removed row that
    ''' carries tickets has its NumMov list taken out of CTicketsAgregados, so those tickets can be
    ''' found again.
    ''' </summary>
    Private Function CreateDataSourceEliminar(ByVal ID As Integer) As ICollection
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("Codigo", GetType(String)))
        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("NumMov", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))
        dt.Columns.Add(New DataColumn("ID", GetType(String)))
        Dim dr As DataRow

        Dim i As Integer

        For i = 0 To DatosFactura.Items.Count - 1
            If ID <> CInt(DatosFactura.Items(i).Cells(12).Text) Then
                dr = dt.NewRow
                dr(0) = DatosFactura.Items(i).Cells(0).Text  'Codigo
                dr(1) = DatosFactura.Items(i).Cells(1).Text   'Cantidad            
                dr(2) = DatosFactura.Items(i).Cells(2).Text  'Descripcion
                dr(3) = DatosFactura.Items(i).Cells(3).Text  'Precio
                dr(4) = DatosFactura.Items(i).Cells(4).Text  'Importe
                dr(5) = DatosFactura.Items(i).Cells(6).Text  'Producto
                dr(6) = DatosFactura.Items(i).Cells(7).Text   'NumMov
                dr(7) = DatosFactura.Items(i).Cells(8).Text   'Tipo
                dr(8) = DatosFactura.Items(i).Cells(9).Text   'IEPS
                dr(9) = DatosFactura.Items(i).Cells(10).Text  'TotalIEPS
                dr(10) = DatosFactura.Items(i).Cells(11).Text 'Total IVA
                dr(11) = DatosFactura.Items(i).Cells(12).Text 'ID 
                dt.Rows.Add(dr)
            ElseIf DatosFactura.Items(i).Cells(7).Text <> "0" Then
                QuitarTickets(CTicketsAgregados.Text, DatosFactura.Items(i).Cells(7).Text)
            End If
        Next

        Return New DataView(dt)
    End Function
    ''' <summary>
    ''' Same filter over DatosFacturaAUX; a ticket list removed from both grids reaches
    ''' QuitarTickets twice, and the second call finds none of those tickets left.
    ''' </summary>
    Private Function CreateDataSourceEliminarAux(ByVal ID As Integer) As ICollection
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("Codigo", GetType(String)))
        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("NumMov", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))
        dt.Columns.Add(New DataColumn("ID", GetType(String)))
        Dim dr As DataRow
        Dim i As Integer

        For i = 0 To DatosFacturaAUX.Items.Count - 1
            If ID <> CInt(DatosFacturaAUX.Items(i).Cells(12).Text) Then
                dr = dt.NewRow
                dr(0) = DatosFacturaAUX.Items(i).Cells(0).Text  'Codigo
                dr(1) = DatosFacturaAUX.Items(i).Cells(1).Text   'Cantidad            
                dr(2) = DatosFacturaAUX.Items(i).Cells(2).Text  'Descripcion
                dr(3) = DatosFacturaAUX.Items(i).Cells(3).Text  'Precio
                dr(4) = DatosFacturaAUX.Items(i).Cells(4).Text  'Importe
                dr(5) = DatosFacturaAUX.Items(i).Cells(6).Text  'Producto
                dr(6) = DatosFacturaAUX.Items(i).Cells(7).Text   'NumMov
                dr(7) = DatosFacturaAUX.Items(i).Cells(8).Text   'Tipo
                dr(8) = DatosFacturaAUX.Items(i).Cells(9).Text   'IEPS
                dr(9) = DatosFacturaAUX.Items(i).Cells(10).Text  'TotalIEPS
                dr(10) = DatosFacturaAUX.Items(i).Cells(11).Text 'Total IVA
                dr(11) = DatosFacturaAUX.Items(i).Cells(12).Text 'ID 
                dt.Rows.Add(dr)
            ElseIf DatosFacturaAUX.Items(i).Cells(7).Text <> "0" Then
                QuitarTickets(CTicketsAgregados.Text, DatosFacturaAUX.Items(i).Cells(7).Text)
            End If
        Next

        Return New DataView(dt)
    End Function

    ''' <summary>
    ''' Rebuilds a table identical to the grid's current rows so the grid can be bound again, which
    ''' a footer set after binding needs in order to appear.
    ''' </summary>
    Protected Function RefreshDatos() As ICollection
        'Creamos nuestra tabla
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("Codigo", GetType(String)))
        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("NumMov", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))
        dt.Columns.Add(New DataColumn("ID", GetType(String)))
        Dim dr As DataRow

        Dim i As Integer

        For i = 0 To DatosFactura.Items.Count - 1
            dr = dt.NewRow
            dr(0) = DatosFactura.Items(i).Cells(0).Text
            dr(1) = DatosFactura.Items(i).Cells(1).Text
            dr(2) = DatosFactura.Items(i).Cells(2).Text
            dr(3) = DatosFactura.Items(i).Cells(3).Text
            dr(4) = DatosFactura.Items(i).Cells(4).Text
            dr(5) = DatosFactura.Items(i).Cells(6).Text
            dr(6) = DatosFactura.Items(i).Cells(7).Text
            dr(7) = DatosFactura.Items(i).Cells(8).Text
            dr(8) = DatosFactura.Items(i).Cells(9).Text
            dr(9) = DatosFactura.Items(i).Cells(10).Text
            dr(10) = DatosFactura.Items(i).Cells(11).Text
            dr(11) = DatosFactura.Items(i).Cells(12).Text
            dt.Rows.Add(dr)
        Next
        Return New DataView(dt)
    End Function


    ''' <summary>
    ''' Same row-for-row copy for DatosFacturaAUX.
    ''' </summary>
    Protected Function RefreshDatosAUX() As ICollection
        'Creamos nuestra tabla
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("Codigo", GetType(String)))
        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("NumMov", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))
        dt.Columns.Add(New DataColumn("ID", GetType(String)))
        Dim dr As DataRow

        Dim i As Integer

        For i = 0 To DatosFacturaAUX.Items.Count - 1
            dr = dt.NewRow
            dr(0) = DatosFacturaAUX.Items(i).Cells(0).Text
            dr(1) = DatosFacturaAUX.Items(i).Cells(1).Text
            dr(2) = DatosFacturaAUX.Items(i).Cells(2).Text
            dr(3) = DatosFacturaAUX.Items(i).Cells(3).Text
            dr(4) = DatosFacturaAUX.Items(i).Cells(4).Text
            dr(5) = DatosFacturaAUX.Items(i).Cells(6).Text
            dr(6) = DatosFacturaAUX.Items(i).Cells(7).Text
            dr(7) = DatosFacturaAUX.Items(i).Cells(8).Text
            dr(8) = DatosFacturaAUX.Items(i).Cells(9).Text
            dr(9) = DatosFacturaAUX.Items(i).Cells(10).Text
            dr(10) = DatosFacturaAUX.Items(i).Cells(11).Text
            dr(11) = DatosFacturaAUX.Items(i).Cells(12).Text
            dt.Rows.Add(dr)
        Next
        Return New DataView(dt)
    End Function

    ''' <summary>
    ''' True when Ticket equals one entry of the comma list exactly. "27" is found in "0,15,27" but
    ''' "2" is not, and entries are not trimmed, so callers trim first.
    ''' </summary>
    Protected Function TicketIn(ByVal Tickets As String, ByVal Ticket As String) As Boolean
        Dim A As Array
        Dim i As Integer
        A = Split(Tickets, ",")
        For i = 0 To A.Length - 1
            If Ticket = A(i) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Removes each number of the second list from the first and writes the result to
    ''' CTicketsAgregados, not to the argument. Wrapping the list in commas makes only whole entries
    ''' match, so removing 15 leaves 150. Non-numeric entries are then dropped, and the rest are
    ''' rebuilt after a leading "0": "0,15,27" minus "15" becomes "0,0,27".
    ''' </summary>
    Protected Sub QuitarTickets(ByVal Tickets As String, ByVal QuitarTickets As String)
        Dim A As Array
        Dim i As Integer
        A = Split(QuitarTickets, ",")
        'replace
        For i = 0 To UBound(A)
            Tickets = Replace("," & Tickets & ",", "," & Trim(A(i)) & ",", ",")
        Next
        A = Split(Tickets, ",")
        'limpieza
        Tickets = "0"
        For i = 0 To UBound(A)
            If IsNumeric(A(i)) Then
                Tickets = Tickets + "," + A(i)
            End If
        Next
        CTicketsAgregados.Text = Tickets
    End Sub

    ''' <summary>
    ''' Keeps only entries that parse as Long and rewrites them in plain form, so only integer text
    ''' goes into the IN lists built from it; "0, 12,abc,7" gives "0,12,7", and a list with no
    ''' numbers gives an empty string.
    ''' </summary>
    Private Function ListaNumerica(ByVal Lista As String) As String
        Dim Numeros As New List(Of String)
        Dim Numero As Long
        For Each Valor As String In Split(Lista, ",")
            If Long.TryParse(Trim(Valor), Numero) Then
                Numeros.Add(Numero.ToString)
            End If
        Next
        Return String.Join(",", Numeros)
    End Function

    ''' <summary>
    ''' Writes the invoice when the main grid has rows. Every step on Conn shares one transaction,
    ''' and a failing step rolls back, closes the connection and redirects to the error page. After
    ''' the commit the invoice is printed and its file generated, and the user is sent to the
    ''' company list with the PDF folder and file name.
    ''' </summary>
    Private Sub BtnRealizarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFactura.Click
        If DatosFactura.Items.Count > 0 Then
            Dim Conn As SqlConnection = Nothing
            Dim CmdTx As SqlTransaction = Nothing
            Dim Comm As New SqlCommand
            Dim Dr As SqlDataReader = Nothing
            Dim Sql As String = ""

            Dim CadenaConexion As String = CType(Application("Conexion"), String)
            Dim Concepto As String

            Concepto = ""

            ' Logs the start; a second entry follows once the invoice is committed.
            EscribirENBitacora("REALIZANDO FACTURA..." & LUsuario.Text)

            'abrimos la conexion y el comando
            Try
                Conn = New SqlConnection(CadenaConexion)

                Conn.Open()
                ' Every command below runs on this transaction through Comm, so no write becomes
                ' permanent until the Commit.
                CmdTx = Conn.BeginTransaction()
                Comm.Connection = Conn
                Comm.Transaction = CmdTx
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Only companies of type 3 have the payment type and account chosen on the page saved
            ' back as their defaults.
            If CTipoEmpresa.Text = "3" Then

                'MODIFICADO 10 09 2009
                'GUARDAMOS EL TIPO DE PAGO DE LA EMPRESA Y SU NUMERO DE CUENTA (SOLO CON FE PDF
                Try
                    'TIPO DE PAGO Y NUMERO DE CUENTA CLIENTE
                    Sql = "Update TEmpresas " & _
                          "Set TipoPagoDefault = @TipoPago, " & _
                          "NumCtaPagoDefault = @NumCtaPago " & _
                          "Where NumEmpresa = @NumEmpresa"
                    Comm.CommandTimeout = TimeOutCommand
                    Comm.CommandText = Sql
                    Comm.Parameters.Clear()
                    Comm.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString)
                    Comm.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
                    Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    Comm.ExecuteNonQuery()
                Catch ex As Exception
                    CmdTx.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try

            End If

            ' The rate is read again for the emission date; a negative value rolls back the
            ' company update above and stops before any line is written.
            CIVA.Text = DameIVA(CType(Application("Conexion"), String), CDate(LFechaEmision.Text))
            If CInt(CIVA.Text) < 0 Then
                CmdTx.Rollback()
                Conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
            End If

            Dim Saldo As Double
            Dim SaldoAnt As Double
            Dim TipoEmpresa As Integer
            Try
                ' The company's current Saldo is written unchanged as both SaldoAnt and Saldo on
                ' every movement inserted below.
                Sql = "Select Saldo, TipoEmpresa" & _
                 " From TEmpresas" & _
                 " Where NumEmpresa = @NumEmpresa"
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Dr = Comm.ExecuteReader()
                Dr.Read()
                Saldo = Dr("Saldo")
                TipoEmpresa = Dr("TipoEmpresa")
                SaldoAnt = Saldo
                Dr.Close()
            Catch
                ' Dr is checked for Nothing because ExecuteReader may fail before it is assigned.
                If Dr IsNot Nothing Then Dr.Close()
                CmdTx.Rollback()
                Conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            Dim TipoMov As String = "2"
            Dim TipoMovStr As String = "Contado"
            ' TipoPago "3" is passed as a fixed argument to FacturaRapida, apart from the payment
            ' type chosen in the list.
            Dim TipoPago As String = "3"

            Dim i As Integer
            Dim Cantidad As String
            Dim Descripcion As String
            Dim Precio As String
            Dim Monto As String
            Dim IEPS As Double
            Dim TotalIEPS As Double
            Dim TotalIVA As Double

            For i = 0 To DatosFactura.Items.Count - 1
                ' Values are rounded to two decimals and placed into the INSERT text, while
                ' invoice, series and description go as parameters.
                Cantidad = Math.Round(CDbl(DatosFactura.Items(i).Cells(1).Text), 2)
                Descripcion = DatosFactura.Items(i).Cells(2).Text
                Precio = Math.Round(CDbl(DatosFactura.Items(i).Cells(3).Text), 2)
                Monto = Math.Round(CDbl(DatosFactura.Items(i).Cells(4).Text), 2)
                IEPS = DatosFactura.Items(i).Cells(9).Text
                TotalIEPS = CDbl(DatosFactura.Items(i).Cells(10).Text)
                TotalIVA = CDbl(DatosFactura.Items(i).Cells(11).Text)
                ' Rows with a ticket list describe their quantity in litres. The concept grows row
                ' by row, e.g. "10.00 Litros de X (20) ", and is cut to 255 characters when sent.
                If DatosFactura.Items(i).Cells(7).Text <> "0" Then
                    Concepto = Concepto & FormatNumber(Cantidad, , , , ) & " Litros de " & Trim(Descripcion) & " (" & Precio & ") "
                Else
                    Concepto = Concepto & FormatNumber(Cantidad, , , , ) & " " & Trim(Descripcion) & " (" & Precio & ") "
                End If
                Try
                    ' One TArticulosFactura line per main-grid row, keyed by the series' current
                    ' invoice number.
                    Sql = "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) Values (@NumFactura, @NumSerie," & Cantidad & ",@Descripcion," & Precio & "," & Monto & ", " & IEPS.ToString & ", " & TotalIEPS.ToString & ", " & TotalIVA.ToString & ")"
                    Comm.CommandTimeout = TimeOutCommand
                    Comm.CommandText = Sql
                    Comm.Parameters.Clear()
                    Comm.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                    Comm.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                    Comm.Parameters.AddWithValue("@Descripcion", Trim(Descripcion))
                    Comm.ExecuteNonQuery()
                Catch
                    CmdTx.Rollback()
                    Conn.Close()
                    Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            Next

            For i = 0 To DatosFacturaAUX.Items.Count - 1
                Cantidad = Math.Round(CDbl(DatosFacturaAUX.Items(i).Cells(1).Text), 2)
                Descripcion = DatosFacturaAUX.Items(i).Cells(2).Text
                Precio = Math.Round(CDbl(DatosFacturaAUX.Items(i).Cells(3).Text), 2)
                Monto = Math.Round(CDbl(DatosFacturaAUX.Items(i).Cells(4).Text), 2)
                IEPS = DatosFacturaAUX.Items(i).Cells(9).Text
                TotalIEPS = CDbl(DatosFacturaAUX.Items(i).Cells(10).Text)
                TotalIVA = CDbl(DatosFacturaAUX.Items(i).Cells(11).Text)
                ' Auxiliary rows whose NumMov list starts with "0" are catalogue items with no
                ' movement yet, so one new cash movement (TipoMov 2) is inserted for the row's
                ' total. Any other row is a list of existing tickets, and all of them are stamped
                ' with this invoice and series.
                If Left(DatosFacturaAUX.Items(i).Cells(7).Text, 1) = "0" Then
                    Try
                        Sql = "Insert Into TMovs (NumEs, NumDespachador, NumEmpresa, NumConductor, NumVehiculo, NumUsuario, NumDepto, TipoMov, Descripcion, SaldoAnt, Saldo, Monto, SecDespacho, Producto, Volumen, Precio, NumFactura, NumSerie, Totalizador) Values (@NumEs, 0, @NumEmpresa, 0, 0, @NumUsuario, 0, 2, 'Venta Mostrador PV', " & Saldo.ToString & ", " & Saldo.ToString & ", " & Monto & ", 0, @Producto, " & Cantidad & ", " & Precio & ", @NumFactura, @NumSerie, 0)"
                        Comm.CommandTimeout = TimeOutCommand
                        Comm.CommandText = Sql
                        Comm.Parameters.Clear()
                        Comm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                        Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                        Comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                        Comm.Parameters.AddWithValue("@Producto", DatosFacturaAUX.Items(i).Cells(6).Text)
                        Comm.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                        Comm.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                        Comm.ExecuteNonQuery()
                    Catch
                        CmdTx.Rollback()
                        Conn.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                    End Try
                Else
                    Try
                        ' The row's ticket list becomes the IN list, so "1530,1544" stamps both
                        ' movements in one statement.
                        Sql = "Update TMovs Set NumFactura = @NumFactura, NumSerie = @NumSerie Where NumMov in (" & ListaNumerica(DatosFacturaAUX.Items(i).Cells(7).Text) & ")"
                        Comm.CommandTimeout = TimeOutCommand
                        Comm.CommandText = Sql
                        Comm.Parameters.Clear()
                        Comm.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                        Comm.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                        Comm.ExecuteNonQuery()
                    Catch
                        CmdTx.Rollback()
                        Conn.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=914&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                    End Try
                End If
            Next
            Try
                ' SET DATEFORMAT dmy makes SQL Server read the emission date literal as
                ' day-month-year, and @Total fills two arguments. The account number is written to
                ' the new TFacturas row in the same batch only when its field is visible and holds
                ' at least four characters.
                Sql = "Set DateFormat dmy Exec FacturaRapida @NumEs,@NumEmpresa, @NumUsuario" & _
                      ",'" & LFechaEmision.Text & "'," & _
                      "@NumSerie,@NumFactura," & _
                      "@Total,@Total,@Descripcion,@TipoPago" & _
                      ",'-'," & TipoPago & ", 0, 0"
                If txtNumCtaPago.Visible And txtNumCtaPago.Text.Trim.Length >= 4 Then
                    Sql = Sql & " Update TFacturas" & _
                                " Set NumCtaPago = @NumCtaPago" & _
                                " Where NumFactura = @NumFactura" & _
                                " and NumSerie = @NumSerie"
                End If
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Sql
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Comm.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                Comm.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                Comm.Parameters.AddWithValue("@Total", CTotal.Text)
                Comm.Parameters.AddWithValue("@Descripcion", Left(Concepto, 255))
                Comm.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString)
                Comm.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
                Comm.ExecuteNonQuery()
            Catch
                CmdTx.Rollback()
                Conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=No se Pudo Insertar la Factura Rapida&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            Try
                ' Nothing written above is permanent until this commit; a failed commit rolls back
                ' and goes to the error page with code 502.
                CmdTx.Commit()
            Catch
                CmdTx.Rollback()
                Conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=502&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Generacion del PDF de factura electronica
            'Debe ser posterior a que ya se ha generado el numero de factura

            EscribirENBitacora("FACTURA INGRESADA...")
            Dim arch As String = ""
            Dim carpeta As String
            ' The folder name is the emission year followed by the month padded to two digits, so
            ' March gives the year followed by "03".
            carpeta = CDate(LFechaEmision.Text).Year.ToString & CDate(LFechaEmision.Text).Month.ToString.PadLeft(2, "0")

            'FACTURA ELECTRONICA
            Dim opFE As Integer = controlFacturacionElectronica.DameValor()
            Dim chequeado As Boolean
            ' Option 2 of the electronic-invoice control sets the flag passed to ImprimirFactura,
            ' and option 3 later drops the file name from the redirect.
            If opFE = 2 Then
                chequeado = True
            Else
                chequeado = False
            End If
            Dim nombrearchivoFE As String = ""
            Dim ResultadoImpresion As String
            ' Results "0" and "1" are failures; any other string is taken as success, and its
            ' first characters decide how arch is built.
            ResultadoImpresion = ImprimirFactura(CadenaConexion, CInt(CNumFactura.Text), CInt(CNumSerie.Text), CDbl(CIVA.Text), CDate(LFechaEmision.Text), True, Application("BD_FEC"), chequeado, False)
            Try
                Select Case ResultadoImpresion
                    Case "0" 'No se conecto con la BD
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case "1" 'No se genero la factura
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                    Case Else 'No hubieron problemas
                        nombrearchivoFE = Server.MapPath(Application.Item("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")

                        ' A "00" prefix is stripped to leave the file name, so "00ABC" gives
                        ' "ABC". A "01" prefix or text starting with MENSAJE gives "MENSAJE " plus
                        ' everything after the first two characters.
                        If Left(ResultadoImpresion, 2) = "00" Then
                            arch = Right(ResultadoImpresion, ResultadoImpresion.Length - 2)
                        End If
                        If Left(ResultadoImpresion, 2) = "01" Or Left(ResultadoImpresion, 7) = "MENSAJE" Then
                            arch = "MENSAJE " + Right(ResultadoImpresion, ResultadoImpresion.Length - 2)
                        End If
                        ' The text file path is "F" plus the trimmed series description plus
                        ' ".txt" under FolderFacturas, mapped to a disk path by Server.MapPath.
                        GenerarArchivoFactura(nombrearchivoFE, Trim(CDescripcionSerie.Text), ResultadoImpresion, Request.ServerVariables("REMOTE_ADDR"))
                End Select
            Catch
                Conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Cerramos la conexión y destruimos los onjetos
            Conn.Close()
            Conn = Nothing

            If opFE = 3 Then
                arch = ""
            End If

            ' The redirect carries the PDF folder, the file name (empty for option 3) and both
            ' identifiers, so the next page can continue the session.
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & carpeta & "&NombreArchivoFacturaElectronica=" & arch & "&opcion=8&idenvalidar=" & idenvalidar.Value & "&adaptador=" & adaptador.Value)
        Else
            ' An empty grid never opens a connection and goes straight to the error page.
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, "ERROR EN LA PAGINA, FACTURA EN CERO"))
        End If
    End Sub

    ''' <summary>
    ''' Clearing both series values makes Page_Load's series check send the user to the selection
    ''' page, which returns here through Regresar.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        Session.Item("NumSerie1") = ""
        Session.Item("NumSerie2") = ""
        Session.Item("Regresar") = "/privivan/facturacion/factura_pv/factura_pv.aspx?opcion=8&NumEmpresa=" & Request("NumEmpresa")
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=99")
    End Sub

    Private Sub BtnListarProductos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnListarProductos.Click
        ' The product list opens in a new window through script written into the response, passing
        ' the workstation number from CNumEs.
        Response.Write("<script>window.open('/privivan/facturacion/factura_pv/listar_productos_pv.aspx?NumEs=" & CNumEs.Text & "', 'listar_productos', 'resizable=no,width=1024,height=700,left=0,top=0');</script>")
    End Sub

    Protected Sub CTipoPago_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipoPago.SelectedIndexChanged
        CambioTipoPago()
    End Sub

    ''' <summary>
    ''' "EFECTIVO", in any letter case and ignoring surrounding spaces, hides and clears the account
    ''' field; every other type shows it. That visibility is what lets BtnRealizarFactura_Click save
    ''' the account on the invoice.
    ''' </summary>
    Protected Sub CambioTipoPago()
        Dim TextoTPago As String = CTipoPago.SelectedItem.Text.Trim.ToUpper
        If TextoTPago = "EFECTIVO" Then
            lblNumCtaPago.Visible = False
            txtNumCtaPago.Visible = False
            txtNumCtaPago.Text = ""
        Else
            lblNumCtaPago.Visible = True
            txtNumCtaPago.Visible = True
        End If
    End Sub

End Class
