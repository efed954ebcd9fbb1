Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing.Color
Imports BunnyBear.msgBox


Partial Public Class factura_rapida
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region



    ''' <summary>
    ''' Runs on every request, postbacks included. Each time it re-reads the caller's identifier and
    ''' the four permission codes, then refreshes the station number, the series data, the next
    ''' invoice number and the IVA rate. The lists, the grid and the company data are loaded only on
    ''' the first request. Event handlers such as series change or discount run after this method,
    ''' so they see the values it has just refreshed.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The identifier goes into the session and is copied into the hidden field
            ' idenvalidar. BtnCancelar_Click and RealizarFactura read it back from that field to
            ' build the URLs they redirect to.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application("Conexion")), _
                                        Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Response.Redirect(url) ends the response. When an identifier lookup fails, nothing
            ' below this line runs for the request.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session ID doubles as the workstation key. Every TEstacionesTrabajo lookup below
            ' filters Identificador on Session("adaptador"), and the final redirect after
            ' invoicing passes it along through the hidden field.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Page_Load reuses one connection and one command for all its reader queries. On a plain
        ' SqlConnection each reader has to be closed before the next ExecuteReader, which is why
        ' every block below closes Rs in its own path.
        Dim CBD As SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim sSql As String = ""
        Dim ConexionStr As String = CType(Application("Conexion"), String)

        ' The company number comes from the query string. Later it is sent only as the @NumEmpresa
        ' parameter, and it is overwritten with the value the database returns.
        CNumEmpresa.Text = Request("NumEmpresa")


        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
            Cmd.Connection = CBD
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                              ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Objeto As New ClassSelvoto
        ' Permiso is checked against option 79 to decide whether the page may be used at all. 0
        ' goes to the error page and -1 goes to the no-privilege message. 2 goes to the
        ' suspended-user message. Only 1 fills LUsuario and CNumUsuario, and the user-number query
        ' below depends on that. CBD is closed before each redirect because the redirect ends the
        ' request.
        Select Case Objeto.Permiso(CType(Application("Conexion"), String), Session("idenvalidar"), 79)
            Case 0
                CBD.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                  ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Factura Rapida"
                Session("mensaje3") = "Opcion: Facturacion Rapida"
                Session("mensaje4") = ""
                CBD.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Sigue Normalmente
                LUsuario.Text = Objeto.SobreNombre
                CNumUsuario.Text = CType(Objeto.NumUsuario, String)
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                CBD.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Option 77 only sets FactCredito to "1" or "0". RealizarFactura reads that flag and
        ' refuses credit invoices when it is "0".
        Select Case Objeto.Permiso(CType(Application("Conexion"), String), Session("idenvalidar"), 77)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                  ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                FactCredito.Text = "0"
            Case 1 'Sigue Normalmente
                FactCredito.Text = "1"
        End Select

        ' Option 103 is kept in Session("Opcion103"). CambioSerie reads it when an electronic
        ' series is chosen, and only users with "1" keep a visible, editable emission date.
        Select Case Objeto.Permiso(CType(Application("Conexion"), String), Session("idenvalidar"), 103)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                    ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("Opcion103") = "0"
            Case 1 'Sigue Normalmente
                Session("Opcion103") = "1"
        End Select

        ' Option 109 controls whether the discount checkbox is shown. The discount panel itself is
        ' toggled in chkAplicarDescuento_CheckedChanged.
        Select Case Objeto.Permiso(CType(Application("Conexion"), String), Session("idenvalidar"), 109)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                    ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("Opcion109") = "0"
                chkAplicarDescuento.Visible = False
            Case 1 'Sigue Normalmente
                Session("Opcion109") = "1"
                chkAplicarDescuento.Visible = True
        End Select


        ' On postbacks the dropdowns, the grid and the labels keep their view-state contents, so
        ' these queries run only on the first request.
        If Not Page.IsPostBack Then

            controlFacturacionElectronica.Cambiar(False)

            Dim Ds As DataSet = New DataSet
            Dim Da As SqlDataAdapter = Nothing
            Dim TipoProducto As String

            Try
                ' CNumUsuario was filled by the option-79 check above. The row read here supplies
                ' the movement cutoff date and the product-type flag string for this user.
                sSql = "Select FechaCadMovs, TiposProductos From TUsuarios Where NumUsuario = " & CNumUsuario.Text
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Rs = Cmd.ExecuteReader
                ' The Read result is not checked. If there is no row, reading a field throws and
                ' the Catch below sends the user to the error page with the SQL text.
                Rs.Read()
                ' The limit is Now minus the minutes between the fixed base date and FechaCadMovs,
                ' keeping only the date. For example, if FechaCadMovs is 4320 minutes (three days)
                ' after the base date, the validator compares against the date three days before
                ' today.
                REFechaEmision.ValueToCompare = FechaSola(DateAdd(DateInterval.Minute, -DateDiff(DateInterval.Minute, CType("28-01-1979", Date), Rs("FechaCadMovs"), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), Now))
                REFechaEmision.ErrorMessage = "Solo hasta el " & REFechaEmision.ValueToCompare
                ' The second validator compares the emission date against today's short date.
                REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
                ' Each of the first four characters of TiposProductos is a flag for product type 0
                ' to 3. The allowed types are joined with commas; for example, "1011" gives
                ' "0,2,3". The result is placed directly inside "Tipo in (...)" in every product
                ' query.
                TipoProducto = Trim(Rs("TiposProductos"))
                If Mid(TipoProducto, 1, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then
                        CTiposProductos.Text = CTiposProductos.Text & ","
                    End If
                    CTiposProductos.Text = CTiposProductos.Text & "0"
                End If
                If Mid(TipoProducto, 2, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then
                        CTiposProductos.Text = CTiposProductos.Text & ","
                    End If
                    CTiposProductos.Text = CTiposProductos.Text & "1"
                End If
                If Mid(TipoProducto, 3, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then
                        CTiposProductos.Text = CTiposProductos.Text & ","
                    End If
                    CTiposProductos.Text = CTiposProductos.Text & "2"
                End If
                If Mid(TipoProducto, 4, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then
                        CTiposProductos.Text = CTiposProductos.Text & ","
                    End If
                    CTiposProductos.Text = CTiposProductos.Text & "3"
                End If
                ' When no flag is set, "99" keeps the Tipo in (...) list syntactically valid. The
                ' list then offers no product unless some product has type 99.
                If CTiposProductos.Text = "" Then
                    Mensaje.alert("Este Usuario no tiene Permitido Facturar ningun tipo de Producto")
                    CTiposProductos.Text = "99"
                End If
            Catch
                CBD.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            Finally
                ' Rs is Nothing when ExecuteReader itself failed, hence the check before closing.
                If Rs IsNot Nothing Then Rs.Close()
            End Try

            Try
                'carga la empresa en el datagrid y ve si no tiene movimientos sin guardar
                sSql = "Select TipoPago, Descripcion=LTrim(RTrim(Descripcion)) From TTPago "
                ' This adapter is created on the open CBD and reused below for TProductos, TDeptos
                ' and TProducto by swapping SelectCommand.CommandText. Any later block that uses
                ' Da depends on this one having run. Fill leaves an already-open connection open.
                Da = New SqlDataAdapter(sSql, CBD)
                Da.Fill(Ds, "TTPago")
                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = Ds.Tables("TTPago").DefaultView
                CTipoPago.DataBind()

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=68&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try

            Try
                ' The stored comment text is preloaded into CInfoAdicional.
                ' BtnRealizarFactura_Click later splits it on commas and compares the number of
                ' parts with the format shown in lblComentariosMetodoPago. If this read fails, the
                ' field is simply left as it was.
                sSql = "Select Comentario From TComentarios Where NumComentario = 3 and Cancelado = 0"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Rs = Cmd.ExecuteReader

                Rs.Read()
                CInfoAdicional.Text = Rs("Comentario").ToString().Trim()
            Catch ex As Exception
            Finally
                Rs.Close()
            End Try

            Try
                ' The address is built in SQL from street, colony, city and the state description
                ' taken from a subquery. The parameter added here stays on Cmd for the later
                ' queries in this method, whose text does not reference it.
                sSql = "Select NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, TipoPagoDefault, NumCtaPagoDefault, TipoEmpresa, Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where NumEmpresa = @NumEmpresa"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Rs = Cmd.ExecuteReader

                Rs.Read()
                CNumEmpresa.Text = Rs("NumEmpresa")
                LRazonSocial.Text = Rs("RazonSocial")
                LSiglas.Text = Rs("Siglas")
                LRFC.Text = Rs("RFC")
                LDireccion.Text = Rs("Direccion")
                txtNumCtaPago.Text = Trim(Rs("NumCtaPagoDefault"))
                ' When TipoPagoDefault is not among the payment items, FindByValue returns Nothing
                ' and IndexOf gives -1, which clears the selection.
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(Rs("TipoPagoDefault")))
                CTipoEmpresa.Text = Rs("TipoEmpresa")
                ' This runs after the default payment type is selected, so the account field's
                ' visibility and the expected comment format match that default.
                CambioTipoPago()
                ' A session value that was never set compares equal to "" in Visual Basic. In that
                ' case the emission date starts as today; otherwise the date chosen earlier in the
                ' session is restored.
                If Session("FechaEmision") = "" Then
                    CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                Else
                    CFechaEmision.Value = Session("FechaEmision")
                End If
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + CNumEmpresa.Text + "&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            Finally
                Rs.Close()
            End Try

            'Datos de las Series para Facturar
            Try
                ' Only series assigned to this workstation, through NumSerie1 or NumSerie2, with a
                ' positive number, are listed. Each must be either non-electronic, or electronic
                ' with a flag matching Session("FacturacionElectronica") and a method containing
                ' Session("MetodoFacturacionE"). Each description gets the next invoice number
                ' appended through Str.
                sSql = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact " & _
                       "Where " + vbTab + "(NumSerie = (Select NumSerie1 From TEstacionesTrabajo Where Identificador = '" + Session("adaptador") + "') or " & _
                       "NumSerie = (Select NumSerie2 From TEstacionesTrabajo Where Identificador = '" + Session("adaptador") + "')) and " & _
                       "NumSerie > 0 and " & _
                       "(SerieElectronica = 0 or (SerieElectronica = " + Session("FacturacionElectronica").ToString() + " and MetodoFacturacionE like '%" + Session("MetodoFacturacionE") + "%'))"

                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Rs = Cmd.ExecuteReader
                DropNumSerie.DataTextField = "Descripcion"
                DropNumSerie.DataValueField = "NumSerie"
                ' The open reader is bound directly, and DataBind consumes it before the Finally
                ' block closes it.
                DropNumSerie.DataSource = Rs
                DropNumSerie.DataBind()
                ' A numeric Session("NumSerie1"), for example one set by the series-selection
                ' page, is reselected. Otherwise the first listed series is taken, and NumSerie2
                ' is set to "1" when exactly two series are listed and to "-1" otherwise. With an
                ' empty list, SelectedItem is Nothing, and the resulting exception leads to the
                ' Catch.
                If IsNumeric(Session("NumSerie1")) = True Then
                    DropNumSerie.SelectedIndex = DropNumSerie.Items.IndexOf(DropNumSerie.Items.FindByValue(Session("NumSerie1")))
                Else
                    Session("NumSerie1") = DropNumSerie.SelectedItem.Value
                    If DropNumSerie.Items.Count = 2 Then
                        Session("NumSerie2") = "1"
                    Else
                        Session("NumSerie2") = "-1"
                    End If
                End If
                CambioSerie()
            Catch
                ' Any failure here, including a workstation with no usable series, sends the user
                ' to series selection. Before that, a return URL carrying the same company number
                ' is stored in the session.
                Session("Regresar") = "/privivan/facturacion/factura_rapida/factura_rapida.aspx?NumEmpresa=" & Request("NumEmpresa")
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
            Finally
                Rs.Close()
            End Try
            ' On the first request the grid has no items, so CreateDataSource(False) produces only
            ' the blank row and sets NotIn to its placeholder. EditItemIndex 0 makes that blank
            ' row the entry row where a product and an amount are typed.
            DatosFactura.DataSource = CreateDataSource(False)
            DatosFactura.EditItemIndex = 0
            DatosFactura.DataBind()

            Try
                ' Each product's value is "number#Codigo", which CreateDataSource and
                ' AgregarProducto split on '#'. The same table is bound to the hidden CPrecioFact
                ' grid, which CreateDataSource scans by cell position: 0 number, 2 type, 3 price,
                ' 4 first folio, 5 IEPS. The grid's columns must keep that order.
                sSql = "Select Producto2 = Producto, Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, IEPSFact, Descripcion, Tipo, PrecioFact, FolioVales From TProductos Where Producto > 0 and Tipo in (" & CTiposProductos.Text & ") and Tipo not in (2) Order By Orden, Descripcion"
                Da.SelectCommand.CommandText = sSql
                Da.Fill(Ds, "TProductos")
                ' The entry row is always the last grid item. Its product dropdown is filled here,
                ' and the same steps are repeated after every rebind because rebinding recreates
                ' the row's controls.
                CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
                CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
                CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
                CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()
                Me.CPrecioFact.DataSource = Ds.Tables("TProductos").DefaultView
                Me.CPrecioFact.DataBind()
                ' The client-side key handler on the code box is lost whenever the grid rebinds.
                ' It is added again everywhere the entry row is rebuilt.
                CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCodigo"), TextBox).Attributes.Add("onkeyup", "BuscaCodigo(this.value)")
            Catch
                'No se pudieron cargar los DatosFactura
                CBD.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try

            Try
                ' Parameters are cleared first because the adapter's command is shared. A failure
                ' here is ignored, which leaves the department list empty.
                sSql = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa"
                Da.SelectCommand.CommandText = sSql
                Da.SelectCommand.Parameters.Clear()
                Da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Da.Fill(Ds, "TDeptos")
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = Ds.Tables("TDeptos").DefaultView
                CNumDepto.DataBind()
                ' The first item has value 0. RealizarFactura rejects a credit invoice while this
                ' item is selected.
                Dim Li As New ListItem
                Li.Text = "Seleccionar Depto"
                Li.Value = "0"
                CNumDepto.Items.Insert(0, Li)
            Catch
            End Try


            Try
                ' CProductoX lists type-1 products. Each value is "number#key#price#IEPS", with
                ' the price padded by Str to width 10 and 2 decimals, and IEPS to 5 decimals.
                ' RealizarFactura splits it and uses part 2 as the price and part 3 as the IEPS
                ' when the invoice holds vouchers.
                sSql = "Select Producto = Str(Producto)+'#'+ClavePemex+'#'+Str(PrecioFact, 10, 2)+'#'+Str(IEPSFact, 10, 5), Descripcion From TProductos Where Producto > 0 and Tipo = 1 Order By Producto"
                Da.SelectCommand.CommandText = sSql
                Da.Fill(Ds, "TProducto")
                CProductoX.DataTextField = "Descripcion"
                CProductoX.DataValueField = "Producto"
                CProductoX.DataSource = Ds.Tables("TProducto").DefaultView
                CProductoX.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try

            ' The volume mode chosen earlier in the session is restored. The end of Page_Load
            ' writes the current state back on every request.
            If IsNumeric(Session("ChkUsarVolumen")) Then
                If Session("ChkUsarVolumen") = 1 Then
                    chkUsarVolumen.Checked = True
                Else
                    chkUsarVolumen.Checked = False
                End If
            End If
        End If

        ' On every request a non-empty emission date is copied to the session, so it survives a
        ' trip to series selection and back.
        If CFechaEmision.Value <> "" Then
            Session("FechaEmision") = CFechaEmision.Value
        End If

        Try
            ' The station number for this workstation key is read on every request. If the lookup
            ' fails, CNumEs keeps its previous text.
            sSql = "Set DateFormat DMY " & _
                   "Select NumEs From TEstacionesTrabajo " & _
                   "Where Identificador = '" + Session("adaptador") + "'"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = sSql
            Rs = Cmd.ExecuteReader()
            Rs.Read()
            CNumEs.Text = Rs("NumEs")
            Rs.Close()
        Catch

        End Try

        ' The session series follows the dropdown on every request. Page_Load runs before
        ' DropNumSerie_SelectedIndexChanged, so the invoice number loaded just below already
        ' belongs to the newly selected series.
        Try
            'Crear una variable de sesion para saber que Serie usar 
            Session("NumSerie1") = DropNumSerie.SelectedItem.Value
            If DropNumSerie.Items.Count = 2 Then
                Session("NumSerie2") = "1"
            Else
                Session("NumSerie2") = "-1"
            End If
        Catch

        End Try

        Try
            ' These three labels supply the invoice number, series number and description that
            ' RealizarFactura inserts under. They also supply the file name used for the
            ' electronic invoice.
            sSql = "Select NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " & _
                "Where NumSerie = " + Session("NumSerie1")
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = sSql
            Rs = Cmd.ExecuteReader()
            Rs.Read()
            CNumFactura.Text = Rs("NumFacturaSerie")
            CNumSerie.Text = Rs("NumSerie")
            CDescripcionSerie.Text = Rs("Descripcion")
            Rs.Close()
        Catch

        End Try


        ' The connection is closed before DameIVA, which receives the connection string rather
        ' than this connection.
        CBD.Close()
        CBD = Nothing

        ' The rate is looked up for the emission date, and a negative result means the lookup
        ' failed. With the checkbox off, the rate becomes 0, so every later formula (Importe -
        ' IEPS)/(1 + r/100)·r/100 yields no IVA. For example, at 16 an amount of 116 with no IEPS
        ' gives 16 of IVA; at 0 it gives 0.
        CIVA.Text = DameIVA(Application("Conexion"), CDate(CFechaEmision.Value))
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If
        If chkDesglosarIVA.Checked = False Then
            CIVA.Text = "0"
        End If
        If chkUsarVolumen.Checked = True Then
            Session("ChkUsarVolumen") = 1
        Else
            Session("ChkUsarVolumen") = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns to the company list, passing along the same opcion and the identifier held in the
    ''' hidden field.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & idenvalidar.Value)
    End Sub
    ''' <summary>
    ''' The comment text and the payment-method format must split into the same number of
    ''' comma-separated parts before invoicing. For example, a format "a,b,c" has 3 parts, so a
    ''' comment "x,y" with 2 parts is rejected. Empty text splits into one element, so an empty
    ''' comment matches an empty format.
    ''' </summary>
    Protected Sub BtnRealizarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFactura.Click
        Dim elementos() As String
        Dim elementosComentariosMetodoPago() As String

        elementos = CInfoAdicional.Text.Split(New Char() {","c})
        elementosComentariosMetodoPago = lblComentariosMetodoPago.Text.Split(New Char() {","c})

        If elementos.Length = elementosComentariosMetodoPago.Length Then
            RealizarFactura()
        Else
            Me.lblComentariosMetodoPago.ForeColor = System.Drawing.Color.Red
            Dim error_msg As String = "Complete la informacion en el campo Comentarios, en el formato especificado bajo el mismo campo\n\n" & Me.lblComentariosMetodoPago.Text & ", el formato especificado utiliza " & elementosComentariosMetodoPago.Length.ToString() & " valores y se han especificado " & elementos.Length.ToString()

            Mensaje.alert(error_msg)
        End If


    End Sub

    ''' <summary>
    ''' Builds the invoice in one transaction. It adds any pending entry row, checks the company
    ''' balance and the credit rules, and inserts one article row and one movement row per grid
    ''' line. It then updates the balance and executes FacturaRapida. After commit, it asks
    ''' ImprimirFactura for the printed or electronic output and redirects to the company list with
    ''' the resulting file name.
    ''' </summary>
    Private Sub RealizarFactura()
        Dim MsgTicket As String
        Dim MsgTicket_o_FE As String
        Dim CBD As SqlConnection = Nothing
        Dim Cmd As SqlCommand

        Dim sSql, Producto, Cantidad, Importe, Monto, PrecioFact As String
        Dim BaseFechaStr As String
        Dim Rs As SqlDataReader
        Dim SaldoActual, SaldoFinal As Double
        Dim TipoEmpresa As Integer
        Dim ConexionStr As String
        Dim TipoFactura As String
        Dim TipoPago As String

        Dim TipoMovs As String

        Dim tran As SqlClient.SqlTransaction = Nothing
        Rs = Nothing
        Cmd = New SqlClient.SqlCommand

        'Inicializar Variables
        sSql = ""
        ConexionStr = CStr(Application("Conexion"))
        MsgTicket = ""

        Try
            ' A quantity still typed in the entry row is added first so it is included. A
            ' non-numeric quantity throws here and is ignored.
            If CInt(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) > 0 Then
                AgregarProducto()
            End If
        Catch
        End Try
        'Buscar si tiene Limite de Credito y si tiene el Saldo Suficiente
        EscribirENBitacora("REALIZANDO FACTURA..." & LUsuario.Text)

        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
            ' Every write below uses this transaction. Each failure path rolls back before
            ' redirecting, so a partial invoice is not committed.
            tran = CBD.BeginTransaction
            Cmd.Connection = CBD
            Cmd.Transaction = tran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The rate is read again for the emission date as it stands when the button is pressed,
        ' and zeroed when IVA is not itemized. This matches the value Page_Load computed.
        CIVA.Text = DameIVA(Application("Conexion"), CDate(CFechaEmision.Value))
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If
        If chkDesglosarIVA.Checked = False Then
            CIVA.Text = "0"
        End If


        Try
            sSql = "Select Saldo, TipoEmpresa From TEmpresas Where NumEmpresa = @NumEmpresa"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = sSql
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Rs = Cmd.ExecuteReader
            Rs.Read()
            ' SaldoActual is the starting balance that the credit path reduces line by line.
            ' TipoEmpresa must be 2 for a credit invoice.
            SaldoActual = CDbl(Rs("Saldo"))
            TipoEmpresa = CInt(Rs("TipoEmpresa"))
            Rs.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=916&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try

        ' CreateDataSource always sets CMonto equal to CTotal, so an unchanged amount means a cash
        ' sale. In that case TipoMovs is "2", and TipoFactura is "5" when the lines are vouchers
        ' (CVales "2") and "3" otherwise.
        If CMonto.Text = CTotal.Text Then
            TipoMovs = "2"
            'El pago fue de Contado
            'Ademas Pago toda la deuda en este Tickets
            TipoPago = "Contado"
            If CVales.Text = "2" Then
                TipoFactura = "5"
            Else
                TipoFactura = "3"
            End If
        Else
            'El tipo de Movimiento fue de Credito
            'Observacion: No hay Ingresos Parciales
            'Los pagos son del 100% de la Factura
            If FactCredito.Text = "0" Then
                'Pedir la Opcion para que esta persona pueda hacer estas Facturas de Credito 
                Mensaje.alert("Usuario no tiene la Opcion Autorizada: Facturacion Credito")
                ' Each refusal on the credit path rolls back and closes the connection before
                ' leaving. Nothing has been written yet at this point.
                tran.Rollback()
                CBD.Close()
                Exit Sub
            End If
            'Verificar que la Empresa es de Credito
            If TipoEmpresa <> 2 Then
                Mensaje.alert("No puedes hacer una Factura de Credito si la Empresa no es de Credito")
                tran.Rollback()
                CBD.Close()
                Exit Sub
            End If
            'Verificar que cuando se pudo realizar la venta haya sido a Credito
            If CVales.Text = "2" Then
                TipoFactura = "5" 'Factura con Vales Credito
            Else
                TipoFactura = "4" 'Factura de Credito No tiene Recepcion de Efectivo
            End If
            ' On the credit path TipoMovs is "3", and TipoFactura is "5" for vouchers or "4"
            ' otherwise.
            TipoMovs = "3"
            TipoPago = "Credito"
            ' An empty amount becomes "0" so the numeric comparisons against CTotal further on do
            ' not fail.
            If CMonto.Text = "" Then
                CMonto.Text = "0"
            End If
            ' Department value 0 is the "Seleccionar Depto" placeholder. The department list is
            ' made visible, and the invoice waits until a real department is chosen.
            If CDbl(CNumDepto.SelectedItem.Value) = 0 Then
                CNumDepto.Visible = True
                LNumDepto.Visible = True
                Mensaje.alert("¿La Empresa es de Credito, desea cargar estas ventas a la cuenta de la Empresa, Seleccione un Departamento para Continuar?")
                tran.Rollback()
                CBD.Close()
                Exit Sub
            End If
        End If

        ' For company type 3, the chosen payment type and account become the company's defaults.
        ' They are then preselected the next time Page_Load reads TipoPagoDefault and
        ' NumCtaPagoDefault.
        If CTipoEmpresa.Text = "3" Then
            Try
                sSql = "Update TEmpresas Set TipoPagoDefault = " & CTipoPago.SelectedItem.Value.ToString() & _
                ", NumCtaPagoDefault = @NumCtaPago" & _
                " Where NumEmpresa = @NumEmpresa"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim())
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                tran.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try
        End If

        Dim i As Integer
        Dim CamposProducto As System.Array

        ' The loop stops at Count - 2 because the last grid item is the blank entry row.
        For i = 0 To DatosFactura.Items.Count - 2
            Cantidad = CType(DatosFactura.Items(i).FindControl("LCantidad"), Label).Text
            Producto = CType(DatosFactura.Items(i).FindControl("LProducto"), Label).Text
            ' Grid cells sit one position after the data-table columns built by CreateDataSource.
            ' Cell 5 is the product number, 6 the type, 7 the Importe, 8 the IEPS rate, 9 the
            ' total IEPS, 10 the total IVA and 11 the unit price.
            PrecioFact = DatosFactura.Items(i).Cells(11).Text
            Importe = CType(DatosFactura.Items(i).FindControl("LImporte"), Label).Text
            Monto = DatosFactura.Items(i).Cells(7).Text 'Este es el Monto
            Dim IEPSFact As Double = DatosFactura.Items(i).Cells(8).Text
            Dim TotalIEPS As Double = DatosFactura.Items(i).Cells(9).Text
            Dim TotalIVA As Double = DatosFactura.Items(i).Cells(10).Text

            ' When ChkComentarios is checked, lines are not inserted as articles. A single concept
            ' article built from the comment text is inserted after the loop instead.
            If Me.ChkComentarios.Checked = False Then
                If DatosFactura.Items(i).Cells(6).Text = "1" Then
                    ' Fuel lines (type "1") read like "20.00 Litros de NAME (22.50) ". Each line's
                    ' text is appended to the ticket message, which is later truncated to 255
                    ' characters for FacturaRapida.
                    MsgTicket = MsgTicket & FormatNumber(Cantidad) & " Litros de " & Trim(Producto) & " (" & FormatNumber(PrecioFact, 2) & ") "
                Else
                    MsgTicket = MsgTicket & FormatNumber(Cantidad) & " " & Trim(Producto) & " (" & FormatNumber(PrecioFact, 2) & ") "
                End If

                Try
                    ' On a voucher invoice the article row describes the fuel chosen in CProductoX
                    ' rather than the vouchers. For example, a Monto of 500 at a price of 25 gives
                    ' a quantity of 20. Its IEPS is quantity × IEPS rate, and its IVA is (500 -
                    ' IEPS)/(1 + r/100)·r/100, about 68.97 at 16 with no IEPS.
                    If CVales.Text = "2" Then
                        'Dividir Producto y Precio
                        CamposProducto = Split(CProductoX.SelectedItem.Value.ToString(), "#")
                        Cantidad = Monto / CamposProducto(2)
                        Producto = CProductoX.SelectedItem.Text
                        PrecioFact = CamposProducto(2)
                        IEPSFact = CDbl(CamposProducto(3))

                        If IEPSFact > 0 Then
                            TotalIEPS = Cantidad * IEPSFact
                        End If

                        TotalIVA = (Monto - TotalIEPS) / (1 + (CDbl(CIVA.Text) / 100)) * (CDbl(CIVA.Text) / 100)

                    End If

                    ' Numeric values are written into the SQL text through their string form. Only
                    ' the description is sent as a parameter.
                    sSql = "Insert Into TArticulosFactura " & _
                            "(NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " & _
                            "Values (" & CNumFactura.Text & ", " & _
                            CNumSerie.Text & "," & _
                            Cantidad & "," & _
                            "@Descripcion," & _
                            PrecioFact & "," & _
                            Monto & ", " & _
                            IEPSFact.ToString() & ", " & _
                            TotalIEPS.ToString() & ", " & _
                            TotalIVA.ToString() & ")"

                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = sSql
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@Descripcion", Trim(Producto))
                    Cmd.ExecuteNonQuery()
                Catch
                    tran.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=131&error=" + QuitarCambioDeLinea(Err.Description, sSql))
                End Try
            End If


            ' SaldoFinal keeps the balance before this line and is written as SaldoAnt.
            ' SaldoActual drops by the line's Monto only when less than the total was paid. For
            ' example, a balance of 1000 with lines of 200 and 300 gives movements of 1000→800 and
            ' 800→500, and TEmpresas ends at 500.
            SaldoFinal = SaldoActual
            'Saldo Final = Saldo Actual - Importe
            If CDbl(CMonto.Text) < CDbl(CTotal.Text) Then
                'Si el importe que me pagaron es menor que el total de lo que facture
                'entonces reste al saldo el importe
                SaldoActual = SaldoActual - Monto
            End If

            If TipoFactura = "4" Then
            End If

            'Llenar los Detalles de cada uno de los Productos que compro o uso...
            sSql = "Insert Into TMovs (NumEs, NumEmpresa, NumDespachador, " & _
                "NumUsuario, NumDepto, TipoMov, Fecha, " & _
                "Descripcion, SaldoAnt, " & _
                "Saldo, Monto, " & _
                "Producto, Volumen, " & _
                "Precio, NumFactura, NumSerie, IEPS) " & _
                "Values(" & _
                CNumEs.Text & "," & _
                "@NumEmpresa," & _
                "0," & _
                CNumUsuario.Text & "," & _
                CNumDepto.SelectedItem.Value & "," & _
                TipoMovs & "," & _
                "GetDate()," & _
                "'Venta Mostrador " & _
                TipoPago & "'," & _
                SaldoFinal.ToString() & "," & _
                SaldoActual.ToString() & "," & _
                Monto & "," & _
                DatosFactura.Items(i).Cells(5).Text & "," & _
                Cantidad & ", " & _
                Replace(FormatNumber(PrecioFact, 2), ",", "") & ", " & _
                CNumFactura.Text & "," & _
                CNumSerie.Text & ", " & _
                IEPSFact.ToString() & ")"
            ' A TMovs row is written for every grid line regardless of ChkComentarios, with the
            ' workstation's NumEs, the chosen department, TipoMovs, the server's GetDate() and a
            ' "Venta Mostrador" description naming the payment kind. The price is formatted to 2
            ' decimals with thousands separators removed.
            Try
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.ExecuteNonQuery()
            Catch
                tran.Rollback()
                CBD.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=917&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try

        Next


        ' The comment text becomes the ticket message and the field is cleared. As a result,
        ' FacturaRapida receives the text as @MsgTicket and an empty @InfoAdicional. The concept
        ' article carries the whole total, with IVA computed as total/(1 + r/100)·r/100.
        If ChkComentarios.Checked = True Then
            MsgTicket = CInfoAdicional.Text
            CInfoAdicional.Text = ""
            'el TipoFactura ya está calculado arriba 
            Try
                sSql = "Insert Into TArticulosFactura " & _
                        "(NumFactura, NumSerie, Descripcion, Monto, TotalIVA) " & _
                        "Values (" & CNumFactura.Text & ", " & _
                        CNumSerie.Text & "," & _
                        "@Descripcion," & _
                        CTotal.Text & ", " & _
                        (CDbl(CTotal.Text) / (1 + (CDbl(CIVA.Text)) / 100) * (CDbl(CIVA.Text) / 100)).ToString() & ")"


                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Descripcion", MsgTicket)
                Cmd.ExecuteNonQuery()
            Catch
                tran.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=131&ref=Comentarios es el Concepto de la Factura&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try
        End If


        ' The same comparison that reduced SaldoActual inside the loop decides whether the company
        ' balance is written back. A cash sale leaves it untouched.
        If CDbl(CMonto.Text) < CDbl(CTotal.Text) Then
            sSql = "Update TEmpresas Set Saldo = " & SaldoActual.ToString() & " Where NumEmpresa = @NumEmpresa"
            Try
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.ExecuteNonQuery()
            Catch
                tran.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=915&error=" + QuitarCambioDeLinea(Err.Description, sSql))
            End Try
        End If

        If TipoFactura = "4" Then
        End If
        ' "Set DateFormat dmy" makes SQL Server read the quoted emission date as day-month-year.
        ' The header values go in order: station, company, user, date, series, number, total,
        ' amount paid, message, payment type, extra info, invoice type and the voucher folio
        ' range. Message and extra info are cut to 255 characters.
        Try
            sSql = "Set DateFormat dmy " & _
                    "Exec FacturaRapida " & _
                    CNumEs.Text & "," & _
                    "@NumEmpresa," & _
                    CNumUsuario.Text & ",'" & _
                    CFechaEmision.Value & "'," & _
                    CNumSerie.Text & "," & _
                    CNumFactura.Text & "," & _
                    CTotal.Text & "," & _
                    CMonto.Text & "," & _
                    "@MsgTicket," & _
                    CTipoPago.SelectedItem.Value & "," & _
                    "@InfoAdicional," & _
                    TipoFactura & ", " & _
                    CFolioInicial.Text & ", " & _
                    CFolioFinal.Text

            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.Parameters.AddWithValue("@MsgTicket", Left(MsgTicket, 255))
            Cmd.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))

            ' With a visible account of at least 4 characters, an UPDATE of TFacturas is appended
            ' to the same batch. It therefore runs under the same transaction right after
            ' FacturaRapida.
            If txtNumCtaPago.Visible = True And txtNumCtaPago.Text.Trim().Length >= 4 Then
                sSql = sSql & " Update TFacturas Set NumCtaPago = @NumCtaPago Where NumFactura = " & CNumFactura.Text & " and NumSerie = " & CNumSerie.Text
                Cmd.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim())
            End If

            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = sSql
            Cmd.ExecuteNonQuery()
        Catch
            tran.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=No se Pudo Insertar la Factura Rapida&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try


        Try
            ' Commit happens only after every insert and update above has succeeded. Nothing
            ' before this point is visible outside the transaction.
            tran.Commit()
        Catch
            tran.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=502&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try

        EscribirENBitacora("FACTURA INGRESADA...")
        Dim path_archivo_factura_electronica As String = ""
        Dim nombre_archivo_factura_electronica As String = ""

        ' The folder name is the four-digit year followed by the zero-padded month of the emission
        ' date; month 3, for example, becomes "03".
        BaseFechaStr = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString(), CDate(CFechaEmision.Value).Month.ToString().PadLeft(2, "0"c))

        ' The electronic-invoice control's value selects the output. 2 turns on electronic
        ' printing, and 3 suppresses the file name in the final redirect.
        Dim iOptFE As Integer = CInt(controlFacturacionElectronica.DameValor())
        Dim bImprimirFE As Boolean

        If iOptFE = 2 Then
            bImprimirFE = True
        Else
            bImprimirFE = False
        End If

        ' The result is "0" for a database error and "1" for another error; anything else is
        ' invoice text. A "00" prefix means the rest is the file name, so "00ABC" gives "ABC". A
        ' "01" or "MENSAJE" prefix yields "MENSAJE " plus everything after the first two
        ' characters, so "01XYZ" gives "MENSAJE XYZ".
        MsgTicket_o_FE = ImprimirFactura(ConexionStr, CInt(CNumFactura.Text), CInt(CNumSerie.Text), CDbl(CIVA.Text), CDate(CFechaEmision.Value), True, CStr(Application("BD_FEC")), bImprimirFE, False)

        Try
            Select Case MsgTicket_o_FE
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                            ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + QuitarCambioDeLinea(Err.Description, sSql))
                Case Else
                    ' The output path is FolderFacturas + "F" + trimmed series description +
                    ' ".txt", mapped to a physical path on the server.
                    path_archivo_factura_electronica = Server.MapPath(CStr(Application("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt"))

                    If Left(MsgTicket_o_FE, 2) = "00" Then
                        nombre_archivo_factura_electronica = Right(MsgTicket_o_FE, MsgTicket_o_FE.Length - 2)

                    End If

                    If (Left(MsgTicket_o_FE, 2) = "01") Or (Left(MsgTicket_o_FE, 7) = "MENSAJE") Then
                        nombre_archivo_factura_electronica = "MENSAJE " + Right(MsgTicket_o_FE, MsgTicket_o_FE.Length - 2)
                    End If

                    ' The returned text is handed over together with the series and the client
                    ' address. Any exception here sends the user to the error page with the path
                    ' in the message.
                    GenerarArchivoFactura(path_archivo_factura_electronica, Trim(CDescripcionSerie.Text), MsgTicket_o_FE, Request.ServerVariables("REMOTE_ADDR"))
            End Select

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + QuitarCambioDeLinea(Err.Description, path_archivo_factura_electronica))
        End Try

        CBD.Close()
        CBD = Nothing

        If iOptFE = 3 Then
            nombre_archivo_factura_electronica = ""
        End If

        ' The list page receives the yyyyMM folder, the file name (empty for option 3), opcion 4,
        ' the identifier and the workstation key.
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & BaseFechaStr & "&NombreArchivoFacturaElectronica=" & QuitarCambioDeLinea(nombre_archivo_factura_electronica, "") & "&opcion=4&idenvalidar=" + idenvalidar.Value + "&adaptador=" + adaptador.Value)
    End Sub

    ''' <summary>
    ''' Clearing both session series makes IsNumeric fail on the next Page_Load, so no series is
    ''' preselected. The return URL brings the user back to the same company after selection.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        Session("NumSerie1") = ""
        Session("NumSerie2") = ""

        Session("Regresar") = "/privivan/facturacion/factura_rapida/factura_rapida.aspx?NumEmpresa=" & Request("NumEmpresa")
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's data from the current grid. Rows not marked for deletion are kept.
    ''' Unless Eliminar is True, the entry row is converted into a new line. A blank entry row is
    ''' always appended. Along the way it recomputes CTotal, CMonto, CVales, NotIn and Agrego, which
    ''' the callers and RealizarFactura rely on.
    ''' </summary>
    Public Function CreateDataSource(ByVal Eliminar As Boolean) As System.Collections.ICollection

        Dim dt As New DataTable
        Dim dr As DataRow
        Dim PrecioUnitario, Cantidad, _
        PrecioReal, TotalIEPS, TotalIVA, IEPSFact As Double

        Dim CamposProducto As System.Array
        Dim Producto As String
        Dim TipoProducto, CodigoProducto As Integer
        Dim FolioInicial As Integer
        Dim PrecioUnitarioProducto As Double
        Dim dv As DataView
        Dim RowY As Integer
        Dim ProductoX As Integer
        Dim Vuelta As Integer

        ' Totals and the allowed-type list are rebuilt from scratch on each call. CVales starts
        ' with all four types and is narrowed by the rows that remain.
        CTotal.Text = "0"
        CVales.Text = "0,1,2,3"

        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("PrecioFact", GetType(String)))
        dt.Columns.Add(New DataColumn("ImporteDesglosado", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))

        dt.Columns.Add(New DataColumn("IEPSFact", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))

        dt.Columns.Add(New DataColumn("PrecioReal", GetType(String)))
        ' The column order above fixes the cell positions read here and in RealizarFactura. Grid
        ' cell n+1 holds data column n for columns 4 to 10.
        For RowY = 0 To DatosFactura.Items.Count - 2

            If Not CType(DatosFactura.Items(RowY).FindControl("ChkEliminar"), CheckBox).Checked Then
                dr = dt.NewRow
                dr(0) = CType(DatosFactura.Items(RowY).FindControl("LCantidad"), Label).Text
                dr(1) = CType(DatosFactura.Items(RowY).FindControl("LProducto"), Label).Text
                dr(2) = CType(DatosFactura.Items(RowY).FindControl("LPrecioFact"), Label).Text
                dr(3) = CType(DatosFactura.Items(RowY).FindControl("LImporte"), Label).Text
                dr(4) = DatosFactura.Items(RowY).Cells(5).Text
                dr(5) = DatosFactura.Items(RowY).Cells(6).Text
                dr(6) = DatosFactura.Items(RowY).Cells(7).Text

                dr(7) = DatosFactura.Items(RowY).Cells(8).Text
                dr(8) = DatosFactura.Items(RowY).Cells(9).Text
                dr(9) = DatosFactura.Items(RowY).Cells(10).Text

                dr(10) = DatosFactura.Items(RowY).Cells(11).Text
                dt.Rows.Add(dr)

                ' The last kept row decides CVales. After a voucher row only type "2" is offered,
                ' and after any other row types "0,1,3" are offered, so later product lists follow
                ' suit.
                If DatosFactura.Items(RowY).Cells(6).Text = "2" Then
                    CVales.Text = "2"
                Else
                    CVales.Text = "0,1,3"
                End If
                ' CTotal adds each kept row's Importe, and CMonto is set equal to it. This
                ' equality is what RealizarFactura treats as a cash sale.
                CTotal.Text = CDbl(CTotal.Text) + CDbl(DatosFactura.Items(RowY).Cells(7).Text)
                CMonto.Text = CTotal.Text
            Else
                ' A deleted product is removed from NotIn in both its "'name'," and ",'name'"
                ' forms, with quotes doubled as when it was added. For example, NotIn "'A','B'"
                ' becomes "'B'" after deleting A, and "'A'" after deleting B.
                NotIn.Text = Replace(NotIn.Text, "'" & Replace(CType(DatosFactura.Items(RowY).FindControl("LProducto"), Label).Text, "'", "''") & "',", "")
                NotIn.Text = Replace(NotIn.Text, ",'" & Replace(CType(DatosFactura.Items(RowY).FindControl("LProducto"), Label).Text, "'", "''") & "'", "")

            End If
        Next

        dr = dt.NewRow
        ' When the grid is empty, or when called for deletion, only the kept rows and the blank
        ' row are produced.
        If DatosFactura.Items.Count > 0 And Not Eliminar Then
            Producto = ""

            'Checar el Nuevo Producto Agregado
            CamposProducto = Split(Trim(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString()), "#")
            CodigoProducto = CamposProducto(0)

            ' Every CPrecioFact row is scanned, and a later match overwrites an earlier one. With
            ' no match, TipoProducto stays 0 and the price stays 0, so the products-and-services
            ' branch is taken.
            For Vuelta = 0 To (CPrecioFact.Items.Count - 1)
                If CDbl(CPrecioFact.Items(Vuelta).Cells(0).Text) = CodigoProducto Then
                    TipoProducto = CInt(CPrecioFact.Items(Vuelta).Cells(2).Text) 'TipoProducto
                    PrecioUnitario = CDbl(CPrecioFact.Items(Vuelta).Cells(3).Text) 'Precio Para Calcular la Cantidad
                    PrecioUnitarioProducto = CDbl(CPrecioFact.Items(Vuelta).Cells(3).Text) 'PrecioReal
                    ProductoX = CInt(CPrecioFact.Items(Vuelta).Cells(0).Text) 'Codigo del Producto
                    FolioInicial = CInt(CPrecioFact.Items(Vuelta).Cells(4).Text)
                    IEPSFact = CDbl(CPrecioFact.Items(Vuelta).Cells(5).Text) 'IEPSFact del Producto
                End If
            Next

            ' For fuel without volume mode, the typed value is money. 500 at 22.5 gives 22.22
            ' litres and a line amount of 500. In volume mode the typed value is litres, so 20
            ' gives an amount of 20 × 22.5 = 450.
            If TipoProducto = 1 Then 'Combustibles
                If chkUsarVolumen.Checked = False Then
                    Cantidad = CDbl(FormatNumber(CDbl(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) / PrecioUnitario, 2))
                    PrecioReal = CDbl(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text)
                Else
                    Cantidad = CDbl(FormatNumber(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text, 2))
                    PrecioReal = CDbl(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) * PrecioUnitario
                End If
                Producto = CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text
                CVales.Text = "0,1,3"

                CProductoX.Visible = False
                LProductoX.Visible = False
            ElseIf TipoProducto = 0 Or TipoProducto = 3 Then 'Productos y Servicios
                Cantidad = CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text
                PrecioReal = CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text * PrecioUnitario
                Producto = CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text
                CVales.Text = "0,1,3"

                CProductoX.Visible = False
                LProductoX.Visible = False
            ElseIf TipoProducto = 2 Then 'Vales
                Cantidad = CDbl(FormatNumber(CDbl(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) / PrecioUnitario, 2))
                PrecioReal = CDbl(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text)
                Producto = Trim(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text) & " (" & FolioInicial.ToString() & "-" & (FolioInicial + Cantidad - 1).ToString() & ")"

                CFolioInicial.Text = FolioInicial.ToString()
                CFolioFinal.Text = (FolioInicial + Cantidad - 1).ToString()
                CVales.Text = "2"
                'Validar que el Monto de Vales sea Exacto sin que se quede una parte de una Vale
                If Entero(Cantidad) = False Then
                    Mensaje.alert("Cantidad incorrecta de vales, el monto no coincide con una cantidad de vales")
                    Agrego.Text = "0"
                    GoTo CrearRowVacio
                End If

                CProductoX.Visible = True
                LProductoX.Visible = True
            End If 'del TipoProducto

            ' The new line's amount is added to the total built from the kept rows, and CMonto is
            ' set equal to it.
            CTotal.Text = CDbl(CTotal.Text) + PrecioReal
            CMonto.Text = CTotal.Text

            'Generar Variable NotIn para no Repetir los Productos
            If NotIn.Text <> "" Then
                NotIn.Text = NotIn.Text & ","
            End If
            NotIn.Text = NotIn.Text & "'" & Replace(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text, "'", "''") & "'"


            'solo si el Producto tiene IEPS se le calcula a Cada Producto
            If IEPSFact > 0 Then
                TotalIEPS = Cantidad * IEPSFact
            End If

            'Recalcular el Precio al Cliente
            PrecioUnitario = (PrecioUnitario - IEPSFact) / (1 + CDbl(CIVA.Text) / 100) + IEPSFact

            'El Monto que debo saber es de cuanto es el IVA RECARGADO para hacerselo saber al Cliente
            TotalIVA = (PrecioReal - TotalIEPS) / (1 + (CDbl(CIVA.Text)) / 100) * (CDbl(CIVA.Text) / 100)

            dr(0) = Cantidad
            dr(1) = Producto
            dr(2) = FormatCurrency(PrecioUnitario, 4)
            dr(3) = FormatCurrency((PrecioReal - TotalIEPS) / (1 + (CDbl(CIVA.Text) / 100)) + TotalIEPS, -1) 'El Precio esta con IVA y si lo quito podre tener el Importe.
            dr(4) = ProductoX
            dr(5) = TipoProducto
            dr(6) = PrecioReal

            dr(7) = IEPSFact
            dr(8) = TotalIEPS
            dr(9) = TotalIVA
            dr(10) = PrecioUnitarioProducto

            dt.Rows.Add(dr)
            ' Agrego "1" tells AgregarProducto and AplicarDescuento that the table grew by one
            ' row. They use this to place the edit index on the new blank row.
            Agrego.Text = "1"
        End If
' Both the normal path and a rejected voucher entry end here, so every table ends with exactly one
' blank entry row.
CrearRowVacio:
        'Crear Row Vacio
        dr = dt.NewRow
        dr(0) = ""
        dr(1) = ""
        dr(2) = ""
        dr(3) = ""
        dr(4) = ""
        dr(5) = ""
        dr(6) = ""
        dr(7) = ""
        dr(8) = ""
        dr(9) = ""
        dr(10) = ""
        dt.Rows.Add(dr)

        dv = New DataView(dt)
        ' When only the blank row remains, NotIn is reset to a single quoted literal. This keeps
        ' the NOT IN (...) list in the product queries non-empty.
        If dv.Count = 1 Then
            NotIn.Text = "'ELENA'"
        End If
        Return dv

    End Function

    ''' <summary>
    ''' Rebuilds the existing lines without adding or removing any. With the checkbox on, IEPS is
    ''' recomputed as quantity × rate, and IVA from the amount and CIVA. With it off, both are set
    ''' to "0". Page_Load has already set CIVA for the new checkbox state before this runs. CVales
    ''' is left at all four types.
    ''' </summary>
    Public Function CreateDataSourceIVA() As System.Collections.ICollection

        Dim dt As New DataTable
        Dim dr As DataRow

        CTotal.Text = "0"
        CVales.Text = "0,1,2,3"

        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("PrecioFact", GetType(String)))
        dt.Columns.Add(New DataColumn("ImporteDesglosado", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))

        dt.Columns.Add(New DataColumn("IEPSFact", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))

        dt.Columns.Add(New DataColumn("PrecioReal", GetType(String)))
        Dim renglonDetallesFactura As Integer
        For renglonDetallesFactura = 0 To DatosFactura.Items.Count - 2
            dr = dt.NewRow

            dr(0) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LCantidad"), Label).Text
            dr(1) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LProducto"), Label).Text
            dr(2) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LPrecioFact"), Label).Text
            dr(3) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LImporte"), Label).Text
            dr(4) = DatosFactura.Items(renglonDetallesFactura).Cells(5).Text
            dr(5) = DatosFactura.Items(renglonDetallesFactura).Cells(6).Text
            dr(6) = DatosFactura.Items(renglonDetallesFactura).Cells(7).Text

            dr(7) = DatosFactura.Items(renglonDetallesFactura).Cells(8).Text
            dr(8) = DatosFactura.Items(renglonDetallesFactura).Cells(9).Text
            If chkDesglosarIVA.Checked = True Then
                ' These are string fields multiplied through late binding. For example, quantity
                ' "20" and rate "0.5" store 10 as the row's total IEPS.
                dr(8) = dr(0) * dr(7)
                dr(9) = (dr(6) - dr(8)) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)
            Else
                dr(8) = "0"
                dr(9) = "0"
            End If

            dr(10) = DatosFactura.Items(renglonDetallesFactura).Cells(11).Text
            dt.Rows.Add(dr)
            CTotal.Text = CDbl(CTotal.Text) + CDbl(DatosFactura.Items(renglonDetallesFactura).Cells(7).Text)
            CMonto.Text = CTotal.Text
        Next

        dr = dt.NewRow
        dr(0) = ""
        dr(1) = ""
        dr(2) = ""
        dr(3) = ""
        dr(4) = ""
        dr(5) = ""
        dr(6) = ""
        dr(7) = ""
        dr(8) = ""
        dr(9) = ""
        dr(10) = ""
        dt.Rows.Add(dr)

        Dim dv As DataView = New DataView(dt)
        If dv.Count = 1 Then
            NotIn.Text = "'ELENA'"
        End If
        Return dv
    End Function


    ''' <summary>
    ''' Copies the existing lines, recomputing IEPS and IVA for each. It sums their amounts net of
    ''' IEPS and IVA and appends a negative discount line before the blank row. For example, lines
    ''' netting 1000 with 10 percent at 16 give a discount of -100 before IVA and -116 with IVA, and
    ''' -16 of IVA.
    ''' </summary>
    Public Function CreateDataSourceDescuento() As System.Collections.ICollection

        Dim renglonDetallesFactura As Integer
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim ImporteTotal As Decimal = 0
        Dim ImporteDescuento_menos_IVA As Decimal
        Dim ImporteDescuento_con_IVA As Decimal


        CTotal.Text = "0"
        CVales.Text = "0,1,2,3"

        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("PrecioFact", GetType(String)))
        dt.Columns.Add(New DataColumn("ImporteDesglosado", GetType(String)))
        dt.Columns.Add(New DataColumn("Producto", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))

        dt.Columns.Add(New DataColumn("IEPSFact", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))

        dt.Columns.Add(New DataColumn("PrecioReal", GetType(String)))
        For renglonDetallesFactura = 0 To DatosFactura.Items.Count - 2
            dr = dt.NewRow

            dr(0) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LCantidad"), Label).Text
            dr(1) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LProducto"), Label).Text
            dr(2) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LPrecioFact"), Label).Text
            dr(3) = CType(DatosFactura.Items(renglonDetallesFactura).FindControl("LImporte"), Label).Text
            dr(4) = DatosFactura.Items(renglonDetallesFactura).Cells(5).Text
            dr(5) = DatosFactura.Items(renglonDetallesFactura).Cells(6).Text
            dr(6) = DatosFactura.Items(renglonDetallesFactura).Cells(7).Text

            dr(7) = DatosFactura.Items(renglonDetallesFactura).Cells(8).Text
            dr(8) = DatosFactura.Items(renglonDetallesFactura).Cells(9).Text
            dr(8) = dr(0) * dr(7)
            dr(9) = (dr(6) - dr(8)) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)

            dr(10) = DatosFactura.Items(renglonDetallesFactura).Cells(11).Text
            dt.Rows.Add(dr)
            CTotal.Text = CDbl(CTotal.Text) + CDbl(DatosFactura.Items(renglonDetallesFactura).Cells(7).Text)
            CMonto.Text = CTotal.Text

            ' Only the part of each line net of IEPS and IVA is discounted, so the discount is
            ' computed before IVA and then grossed up.
            ImporteTotal = ImporteTotal + dr(6) - dr(8) - dr(9)
        Next

        'Calculo del Descuento:
        ImporteDescuento_menos_IVA = (-ImporteTotal) * (CDbl(CPorcentajeDescuento.Text) / 100)
        ImporteDescuento_con_IVA = ImporteDescuento_menos_IVA * (1 + CDbl(CIVA.Text) / 100)


        dr = dt.NewRow
        ' The discount line has quantity 1, product and type "0", and no IEPS. Its Importe and
        ' unit price are the amount with IVA, and its IVA is the difference between the two
        ' discount amounts.
        dr(0) = "1"
        dr(1) = CDescripcionDescuento.Text
        dr(2) = FormatCurrency(ImporteDescuento_menos_IVA.ToString(), 4)
        dr(3) = FormatCurrency(ImporteDescuento_menos_IVA.ToString(), 2)
        dr(4) = "0"
        dr(5) = "0"
        dr(6) = ImporteDescuento_con_IVA.ToString()
        dr(7) = "0"
        dr(8) = "0"
        dr(9) = Decimal.Subtract(ImporteDescuento_con_IVA, ImporteDescuento_menos_IVA).ToString()
        dr(10) = ImporteDescuento_con_IVA.ToString()
        dt.Rows.Add(dr)


        dr = dt.NewRow
        dr(0) = ""
        dr(1) = ""
        dr(2) = ""
        dr(3) = ""
        dr(4) = ""
        dr(5) = ""
        dr(6) = ""
        dr(7) = ""
        dr(8) = ""
        dr(9) = ""
        dr(10) = ""
        dt.Rows.Add(dr)

        Dim dv As DataView = New DataView(dt)
        If dv.Count = 1 Then
            NotIn.Text = "'ELENA'"
        End If
        Return dv
    End Function


    ''' <summary>
    ''' Any command raised by the grid adds the entry row as a new line. Once a line exists (more
    ''' than the blank row), the volume mode is locked so all fuel lines are entered the same way.
    ''' </summary>
    Private Sub DatosFactura_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFactura.ItemCommand
        'En lugar de Esto se debería hacer un Link Button.
        'Para Permitir Modificar la Fila de Agregar Producto.

        AgregarProducto()
        'Habilitar o deshabilitar 
        If DatosFactura.Items.Count > 1 Then
            chkUsarVolumen.Enabled = False
        Else
            chkUsarVolumen.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Deletes the lines marked in the grid. It rebuilds without adding a row, moves the edit index
    ''' to the new blank row, recomputes the totals and refills the entry row's product list.
    ''' </summary>
    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click
        Dim CBD As SqlConnection = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet = New DataSet
        Dim Eliminados As Integer
        Dim sSql As String = ""
        Dim ConexionStr As String = CType(Application("Conexion"), String)
        'Veremos si hay que eliminar a Algun Cliente o Producto de la lista
        Dim i As Integer
        Dim Subtotal, IVATotal As Double

        Eliminados = 0
        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                              ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try


        For i = 0 To DatosFactura.Items.Count - 2
            If CType(DatosFactura.Items(i).FindControl("ChkEliminar"), CheckBox).Checked Then
                Eliminados = Eliminados + 1
            End If
        Next

        DatosFactura.DataSource = CreateDataSource(True)
        ' Items.Count still holds the count from before DataBind. For example, 3 lines plus the
        ' entry row with one line deleted gives (4 - 1) - 1 = 2, the index of the blank row in the
        ' 3-row table.
        DatosFactura.EditItemIndex = (DatosFactura.Items.Count - 1) - Eliminados
        DatosFactura.DataBind()


        ' The volume mode unlocks only when the blank entry row is the sole item left.
        If DatosFactura.Items.Count > 1 Then
            chkUsarVolumen.Enabled = False
        Else
            chkUsarVolumen.Enabled = True
        End If

        'Calcular el Subtotal, el IVA y el Total
        For i = 0 To DatosFactura.Items.Count - 1
            ' The blank row's cells fail conversion and are skipped by the empty Catch. The
            ' Finally refreshes the labels on every pass, so they end with the full sums. The
            ' subtotal is the total minus the summed IVA.
            Try

                Subtotal = Subtotal + CType(DatosFactura.Items(i).Cells(7).Text, Double)
                IVATotal = IVATotal + CType(DatosFactura.Items(i).Cells(10).Text, Double)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency((Subtotal - IVATotal))
                LTotal.Text = FormatCurrency(Subtotal)
                LIVA.Text = FormatCurrency(IVATotal)
            End Try
        Next


        'Llenar el DropDownList con los permitidos.
        Try
            ' Unlike the list rebuilt after adding a product, this list also leaves out type 2, as
            ' the first-load list does. It also filters by NotIn, CVales and the user's allowed
            ' types.
            sSql = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in (" & NotIn.Text & ") and Tipo in (" & CVales.Text & ") and Tipo in (" & CTiposProductos.Text & ") and Tipo Not In (2) Order By Tipo desc, Descripcion"
            Da = New SqlDataAdapter(sSql, CBD)
            Da.Fill(Ds, "TProductos")
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCodigo"), TextBox).Attributes.Add("onkeyup", "BuscaCodigo(this.value)")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=56&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try

        CBD.Close()
        CBD = Nothing

    End Sub


    ''' <summary>
    ''' Converts the entry row into a grid line through CreateDataSource(False), rebinds, refreshes
    ''' the totals, and refills the new entry row's product list. RealizarFactura calls this too
    ''' when a quantity is still pending.
    ''' </summary>
    Protected Sub AgregarProducto()
        Dim CBD As SqlConnection = Nothing
        Dim i As Integer
        Dim IVATotal, Subtotal As Double
        Dim Cmd As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet = New DataSet
        Dim sSql As String = ""
        Dim Producto As System.Array
        Dim ConexionStr As String = CType(Application("Conexion"), String)
        Dim Codigo As Integer


        ' An entry row with no selected product throws here, before any connection is opened.
        Producto = Split(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString(), "#")
        Codigo = Producto(0)

        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
            Cmd.Connection = CBD
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Cargar la Tabla de nuevo
        DatosFactura.DataSource = CreateDataSource(False)
        ' When a row was added, the old count is the index of the new blank row. For example, 1
        ' line plus the entry row gives a 3-row table with the blank row at index 2. When a
        ' voucher entry is rejected, the table size is unchanged and Count - 1 is used.
        If Agrego.Text = "1" Then
            DatosFactura.EditItemIndex = DatosFactura.Items.Count
        Else
            DatosFactura.EditItemIndex = DatosFactura.Items.Count - 1
        End If
        DatosFactura.DataBind()

        For i = 0 To DatosFactura.Items.Count - 1
            Try
                Subtotal = Subtotal + CType(DatosFactura.Items(i).Cells(7).Text, Double)
                IVATotal = IVATotal + CType(DatosFactura.Items(i).Cells(10).Text, Double)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency((Subtotal - IVATotal))
                LTotal.Text = FormatCurrency(Subtotal)
                LIVA.Text = FormatCurrency(IVATotal)
            End Try
        Next

        'Llenar el DropDownList con los permitidos.
        Try
            ' The refreshed list leaves out products already on the invoice (NotIn). It keeps only
            ' the types CVales allows after the last line and the types the user may invoice,
            ' ordered by type descending and then by description.
            sSql = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in (" & NotIn.Text & ") and Tipo in (" & CVales.Text & ") and Tipo in (" & CTiposProductos.Text & ") Order By Tipo desc, Descripcion"
            Da = New SqlDataAdapter(sSql, CBD)
            Da.Fill(Ds, "TProductos")
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCodigo"), TextBox).Attributes.Add("onkeyup", "BuscaCodigo(this.value)")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=56&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try

        CBD.Close()
        CBD = Nothing
    End Sub

    ''' <summary>
    ''' Recomputes IEPS and IVA for all lines when IVA itemizing is toggled. The edit index is kept
    ''' as is, the totals are refreshed, and the entry row's product list is refilled after the
    ''' rebind.
    ''' </summary>
    Private Sub chkDesglosarIVA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDesglosarIVA.CheckedChanged
        Dim CBD As SqlConnection = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet = New DataSet
        Dim i As Integer
        Dim Subtotal, IVATotal As Double
        Dim sSql As String = ""
        Dim ConexionStr As String = CType(Application("Conexion"), String)

        DatosFactura.DataSource = CreateDataSourceIVA()
        DatosFactura.DataBind()

        For i = 0 To DatosFactura.Items.Count - 1
            Try
                Subtotal = Subtotal + CType(DatosFactura.Items(i).Cells(7).Text, Double)
                IVATotal = IVATotal + CType(DatosFactura.Items(i).Cells(10).Text, Double)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency((Subtotal - IVATotal))
                LTotal.Text = FormatCurrency(Subtotal)
                LIVA.Text = FormatCurrency(IVATotal)
            End Try
        Next

        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                              ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Llenar el DropDownList con los permitidos.
        Try
            sSql = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in (" & NotIn.Text & ") and Tipo in (" & CVales.Text & ") and Tipo in (" & CTiposProductos.Text & ") Order By Tipo desc, Descripcion"
            Da = New SqlDataAdapter(sSql, CBD)
            Da.Fill(Ds, "TProductos")
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCodigo"), TextBox).Attributes.Add("onkeyup", "BuscaCodigo(this.value)")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=56&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try

        CBD.Close()
        CBD = Nothing

    End Sub

    Private Sub BtnCambioIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Page_Load has already copied this selection to Session("NumSerie1") and reloaded the invoice
    ''' number. This handler only adjusts the electronic-invoice controls.
    ''' </summary>
    Protected Sub DropNumSerie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropNumSerie.SelectedIndexChanged
        CambioSerie()
    End Sub


    ''' <summary>
    ''' Reads whether the selected series is electronic. For an electronic series the
    ''' electronic-invoice control is shown. The emission date stays editable only when
    ''' Session("Opcion103") is "1"; otherwise it is hidden and forced to today, both in the field
    ''' and in the session. For a non-electronic series, only the electronic control is hidden. Read
    ''' errors are ignored, and the connection is closed in the Finally.
    ''' </summary>
    Protected Sub CambioSerie()
        Dim CBD As SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim DR As SqlDataReader = Nothing
        Dim sSql As String = ""
        Dim ConexionStr As String = CType(Application("Conexion"), String)
        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
            Cmd.Connection = CBD
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                                          ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            sSql = "Select SerieElectronica From TSeriesFact Where NumSerie = " & DropNumSerie.SelectedItem.Value.ToString()
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = sSql
            DR = Cmd.ExecuteReader

            DR.Read()
            If DR("SerieElectronica") = 1 Then
                controlFacturacionElectronica.Visible = True
                If Session("Opcion103") = 1 Then 'tiene la opcion de permitir modificar la fecha de la factura en este caso no
                    Me.CFechaEmision.Visible = True
                    Me.LFechaEmision.Visible = True
                Else
                    Me.CFechaEmision.Visible = False
                    Me.LFechaEmision.Visible = False
                    Session("FechaEmision") = FormatDateTime(Now, DateFormat.ShortDate)
                    Me.CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                End If
            Else
                controlFacturacionElectronica.Visible = False
            End If
            DR.Close()
        Catch ex As Exception
        Finally
            CBD.Close()

        End Try
    End Sub

    ''' <summary>
    ''' The checkbox itself is shown only when option 109 was granted in Page_Load.
    ''' </summary>
    Protected Sub chkAplicarDescuento_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAplicarDescuento.CheckedChanged
        If chkAplicarDescuento.Checked = True Then
            PanelAplicarDescuento.Visible = True
        Else
            PanelAplicarDescuento.Visible = False
        End If

    End Sub

    Protected Sub btnAplicarDescuento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAplicarDescuento.Click
        AplicarDescuento()
    End Sub

    ''' <summary>
    ''' Works like AgregarProducto but rebuilds through CreateDataSourceDescuento, which appends the
    ''' discount line. The Agrego value left by the last add decides the edit index. With "1" the
    ''' old count points at the new blank row; with "0", Count - 1 points at the discount row.
    ''' </summary>
    Protected Sub AplicarDescuento()
        Dim CBD As SqlConnection = Nothing
        Dim i As Integer
        Dim IVATotal, Subtotal As Double
        Dim Cmd As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet = New DataSet
        Dim sSql As String = ""
        Dim Producto As System.Array
        Dim ConexionStr As String = CType(Application("Conexion"), String)
        Dim Codigo As Integer

        Producto = Split(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString(), "#")
        Codigo = 0

        'Abrir La Base
        Try
            CBD = New SqlConnection(ConexionStr)
            CBD.Open()
            Cmd.Connection = CBD
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Hacer el Producto del Descuento para mostrarlo en la lista.

        DatosFactura.DataSource = CreateDataSourceDescuento()
        If Agrego.Text = "1" Then
            DatosFactura.EditItemIndex = DatosFactura.Items.Count
        Else
            DatosFactura.EditItemIndex = DatosFactura.Items.Count - 1
        End If
        DatosFactura.DataBind()

        For i = 0 To DatosFactura.Items.Count - 1
            Try
                Subtotal = Subtotal + CType(DatosFactura.Items(i).Cells(7).Text, Double)
                IVATotal = IVATotal + CType(DatosFactura.Items(i).Cells(10).Text, Double)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency((Subtotal - IVATotal))
                LTotal.Text = FormatCurrency(Subtotal)
                LIVA.Text = FormatCurrency(IVATotal)
            End Try
        Next

        'Hacer lo mismo que despues de Agregar Producto
        Try
            sSql = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in (" & NotIn.Text & ") and Tipo in (" & CVales.Text & ") and Tipo in (" & CTiposProductos.Text & ") Order By Tipo desc, Descripcion"
            Da = New SqlDataAdapter(sSql, CBD)
            Da.Fill(Ds, "TProductos")
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()
            CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCodigo"), TextBox).Attributes.Add("onkeyup", "BuscaCodigo(this.value)")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=56&error=" + QuitarCambioDeLinea(Err.Description, sSql))
        End Try

        CBD.Close()
        CBD = Nothing
    End Sub

    Protected Sub CTipoPago_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipoPago.SelectedIndexChanged
        CambioTipoPago()
    End Sub

    ''' <summary>
    ''' Cash, matched on the trimmed, upper-cased item text "EFECTIVO", hides and clears the account
    ''' field, and lblComentariosMetodoPago keeps whatever it held. Any other payment type shows the
    ''' account field and loads that type's comment format into the label. BtnRealizarFactura_Click
    ''' counts that format's comma-separated parts against the comment.
    ''' </summary>
    Protected Sub CambioTipoPago()
        Dim TipoPago As String
        Dim CBD As SqlConnection

        TipoPago = CTipoPago.SelectedItem.Text.Trim().ToUpper()


        If TipoPago = "EFECTIVO" Then
            lblNumCtaPago.Visible = False
            txtNumCtaPago.Visible = False
            txtNumCtaPago.Text = ""
        Else

            lblNumCtaPago.Visible = True
            txtNumCtaPago.Visible = True
            CBD = Nothing
            Dim Cmd As New SqlClient.SqlCommand
            Dim DR As SqlDataReader = Nothing
            Dim sSql As String = ""
            Dim ConexionStr As String = CType(Application("Conexion"), String)

            Try
                CBD = New SqlConnection(ConexionStr)
                CBD.Open()
                Cmd.Connection = CBD
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                                              ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                sSql = "Select Comentarios From TTPago Where Tipopago = " & CTipoPago.SelectedItem.Value.ToString()
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sSql
                DR = Cmd.ExecuteReader

                ' When the payment type has no row, the label keeps its previous format text.
                If DR.Read() Then
                    lblComentariosMetodoPago.Text = DR("Comentarios").ToString().Trim()
                End If
            Catch ex As Exception
            End Try
            CBD.Close()
        End If

    End Sub
End Class
