Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Convert
Imports System.Math
Imports System.Web.HttpContext

Partial Public Class factura_vales
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "


    'NOTA: el Diseñador de Web Forms requiere el siguiente marcador de posición de declaración.
    'No lo elimine o lo mueva.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs before Page_Load on every request. Its only work is the designer's InitializeComponent
    ''' call, and that method has an empty body, so nothing on the page is set up here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()

    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, postbacks included, and before any control event handler. It
    ''' refreshes the user identifier, checks permissions 133 and 77, and reads the workstation's
    ''' NumEs. On the first request only, it fills the lists, the grid and the company data. After
    ''' that it syncs the chosen series into session, reloads the series' current invoice number,
    ''' refreshes the suggested first voucher when the product changed, and finally sets CIVA. The
    ''' event handlers further down rely on the values left here.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' CadenaLID is built from the client's REMOTE_ADDR server variable. It is stored
            ' before the identifier lookup on the next line.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The new identifier is worked out from the application connection string, the session
            ' ID, the previous identifier and the posted idenvalidar2 value; the 1 is passed as
            ' given. It is copied into the idenvalidar hidden field, so it goes back with the next
            ' postback and is added to the redirects made by BtnCancelar_Click and
            ' RealizarFactura.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), CStr(Request("idenvalidar2")), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            ' Response.Redirect with a single argument ends the response, so when this step fails
            ' nothing after it runs for this request. The same pattern is used by every error
            ' redirect in this page, each with its own err code.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' adaptador mirrors the session ID. It is the key used to find this workstation's row
            ' in TEstacionesTrabajo, both for NumEs and for the allowed series, and it is echoed
            ' in the final redirect after an invoice is made.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' These locals serve every query in Page_Load. The single connection opened below stays
        ' open until the close near the end of this method, and CMDLocal is reused, so each query
        ' must replace CommandText and clear or reset parameters itself.
        Dim Conexlocal As SqlClient.SqlConnection = Nothing
        Dim CMDLocal As New SqlClient.SqlCommand
        Dim RsLocal As SqlClient.SqlDataReader = Nothing
        Dim MiSQL As String = ""
        Dim ConexionL As String = CStr(Application("Conexion"))

        ' The company number always comes from the query string. On the first request it is
        ' replaced by the value read from TEmpresas.
        CNumEmpresa.Text = Request("NumEmpresa")

        Try
            Conexlocal = New SqlClient.SqlConnection(ConexionL)
            Conexlocal.Open()
            CMDLocal.Connection = Conexlocal
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim SelvotoOp As New ClassSelvoto
        ' Permission 133 gates the whole page, and the Select Case handles four results. With 0
        ' the user goes to the error page. With -1 or 2 the user is sent to the operations page
        ' with a no-privilege or suspended message left in mensaje1 to mensaje4. With 1 the user's
        ' nickname and number are filled in.
        Select Case SelvotoOp.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), 133)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Factura Vales"
                Session("mensaje3") = "Opcion: Facturacion Vales"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' CNumUsuario is set only in this case. The TiposProductos query, the TMovs
                ' inserts and the FacturaRapida call all read it later.
                LUsuario.Text = SelvotoOp.SobreNombre
                CNumUsuario.Text = SelvotoOp.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Permission 77 only sets the FactCredito flag: "1" when granted and "0" when denied.
        ' RealizarFactura refuses any invoice whose paid amount differs from the total while the
        ' flag is "0". A result of 2 leaves the flag as it was.
        Select Case SelvotoOp.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), 77)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                FactCredito.Text = "0"
            Case 1
                FactCredito.Text = "1"
        End Select

        Try
            ' The workstation row is found by adaptador. Only NumEs is read from it, even though
            ' the IVA column is also selected.
            MiSQL = "Select NumEs, IVA=(Select IVA From TEstaciones Where NumEs = TEstacionesTrabajo.NumEs) From TEstacionesTrabajo " _
                & "Where Identificador = '" & Session("adaptador") & "'"
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            RsLocal = CMDLocal.ExecuteReader()
            ' If the workstation has no row, Read returns False and reading NumEs throws. The
            ' Catch below then closes the reader, and CNumEs keeps whatever it already held.
            RsLocal.Read()
            CNumEs.Text = CStr(RsLocal("NumEs"))
            RsLocal.Close()
        Catch ex As Exception
            If RsLocal IsNot Nothing Then RsLocal.Close()
        End Try
        ' Everything in this block runs only on the first GET. Postbacks rebuild the grid through
        ' the event handlers instead.
        If Not Page.IsPostBack Then
            controlFacturacionElectronica.Cambiar(False)
            ' The client-side click handler relabels the invoice button and turns it red while the
            ' postback is in progress. RealizandoFactura starts as "NO" and is set to "SI" only
            ' after RealizarFactura has passed its cash or credit checks.
            BtnRealizarFactura.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")
            Session("RealizandoFactura") = "NO"
            Session("RealizandoFactura") = "NO"
            Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
            Dim Ds As New DataSet
            Try
                ' TiposProductos is read as a string of positional flags. A "1" in positions 1 to
                ' 4 adds the type codes 0 to 3, separated by commas. For example, "1010" gives
                ' "0,2" and "0001" gives "3".
                MiSQL = "Select TiposProductos From TUsuarios Where NumUsuario = @NumUsuario"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                RsLocal = CMDLocal.ExecuteReader()
                RsLocal.Read()
                Dim Datos As String
                ' Mid returns an empty string past the end of the text, so a flag string shorter
                ' than four characters just leaves the missing types out.
                Datos = Trim(CStr(RsLocal("TiposProductos")))
                If Mid(Datos, 1, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then CTiposProductos.Text = CTiposProductos.Text & ","
                    CTiposProductos.Text = CTiposProductos.Text & "0"
                End If
                If Mid(Datos, 2, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then CTiposProductos.Text = CTiposProductos.Text & ","
                    CTiposProductos.Text = CTiposProductos.Text & "1"
                End If
                If Mid(Datos, 3, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then CTiposProductos.Text = CTiposProductos.Text & ","
                    CTiposProductos.Text = CTiposProductos.Text & "2"
                End If
                If Mid(Datos, 4, 1) = "1" Then
                    If CTiposProductos.Text <> "" Then CTiposProductos.Text = CTiposProductos.Text & ","
                    CTiposProductos.Text = CTiposProductos.Text & "3"
                End If
                ' When no position holds "1", the user is alerted and the list gets the single
                ' value 99, which matches none of the codes 0 to 3.
                If CTiposProductos.Text = "" Then
                    Mensaje.alert("Este Usuario no tiene Permitido Facturar ningun tipo de Producto")
                    CTiposProductos.Text = "99"
                End If
            Catch
            Finally
                RsLocal.Close()
            End Try

            Try
                ' The active comment number 3 preloads the comments box. BtnRealizarFactura_Click
                ' later splits this text on commas and compares the count of parts with the format
                ' shown in lblComentariosMetodoPago.
                MiSQL = "Select Comentario From TComentarios Where  NumComentario = 3 and Cancelado = 0"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                RsLocal = CMDLocal.ExecuteReader()
                RsLocal.Read()
                CInfoAdicional.Text = CStr(RsLocal("Comentario"))
            Catch
            Finally
                RsLocal.Close()
            End Try

            Try
                ' Payment types are trimmed in SQL, so FindByText("Efectivo") can match exactly.
                ' If nothing matches, IndexOf returns -1 and the selection is cleared. The
                ' company's default payment type replaces this choice a few steps later.
                MiSQL = "Select TipoPago, Descripcion=LTrim(RTrim(Descripcion)) From TTPago "
                ' This adapter is created on the open connection and reused by changing
                ' SelectCommand.CommandText for the product, department and fuel product fills.
                ' Those fills depend on this step having succeeded.
                AdaptadorDatos = New SqlClient.SqlDataAdapter(MiSQL, Conexlocal)
                AdaptadorDatos.Fill(Ds, "TTPago")
                Me.CTipoPago.DataTextField = "Descripcion"
                Me.CTipoPago.DataValueField = "TipoPago"
                Me.CTipoPago.DataSource = Ds.Tables("TTPago").DefaultView
                Me.CTipoPago.DataBind()
                ' Every table is filled into the same DataSet under its own name, so each list
                ' binds to its own DefaultView.
                Me.CTipoPago.SelectedIndex = Me.CTipoPago.Items.IndexOf(Me.CTipoPago.Items.FindByText("Efectivo"))
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=68&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try
            Try
                ' The company's full address is built in SQL from address, colony, city and the
                ' state description found through a subquery. If any of these parts is NULL, the
                ' whole concatenation becomes NULL and CStr on it fails, which sends the user to
                ' the error page with err 160.
                MiSQL = "Select NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, TipoPagoDefault, NumCtaPagoDefault, TipoEmpresa," _
                    & "Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas " _
                     & "Where NumEmpresa = @NumEmpresa"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                RsLocal = CMDLocal.ExecuteReader()
                RsLocal.Read()
                CNumEmpresa.Text = CStr(RsLocal("NumEmpresa"))
                LRazonSocial.Text = CStr(RsLocal("RazonSocial"))
                LSiglas.Text = CStr(RsLocal("Siglas"))
                LRFC.Text = CStr(RsLocal("RFC"))
                LDireccion.Text = CStr(RsLocal("Direccion"))
                txtNumCtaPago.Text = Trim(CStr(RsLocal("NumCtaPagoDefault")))
                ' The company's default payment type is selected by value. CambioTipoPago then
                ' shows or hides the account number field and loads the comment format for that
                ' type, so it must run after the selection.
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(CStr(RsLocal("TipoPagoDefault"))))
                CTipoEmpresa.Text = CStr(RsLocal("TipoEmpresa"))
                CambioTipoPago()
                ' An emission date already in session is kept across pages; otherwise today's
                ' short date is used. A missing session value also compares equal to the empty
                ' string here.
                If Session("FechaEmision") = "" Then
                    CFechaEmision.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                Else
                    CFechaEmision.Value = CStr(Session("FechaEmision"))
                End If
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=160&ref=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            Finally
                RsLocal.Close()
            End Try
            Try
                ' The offered series are the workstation's NumSerie1 and NumSerie2, and only those
                ' above zero. Each must be either non-electronic, or electronic with
                ' SerieElectronica equal to the session's FacturacionElectronica value and a
                ' MetodoFacturacionE that contains the session method. The shown text appends the
                ' next invoice number of the series through Str.
                MiSQL = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact " _
                    & "Where 	(NumSerie = (Select NumSerie1 From TEstacionesTrabajo Where Identificador = '" & Session("adaptador") & "') or " _
                    & "NumSerie = (Select NumSerie2 From TEstacionesTrabajo Where Identificador = '" & Session("adaptador") & "')) and " _
                    & "NumSerie > 0 and " _
                    & "(SerieElectronica = 0 or (SerieElectronica = " & Session("FacturacionElectronica").ToString & " and MetodoFacturacionE like '%" & Session("MetodoFacturacionE") & "%'))"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                RsLocal = CMDLocal.ExecuteReader()
                DropNumSerie.DataTextField = "Descripcion"
                DropNumSerie.DataValueField = "NumSerie"
                ' The dropdown is bound straight to the open reader, and DataBind reads it to the
                ' end. The Finally below closes it.
                DropNumSerie.DataSource = RsLocal
                DropNumSerie.DataBind()
                ' A series already kept in session is selected again by value. If there is none,
                ' the first listed series becomes NumSerie1, and NumSerie2 becomes "1" when
                ' exactly two series are offered and "-1" otherwise.
                If IsNumeric(Session("NumSerie1")) Then
                    DropNumSerie.SelectedIndex = DropNumSerie.Items.IndexOf(DropNumSerie.Items.FindByValue(CStr(Session("NumSerie1"))))
                Else
                    ' With an empty list SelectedItem is Nothing, so this line throws. The Catch
                    ' then saves a return URL in Session("Regresar") and sends the user to the
                    ' series selection page.
                    Session("NumSerie1") = DropNumSerie.SelectedItem.Value
                    If DropNumSerie.Items.Count = 2 Then
                        Session("NumSerie2") = "1"
                    Else
                        Session("NumSerie2") = "-1"
                    End If
                End If
                ' CambioSerie opens its own connection and shows or hides the electronic invoicing
                ' control for the selected series.
                CambioSerie()
            Catch
                Session("Regresar") = "/privivan/facturacion/factura_vales/factura_vales.aspx?Opcion=" & Request("Opcion") & "&NumEmpresa=" & Request("NumEmpresa") & "&NumMov=" & Request("NumMov")
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
            Finally
                RsLocal.Close()
            End Try
            ' On the first load the grid has no items, so CreateDataSource returns only its blank
            ' row. EditItemIndex 0 puts that row into edit mode. The CProducto, CCantidad,
            ' CValeInicial and CValeFinal controls used below exist only on an item in edit mode.
            Me.DatosFactura.DataSource = Me.CreateDataSource(False)
            Me.DatosFactura.EditItemIndex = 0
            Me.DatosFactura.DataBind()

            Try
                ' Only Tipo 2 products are loaded here. Their value is "number#Codigo", and
                ' Producto2 keeps the plain number. CPrecioFact is bound to the same table, and
                ' CreateDataSource reads its cells by position (0 number, 2 Tipo, 3 price, 4
                ' FolioVales, 5 IEPS), so that grid's layout must stay in step with this query.
                MiSQL = "Select Producto2 = Producto, Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, IEPSFact, Descripcion, Tipo, PrecioFact, FolioVales " _
                    & "From TProductos Where Producto > 0 and Tipo in (2) Order By Tipo desc, Descripcion"
                AdaptadorDatos.SelectCommand.CommandText = MiSQL
                AdaptadorDatos.Fill(Ds, "TProductos")

                ' The last grid item is always the blank row in edit mode, so Items.Count - 1
                ' addresses the row where new lines are typed.
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()
                Me.CPrecioFact.DataSource = Ds.Tables("TProductos").DefaultView
                Me.CPrecioFact.DataBind()

                ' The keyup hooks call page script functions on every keystroke in the first
                ' voucher, last voucher and quantity boxes. The same three hooks are attached
                ' again each time the edit row is rebuilt.
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeInicial();")
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeFinal"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeFinal();")

                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Attributes.Add("onkeyup", "javascript:CambioCantidad();")
            Catch
            End Try

            'Obtiene el ValeInicial
            Try
                ' The suggested first voucher is the highest NumVale of this product's TipoVale
                ' with estadovale 4 or more, plus one. The product number is the part of the value
                ' before '#'. For example, with value "12#AB" and a maximum of 500 the box shows
                ' 501. When no such voucher exists, isnull gives 0 and the box shows 1.
                MiSQL = "Select isnull(Max(NumVale), 0) as ValeInicial From TVales Where estadovale>=4 and	TipoVale = " & CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString.Split("#"c)(0)
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                RsLocal = CMDLocal.ExecuteReader()
                RsLocal.Read()
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Text = CStr(RsLocal("ValeInicial") + 1)
                RsLocal.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se pudo ver el siguiente vale a facturar&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try

            ' The company's departments are listed, and a "Seleccionar Depto" item with value 0 is
            ' inserted at the top. While that item is selected, RealizarFactura stops a credit
            ' invoice and shows the department controls. A failure here is ignored and the list
            ' stays as it was.
            Try
                'sacar los departamentos de la empresa
                MiSQL = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = " & CNumEmpresa.Text
                AdaptadorDatos.SelectCommand.CommandText = MiSQL
                AdaptadorDatos.Fill(Ds, "TDeptos")

                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = Ds.Tables("TDeptos").DefaultView
                CNumDepto.DataBind()

                Dim ListItem As New System.Web.UI.WebControls.ListItem
                ListItem.Text = "Seleccionar Depto"
                ListItem.Value = "0"
                CNumDepto.Items.Insert(0, ListItem)
            Catch
            End Try

            Try
                ' Tipo 1 products are listed with a value of "number#key#price#IEPS". The price is
                ' built with Str(x,10,2) and the IEPS with Str(x,10,5), so both may carry leading
                ' spaces. RealizarFactura splits this value on '#' and uses index 2 as the price
                ' and index 3 as the IEPS whenever CVales is "2".
                MiSQL = "Select Producto = Str(Producto)+'#'+ClavePemex+'#'+Str(PrecioFact, 10, 2)+'#'+Str(IEPSFact, 10, 5), Descripcion " _
                    & "From TProductos Where Producto > 0 and Tipo = 1 Order By Producto"
                AdaptadorDatos.SelectCommand.CommandText = MiSQL
                AdaptadorDatos.Fill(Ds, "TProducto")
                Me.CProductoX.DataTextField = "Descripcion"
                Me.CProductoX.DataValueField = "Producto"
                Me.CProductoX.DataSource = Ds.Tables("TProducto").DefaultView
                Me.CProductoX.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try

            ' The date validators accept dates from Fechas.FechaFacturacionInicial(-2) up to
            ' today.
            REFechaEmision.ValueToCompare = Fechas.FechaFacturacionInicial(-2)
            REFechaEmision2.ValueToCompare = FormatDateTime(Now(), DateFormat.ShortDate)
        End If

        ' Every request saves a non-empty emission date to session, so the date outlives redirects
        ' to other pages and back.
        If CFechaEmision.Value <> "" Then
            Session("FechaEmision") = CFechaEmision.Value
        End If
        Try
            ' NumSerie1 and NumSerie2 are refreshed from the dropdown on every request, using the
            ' same two-items rule as the first load. With no selection the error is ignored and
            ' the session keeps its old values.
            Session("NumSerie1") = DropNumSerie.SelectedItem.Value
            If DropNumSerie.Items.Count = 2 Then
                Session("NumSerie2") = "1"
            Else
                Session("NumSerie2") = "-1"
            End If
        Catch
        End Try
        Try
            ' The chosen series row is read again on every request. CNumFactura and CNumSerie
            ' become the keys for every row RealizarFactura writes, and CDescripcionSerie names
            ' the invoice text file. On failure the labels keep their previous values.
            MiSQL = "Select NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " _
                & "Where NumSerie = " & Session("NumSerie1")
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
            CNumFactura.Text = CStr(RsLocal("NumFacturaSerie"))
            CNumSerie.Text = CStr(RsLocal("NumSerie"))
            CDescripcionSerie.Text = CStr(RsLocal("Descripcion"))
            RsLocal.Close()
        Catch
        End Try

        ' ValesSeleccionadosANT remembers the product text for which the suggested first voucher
        ' was last worked out. On the first request it is simply set to the current selection.
        If ValesSeleccionadosANT.Text = "" Then
            ValesSeleccionadosANT.Text = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text
        End If

        ' When the user has picked a different product in the edit row, the suggested first
        ' voucher is worked out again for the new product, and the new product text is remembered.
        ' For example, switching from product A to product B replaces A's next number with B's
        ' maximum plus one.
        If ValesSeleccionadosANT.Text.Trim <> CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text.Trim Then
            'Obtiene el ValeInicial
            Try
                MiSQL = "Select isnull(Max(NumVale), 0) as ValeInicial From TVales Where estadovale>=4 and	TipoVale = " & CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString.Split("#"c)(0)
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                RsLocal = CMDLocal.ExecuteReader()
                RsLocal.Read()
                CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Text = CStr(RsLocal("ValeInicial") + 1)
                RsLocal.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se pudo ver el siguiente vale a facturar&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try
            ValesSeleccionadosANT.Text = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text.Trim
        End If

        ' The connection is closed before the IVA lookup, which opens its own connection from the
        ' connection string.
        Conexlocal.Close()
        Conexlocal = Nothing

        ' The IVA rate is taken for the emission date, and a negative result means the lookup
        ' failed. When the breakdown checkbox is cleared, the rate is forced to 0.
        ' CreateDataSource then leaves prices whole and gives each line a TotalIVA of 0.
        CIVA.Text = Facturas.DameIVA(CStr(Application("Conexion")), CDate(CFechaEmision.Value))
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If
        If Not Me.chkDesglosarIVA.Checked Then
            CIVA.Text = "0"
        End If

    End Sub

    ''' <summary>
    ''' The cancel action returns to the company list and passes on the option and the current
    ''' identifier.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' Before invoicing, the comments text and the format text in lblComentariosMetodoPago are both
    ''' split on commas and must give the same number of parts. For example, the format
    ''' "Banco,Cuenta" against the comment "X" gives 2 against 1, so the label turns red and the
    ''' user is alerted instead. Splitting an empty string yields one element, so an empty format
    ''' and empty comments also match.
    ''' </summary>
    Private Sub BtnRealizarFactura_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRealizarFactura.Click
        'Separar los campos de comentarios y numero de elementos
        Dim sComentariosMetodoPago As String = CInfoAdicional.Text
        Dim aComentariosFactura() As String = sComentariosMetodoPago.Split(","c)
        Dim sCamposAComplementar As String = lblComentariosMetodoPago.Text
        Dim aCamposAComplementar() As String = sCamposAComplementar.Split(","c)

        If aComentariosFactura.Length = aCamposAComplementar.Length Then
            Call RealizarFactura()
        Else
            lblComentariosMetodoPago.ForeColor = Drawing.Color.Red
            Dim msgMandar As String = "Complete la informacion en el campo Comentarios, en el formato especificado bajo el mismo campo" _
                & "\n\n" + lblComentariosMetodoPago.Text + _
                ", el formato especificado utiliza " & aCamposAComplementar.Length.ToString & " valores y se han especificado " & _
            aComentariosFactura.Length.ToString
            Mensaje.alert(msgMandar)
        End If
    End Sub
    ''' <summary>
    ''' Makes the whole invoice in a single transaction. Any pending edit row is added first, cash
    ''' or credit is decided, and then each line gets its voucher check, article row, stock update,
    ''' account movement and voucher state change. An optional single comments line and the company
    ''' balance follow, then the FacturaRapida call and the commit. Printing and the redirect to the
    ''' company list run only after the commit.
    ''' </summary>
    Private Sub RealizarFactura()
        Dim ArchivoFac, MsgFactura, DDescripcion As String
        Dim ConexLocal As SqlClient.SqlConnection = Nothing
        Dim CMDLocal As New SqlClient.SqlCommand
        Dim MiSQL, ConexionL As String
        Dim RsLocal As SqlClient.SqlDataReader = Nothing
        Dim Tran As SqlClient.SqlTransaction = Nothing
        Dim SaldoAnterior As Double
        Dim TipoEmpresa As Integer
        Dim TipoDocFacturar As String
        Dim TipoMovFac As String

        MiSQL = ""
        ConexionL = CStr(Application("Conexion"))
        DDescripcion = ""
        Try
            ' A quantity typed in the edit row but never added is added now, so it becomes part of
            ' the invoice. A quantity that is not numeric throws, and the error is ignored.
            If CInt(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) > 0 Then
                AgregarProducto()
            End If
        Catch
        End Try

        ' Every command below runs on CMDLocal bound to this transaction. A rollback in any later
        ' step therefore undoes all the writes made before it.
        Try
            ConexLocal = New SqlClient.SqlConnection(ConexionL)
            ConexLocal.Open()
            Tran = ConexLocal.BeginTransaction
            CMDLocal.Connection = ConexLocal
            CMDLocal.Transaction = Tran
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The IVA rate is read again for the posted emission date, using the same rules as in
        ' Page_Load.
        CIVA.Text = Facturas.DameIVA(CStr(Application("Conexion")), CDate(CFechaEmision.Value))
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If
        If Not Me.chkDesglosarIVA.Checked Then
            CIVA.Text = "0"
        End If

        Try
            ' The balance and company type are read inside the transaction, before any line is
            ' written. The running balance for each movement starts from this Saldo.
            MiSQL = "Select Saldo, TipoEmpresa From TEmpresas Where NumEmpresa = @NumEmpresa"
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            CMDLocal.Parameters.Clear()
            CMDLocal.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
            SaldoAnterior = CDbl(RsLocal("Saldo"))
            TipoEmpresa = CInt(RsLocal("TipoEmpresa"))
            RsLocal.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=916&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try
        ' Cash or credit is decided by comparing the paid amount and the total as text. Equal
        ' gives cash, with movement type 2 and document type 5. For example, "500" against "500"
        ' is cash, while "200" against "500" is credit, with movement type 3 and document type 6.
        If CMonto.Text = CTotal.Text Then
            TipoMovFac = "2"
            MsgFactura = "Contado"
            TipoDocFacturar = "5"
        Else
            ' A credit invoice needs the permission 77 flag, a company of TipoEmpresa 2, and a
            ' selected department. Failing any of these stops with an alert before anything is
            ' written.
            If FactCredito.Text = "0" Then
                Mensaje.alert("Usuario no tiene la Opcion Autorizada: Facturacion Credito")
                Exit Sub
            End If
            If TipoEmpresa <> 2 Then
                Mensaje.alert("No puedes hacer una Factura de Credito si la Empresa no es de Credito")
                Exit Sub
            End If
            TipoDocFacturar = "6"
            TipoMovFac = "3"
            MsgFactura = "Credito"
            ' An empty paid amount is treated as 0, so the whole total goes to credit.
            If CMonto.Text = "" Then CMonto.Text = "0"
            ' The department value "0" belongs to the placeholder item. The comparison converts
            ' the text to a number.
            If Me.CNumDepto.SelectedItem.Value = 0 Then
                Me.CNumDepto.Visible = True
                Me.LNumDepto.Visible = True
                Mensaje.alert("¿La Empresa es de Credito, desea cargar estas ventas a la cuenta de la Empresa, Seleccione un Departamento para Continuar?")
                Exit Sub
            End If
        End If

        ' RealizandoFactura is set to "SI" only once the cash or credit checks have passed.
        Session("RealizandoFactura") = "SI"


        ' For companies whose type label is 3, the chosen payment type and account number are
        ' saved as the company's defaults. The next invoice for that company then preselects them
        ' in Page_Load.
        If CTipoEmpresa.Text = "3" Then
            Try
                MiSQL = "Update TEmpresas Set TipoPagoDefault = " & CTipoPago.SelectedItem.Value.ToString & _
                    ", NumCtaPagoDefault = @NumCtaPago Where NumEmpresa = @NumEmpresa"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim)
                CMDLocal.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                CMDLocal.ExecuteNonQuery()
            Catch ex As Exception
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try
        End If
        Dim Cantidad, Producto, Precio, Importe, Monto As String
        Dim nValeinicial, nValeFinal As Double
        Dim TotalParcial, ImporteDesglosado, IVADesglosado, IEPS As Double
        ' The loop stops one short of the item count because the last item is the blank edit row.
        ' Cells 8 to 14 hold the table columns Producto, Tipo, Importe, IEPSFact, TotalIEPS,
        ' TotalIVA and PrecioReal, in the order CreateDataSource fills them.
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 2
            Cantidad = CType(Me.DatosFactura.Items(Counter).FindControl("LCantidad"), Label).Text
            nValeinicial = CDbl(CType(Me.DatosFactura.Items(Counter).FindControl("LValeInicial"), Label).Text)
            nValeFinal = CDbl(CType(Me.DatosFactura.Items(Counter).FindControl("LValeFinal"), Label).Text)
            Producto = CType(Me.DatosFactura.Items(Counter).FindControl("LProducto"), Label).Text
            ' The price comes from cell 14, which holds the catalogue PrecioFact. The shown price
            ' label is not used, because it may have had IVA removed.
            Precio = Me.DatosFactura.Items(Counter).Cells(14).Text
            Importe = CType(Me.DatosFactura.Items(Counter).FindControl("LImporte"), Label).Text
            Monto = Me.DatosFactura.Items(Counter).Cells(10).Text
            IEPS = CDbl(Me.DatosFactura.Items(Counter).Cells(11).Text)
            ImporteDesglosado = CDbl(Me.DatosFactura.Items(Counter).Cells(12).Text)
            IVADesglosado = CDbl(Me.DatosFactura.Items(Counter).Cells(13).Text)
            Try
                ' The range from first to last voucher must contain at least Cantidad vouchers of
                ' this product in state 3. For example, with the range 101 to 150, Cantidad 50 and
                ' only 48 in state 3, the connection is closed and the user is sent to err 1400
                ' with the range in the query string.
                MiSQL = "Select Count(*) as Cuantos From TVales Where EstadoVale = 3 and TipoVale = " & Me.DatosFactura.Items(Counter).Cells(8).Text & _
                    " and NumVale Between " & nValeinicial.ToString & " and " & nValeFinal.ToString
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                RsLocal = CMDLocal.ExecuteReader()
                RsLocal.Read()
                If CInt(RsLocal("Cuantos")) < CDbl(Cantidad) Then
                    RsLocal.Close()
                    ConexLocal.Close()
                    ConexLocal = Nothing
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=1400&ref=" & Me.DatosFactura.Items(Counter).Cells(8).Text & _
                        "&ref2=" & nValeinicial.ToString & "&ref3=" & nValeFinal.ToString & _
                        "&error=NO SE PUEDE FACTURAR YA QUE NO TODOS LOS VALES QUE SE DESEAN FACTURAR ESTAN EN ALMACEN LISTOS PARA SER FACTURADOS. VERIFIQUE QUE LOS VALES ESTEN CREADOS ó CREELOS EN LA OPCION CREAR VALES LOCALIZADA EN EL MENU PRINCIPAL DE SELVOTO OPERACION, SOBRE EL SUBMENU VALES")
                End If
                RsLocal.Close()
            Catch
            End Try

            ' When comments are not used as the invoice concept, each line adds text to the
            ' description and writes its own TArticulosFactura row.
            If Not ChkComentarios.Checked Then
                ' Tipo 1 lines are worded as litres of the product; all other types just put the
                ' quantity before the name. Each entry shows its price with two decimals.
                If Me.DatosFactura.Items(Counter).Cells(9).Text = "1" Then
                    DDescripcion = DDescripcion & FormatNumber(Cantidad, ) & " Litros de " & Trim(Producto) & " (" & FormatNumber(Precio, 2) & ") "
                Else
                    DDescripcion = DDescripcion & FormatNumber(Cantidad, ) & " " & Trim(Producto) & " (" & FormatNumber(Precio, 2) & ") "
                End If
                Try
                    ' CVales "2" means the last line built was a voucher line. The article row is
                    ' then written as the fuel product chosen in CProductoX instead of the voucher
                    ' product, with the quantity and taxes worked out from the line amount.
                    If CVales.Text = "2" Then
                        Dim NumProd() As String = Split(CProductoX.SelectedItem.Value.ToString, "#")
                        ' For example, with Monto 1000, price 20, IEPS 0.5 and IVA 16, the
                        ' quantity is 50 and the total IEPS is 25. The IVA is (1000 - 25) / 1.16 *
                        ' 0.16, which is about 134.48.
                        Cantidad = Monto / NumProd(2)
                        Producto = CProductoX.SelectedItem.Text
                        Precio = NumProd(2)
                        IEPS = NumProd(3)
                        ' When the chosen product's IEPS is 0, ImporteDesglosado keeps the value
                        ' read from cell 12 of the grid.
                        If IEPS > 0 Then
                            ImporteDesglosado = CDbl(Cantidad) * IEPS
                        End If
                        IVADesglosado = (CDbl(Monto) - ImporteDesglosado) / (1 + CDbl(CIVA.Text) / 100) * (CDbl(CIVA.Text) / 100)
                    End If
                    ' Volume, price, amount and the tax figures are written into the SQL text. The
                    ' invoice number, series and description go in as parameters.
                    MiSQL = "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " _
                        & "Values (@NumFactura, @NumSerie," & Cantidad & ",@Descripcion," _
                        & Precio & "," & Monto & ", " & IEPS.ToString & ", " & ImporteDesglosado.ToString & ", " & IVADesglosado.ToString & ")"
                    CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                    CMDLocal.CommandText = MiSQL
                    CMDLocal.Parameters.Clear()
                    CMDLocal.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                    CMDLocal.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                    CMDLocal.Parameters.AddWithValue("@Descripcion", Trim(Producto))
                    CMDLocal.ExecuteNonQuery()
                Catch Ex As Exception
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=131&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
                End Try
            End If

            ' Only Tipo 2 lines change the catalogue. Disponibles goes down and FolioVales goes up
            ' by the line quantity, so the next voucher line starts from the new folio. Tipo 0
            ' builds empty SQL, which is skipped, and other types skip the block entirely.
            If Me.DatosFactura.Items(Counter).Cells(9).Text = "0" Or Me.DatosFactura.Items(Counter).Cells(9).Text = "2" Then
                If Me.DatosFactura.Items(Counter).Cells(9).Text = "2" Then
                    MiSQL = "Update TProductos Set Disponibles = Disponibles - " & CType(Me.DatosFactura.Items(Counter).FindControl("LCantidad"), Label).Text & _
                            ", FolioVales = FolioVales + " & CType(Me.DatosFactura.Items(Counter).FindControl("LCantidad"), Label).Text & _
                            " Where Producto = " & Me.DatosFactura.Items(Counter).Cells(8).Text
                Else
                    MiSQL = ""
                End If

                Try
                    If MiSQL <> "" Then
                        CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                        CMDLocal.CommandText = MiSQL
                        CMDLocal.ExecuteNonQuery()
                    End If
                Catch
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=914&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
                End Try
            End If

            ' TotalParcial keeps the balance before this line. On credit each line amount is taken
            ' off the running balance. For example, with a balance of 1000 and lines of 200 and
            ' 300, the movements show 1000 to 800 and then 800 to 500. On cash both values stay
            ' equal.
            TotalParcial = SaldoAnterior
            ' Here the amounts are compared as numbers, whereas the cash or credit choice above
            ' compared them as text.
            If CDbl(CMonto.Text) < CDbl(CTotal.Text) Then
                SaldoAnterior = SaldoAnterior - CDbl(Monto)
            End If

            Try
                ' One movement row is written for each line. It carries dispatcher 0, the selected
                ' department, the cash or credit movement type, the server date and the text
                ' "Venta Mostrador" with Contado or Credito. FormatNumber adds thousands
                ' separators, which the Replace removes before the price goes into the SQL text.
                MiSQL = "Insert Into TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, NumDepto, TipoMov, Fecha, Descripcion, SaldoAnt, Saldo, " _
                    & "Monto, Producto, Volumen, Precio, NumFactura, NumSerie, IEPS) Values(" _
                    & "@NumEs," _
                    & "@NumEmpresa,0," _
                    & "@NumUsuario," _
                    & CNumDepto.SelectedItem.Value & "," _
                    & TipoMovFac & "," _
                    & "GetDate(),'Venta Mostrador " & MsgFactura & "'," _
                    & TotalParcial.ToString & "," _
                    & SaldoAnterior.ToString & "," _
                    & Monto & "," _
                    & Me.DatosFactura.Items(Counter).Cells(8).Text & "," _
                    & Cantidad & ", " _
                    & Replace(FormatNumber(Precio, 2), ",", "") & ", " _
                    & "@NumFactura," _
                    & "@NumSerie, " _
                    & IEPS.ToString & ")"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                CMDLocal.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                CMDLocal.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                CMDLocal.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                CMDLocal.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                CMDLocal.ExecuteNonQuery()
            Catch Ex As Exception
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=917&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try

            Try
                ' Vouchers in the range move to state 4 with this invoice, series and the transit
                ' date. The next-voucher queries count only state 4 and above, so these vouchers
                ' now move the suggested start forward.
                MiSQL = "Update TVales Set NumFactura = @NumFactura" & _
                    ", NumSerie = @NumSerie" & _
                    ", EstadoVale = 4 , FechaTransito = GetDate() Where NumVale Between " & nValeinicial.ToString & " and " & nValeFinal.ToString & _
                    " and TipoVale = " & Me.DatosFactura.Items(Counter).Cells(8).Text

                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                CMDLocal.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                CMDLocal.ExecuteNonQuery()
            Catch Ex As Exception
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=917&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try
        Next

        ' In comments mode a single article row is written instead of one per line. Its
        ' description is the comments text, its amount is the total, and its IVA is taken out of
        ' the total. For example, a total of 1160 at 16 gives 160. The comments box is cleared, so
        ' the same text is not passed again as InfoAdicional.
        If ChkComentarios.Checked Then
            DDescripcion = CInfoAdicional.Text
            CInfoAdicional.Text = ""
            Try
                ' The IVA figure is worked out in .NET and written into the SQL text, while the
                ' total goes in as a parameter.
                MiSQL = "Insert Into TArticulosFactura (NumFactura, NumSerie, Descripcion, Monto, TotalIVA) " _
                      & "Values (@NumFactura, @NumSerie,@Descripcion," _
                      & "@Total, " & (CDbl(CTotal.Text) / (1 + CIVA.Text / 100) * (CIVA.Text / 100)).ToString & ")"
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                CMDLocal.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                CMDLocal.Parameters.AddWithValue("@Descripcion", DDescripcion)
                CMDLocal.Parameters.AddWithValue("@Total", CTotal.Text)
                CMDLocal.ExecuteNonQuery()
            Catch ex As Exception
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=131&ref=Comentarios es el Concepto de la Factura&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try
        End If

        'Mientras el Monto sea menor al total de la venta
        If CDbl(CMonto.Text) < CDbl(CTotal.Text) Then
            ' The balance left after the last line's movement becomes the company's new Saldo.
            MiSQL = "Update TEmpresas Set Saldo = " & SaldoAnterior.ToString & " Where NumEmpresa = @NumEmpresa"
            Try
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                CMDLocal.Parameters.Clear()
                CMDLocal.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                CMDLocal.ExecuteNonQuery()
            Catch Ex As Exception
                Tran.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=915&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try
        End If
        Try
            ' DateFormat dmy makes SQL Server read the emission date text as day, month, year. The
            ' payment type and document type are written into the text, and both descriptions are
            ' cut to 255 characters before being passed.
            MiSQL = "Set DateFormat dmy Exec FacturaRapida @NumEs,@NumEmpresa,@NumUsuario,@FechaEmision," & _
                "@NumSerie,@NumFactura,@Total," & _
                "@Monto,@Descripcion," & CTipoPago.SelectedItem.Value & ",@InfoAdicional," & TipoDocFacturar & ", " & _
                "@FolioInicial, @FolioFinal"

            ' When the account field is visible and holds at least 4 characters, the same batch
            ' also stores it on the new TFacturas row, found by invoice number and series.
            If Me.txtNumCtaPago.Visible = True And Me.txtNumCtaPago.Text.Trim.Length >= 4 Then
                MiSQL = MiSQL & " Update TFacturas Set NumCtaPago = @NumCtaPago" & _
                    " Where NumFactura = @NumFactura and NumSerie = @NumSerie"
            End If

            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            CMDLocal.Parameters.Clear()
            CMDLocal.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            CMDLocal.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            CMDLocal.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            CMDLocal.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            CMDLocal.Parameters.AddWithValue("@Total", CTotal.Text)
            CMDLocal.Parameters.AddWithValue("@Monto", CMonto.Text)
            CMDLocal.Parameters.AddWithValue("@FolioInicial", CFolioInicial.Text)
            CMDLocal.Parameters.AddWithValue("@FolioFinal", CFolioFinal.Text)
            CMDLocal.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            CMDLocal.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value)
            CMDLocal.Parameters.AddWithValue("@Descripcion", Left(DDescripcion, 255))
            CMDLocal.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))
            CMDLocal.Parameters.AddWithValue("@NumCtaPago", Me.txtNumCtaPago.Text.Trim)
            CMDLocal.ExecuteNonQuery()
        Catch
            Tran.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se Pudo Insertar la Factura Rapida&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Try
            ' The commit happens only after every step above has succeeded, since each failure
            ' rolls back and redirects first.
            Tran.Commit()
        Catch
            Tran.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=502&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try
        ArchivoFac = ""
        Dim NombreArchivoFacturaElectronica As String = ""
        ' The PDF folder name is the emission year followed by the month padded to two digits. For
        ' example, month 3 gives the suffix 03.
        Dim CarpetaEnFE_PDF As String = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString, CDate(CFechaEmision.Value).Month.ToString.PadLeft(2, "0"c))
        ' A printer destination of 2 asks ImprimirFactura to send email. A destination of 3 clears
        ' the file name passed to the company list.
        Dim tipoImpresoraDestinoFacturas As Integer = controlFacturacionElectronica.DameValor
        Dim EnviarCorreo As Boolean
        If tipoImpresoraDestinoFacturas = 2 Then
            EnviarCorreo = True
        Else
            EnviarCorreo = False
        End If
        ' ImprimirFactura returns "0" or "1" for the two error redirects. Any other result is
        ' written to the series text file, and its prefix decides the file name passed on. "00"
        ' means the rest of the text is the name. "01" means the name is "MENSAJE " followed by
        ' the rest. Text starting with "MENSAJE" is passed as it is.
        Dim msgFacElec As String = Facturas.ImprimirFactura(ConexionL, CInt(CNumFactura.Text), CInt(CNumSerie.Text), _
                    CDbl(CIVA.Text), CDate(CFechaEmision.Value), True, CStr(Application("BD_FEC")), EnviarCorreo, False)
        Try
            Select Case msgFacElec
                Case "0"
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=911&ref=en el select case&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
                Case Else
                    ' The text file lives in the FolderFacturas folder and is named "F" followed
                    ' by the trimmed series description and ".txt".
                    ArchivoFac = Server.MapPath(Application("FolderFacturas") & "F" & Trim(CDescripcionSerie.Text) & ".txt")
                    If Left(msgFacElec, 2) = "00" Then
                        NombreArchivoFacturaElectronica = Right(msgFacElec, msgFacElec.Length - 2)
                    End If
                    If Left(msgFacElec, 2) = "01" Then
                        NombreArchivoFacturaElectronica = "MENSAJE " & Right(msgFacElec, msgFacElec.Length - 2)
                    End If
                    If Left(msgFacElec, 7) = "MENSAJE" Then NombreArchivoFacturaElectronica = msgFacElec
                    Facturas.GenerarArchivoFactura(ArchivoFac, Trim(CDescripcionSerie.Text), msgFacElec, Request.ServerVariables("REMOTE_ADDR"))
            End Select
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=911&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try
        If tipoImpresoraDestinoFacturas = 3 Then
            NombreArchivoFacturaElectronica = ""
        End If

        ConexLocal.Close()
        ConexLocal = Nothing

        ' The user returns to the company list with option 9 and the folder and file name of the
        ' electronic invoice, together with the identifier and adaptador values.
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & CarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & NombreArchivoFacturaElectronica & _
                          "&opcion=9" & "&idenvalidar=" & idenvalidar.Value & "&adaptador=" & adaptador.Value)
    End Sub

    ''' <summary>
    ''' Clearing both series values makes Page_Load treat the series as unchosen when the user comes
    ''' back from the selection page. The return URL carries only the company number.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnCambiarSerie.Click
        Session("NumSerie1") = ""
        Session("NumSerie2") = ""
        Session("Regresar") = "/privivan/facturacion/factura_vales/factura_vales.aspx?NumEmpresa=" & Request("NumEmpresa")
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table from what was posted, because bound rows come back only as labels
    ''' and cells. Rows with ChkEliminar checked are dropped, CTotal and CMonto are summed again,
    ''' and CVales and NotIn are updated. Unless Eliminar is set, a new line is worked out from the
    ''' edit row. A blank row is always added last, so callers can put it into edit mode.
    ''' </summary>
    Function CreateDataSource(ByVal Eliminar As Boolean) As ICollection
        CTotal.Text = "0"
        Dim Tabla As New DataTable()
        CVales.Text = "0,1,2,3"
        Tabla.Columns.Add(New DataColumn("Cantidad", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Descripcion", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("PrecioFact", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("ImporteDesglosado", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Producto", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Tipo", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Importe", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("IEPSFact", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("TotalIEPS", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("TotalIVA", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("PrecioReal", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("ValeInicial", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("ValeFinal", GetType(System.String)))
        Dim View As DataView
        Dim Fila As DataRow

        Dim Producto, ProductoSeleccionado, Tipo, FolioActual As Integer
        Dim Cantidad, PrecioFact, ImporteTotal, IEPS, TotalIEPS, PrecioReal, TotalIVA As Double
        Dim ProductoAgregar As String
        Dim ValeInicial, ValeFinal As Double

        'Llenar con lo que Se Eligio
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 2
            ' The Fila indexes 4 to 10 must line up with the grid's cells 8 to 14, because
            ' RealizarFactura and the totals loops read those cells by position.
            If Not CType(Me.DatosFactura.Items(Counter).FindControl("ChkEliminar"), CheckBox).Checked Then
                Fila = Tabla.NewRow
                Fila(0) = CType(Me.DatosFactura.Items(Counter).FindControl("LCantidad"), Label).Text
                Fila(1) = CType(Me.DatosFactura.Items(Counter).FindControl("LProducto"), Label).Text
                Fila(2) = CType(Me.DatosFactura.Items(Counter).FindControl("LPrecioFact"), Label).Text
                Fila(3) = CType(Me.DatosFactura.Items(Counter).FindControl("LImporte"), Label).Text
                Fila(4) = Me.DatosFactura.Items(Counter).Cells(8).Text
                Fila(5) = Me.DatosFactura.Items(Counter).Cells(9).Text
                Fila(6) = Me.DatosFactura.Items(Counter).Cells(10).Text
                Fila(7) = Me.DatosFactura.Items(Counter).Cells(11).Text
                Fila(8) = Me.DatosFactura.Items(Counter).Cells(12).Text
                Fila(9) = Me.DatosFactura.Items(Counter).Cells(13).Text
                Fila(10) = Me.DatosFactura.Items(Counter).Cells(14).Text
                Fila(11) = CType(Me.DatosFactura.Items(Counter).FindControl("LValeInicial"), Label).Text
                Fila(12) = CType(Me.DatosFactura.Items(Counter).FindControl("LValeFinal"), Label).Text

                ' CVales ends up reflecting only the type of the last kept row.
                Tabla.Rows.Add(Fila)
                'Viendo La Generacion del Siguiente Vale
                If Me.DatosFactura.Items(Counter).Cells(9).Text = "2" Then
                    'Producto es de Vales
                    CVales.Text = "2"
                Else
                    CVales.Text = "0,1,3"
                End If
                ' The total is the running sum of the line amounts in cell 10, and the paid amount
                ' is reset to the full total each time the grid is rebuilt.
                CTotal.Text = CDbl(CTotal.Text) + CDbl(Me.DatosFactura.Items(Counter).Cells(10).Text)
                CMonto.Text = CTotal.Text
            Else
                'Si es eliminado el producto del GRID
                NotIn.Text = Replace(NotIn.Text, "'" & CType(Me.DatosFactura.Items(Counter).FindControl("LProducto"), Label).Text & "',", "")
                ' NotIn holds quoted product names separated by commas. This replace and the one
                ' before remove a deleted name whether or not a comma follows it. For example,
                ' deleting B from "'A','B'" finds no "'B'," but does remove ",'B'", leaving "'A'".
                NotIn.Text = Replace(NotIn.Text, ",'" & CType(Me.DatosFactura.Items(Counter).FindControl("LProducto"), Label).Text & "'", "")
            End If
        Next

        'Deseas Agregar un producto
        Fila = Tabla.NewRow
        ' A new line is worked out only when the grid has items, which includes the edit row, and
        ' only when not deleting.
        If Me.DatosFactura.Items.Count > 0 And Not Eliminar Then
            ProductoAgregar = ""
            Dim NumProd() As String
            ' The product number is the part of the value before '#'.
            NumProd = Split(Trim(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString), "#")
            ProductoSeleccionado = CInt(NumProd(0))
            ' The chosen product is looked up in CPrecioFact by number, and the last match wins.
            ' With no match, Tipo and the prices stay 0, so the Tipo 0 branch gives an amount of
            ' 0.
            For Counter2 As Integer = 0 To Me.CPrecioFact.Items.Count - 1
                If CDbl(Me.CPrecioFact.Items(Counter2).Cells(0).Text) = ProductoSeleccionado Then
                    Tipo = CInt(Me.CPrecioFact.Items(Counter2).Cells(2).Text)
                    PrecioReal = CDbl(Me.CPrecioFact.Items(Counter2).Cells(3).Text)
                    PrecioFact = CDbl(Me.CPrecioFact.Items(Counter2).Cells(3).Text)
                    Producto = CInt(Me.CPrecioFact.Items(Counter2).Cells(0).Text)
                    FolioActual = CInt(Me.CPrecioFact.Items(Counter2).Cells(4).Text)
                    IEPS = CDbl(Me.CPrecioFact.Items(Counter2).Cells(5).Text)
                End If
            Next
            ' For Tipo 1 the entered figure is money, and the quantity is that amount divided by
            ' the price, rounded to two decimals. For example, 500 at 20.50 gives 24.39 with an
            ' amount of 500.
            If Tipo = 1 Then
                Cantidad = FormatNumber(CDbl(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) / PrecioReal, 2)
                ImporteTotal = CDbl(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text)
                ProductoAgregar = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text
                CVales.Text = "0,1,3"
                CProductoX.Visible = False
                LProductoX.Visible = False
            ElseIf Tipo = 0 Or Tipo = 3 Then
                ' For Tipo 0 and Tipo 3 the entered figure is a unit count, and the amount is that
                ' count times the price.
                Cantidad = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text
                ImporteTotal = CDbl(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) * PrecioReal
                ProductoAgregar = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text
                CVales.Text = "0,1,3"
                CProductoX.Visible = False
                LProductoX.Visible = False
            ElseIf Tipo = 2 Then
                ' For Tipo 2 the entered figure is a voucher count. The description gets the
                ' voucher range, and the folios run from FolioActual to FolioActual + Cantidad -
                ' 1. For example, folio 300 and 20 vouchers give 300 to 319.
                Cantidad = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text
                ValeInicial = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Text
                ValeFinal = CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeFinal"), TextBox).Text
                ImporteTotal = CDbl(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) * PrecioReal
                ProductoAgregar = Trim(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text) & " (" & ValeInicial.ToString & "-" & ValeFinal.ToString & ")"
                CFolioInicial.Text = FolioActual.ToString
                CFolioFinal.Text = (FolioActual + Cantidad - 1).ToString
                CVales.Text = "2"
                ' When Matematicas.Entero returns False for the count, the user is alerted, Agrego
                ' becomes "0" and the code jumps to the blank row, so no line is added. The folio
                ' labels set above keep their new values.
                If Matematicas.Entero(CDec(Cantidad)) = False Then
                    Mensaje.alert("Cantidad incorrecta de vales, el monto no coincide con una cantidad de vales")
                    Agrego.Text = "0"
                    GoTo FilaVacia
                Else
                    CProductoX.Visible = True
                    LProductoX.Visible = True

                End If
            End If
            ' The new line's amount is added to the total, and the paid amount follows it.
            CTotal.Text = CDbl(CTotal.Text) + ImporteTotal
            CMonto.Text = CTotal.Text
            ' The new product's text goes onto the NotIn list, with a comma added first when the
            ' list already has entries.
            If NotIn.Text <> "" Then NotIn.Text = NotIn.Text & ","
            NotIn.Text = NotIn.Text & "'" & CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Text & "'"
            ' The IEPS is a per-unit amount, so its total is quantity times IEPS.
            If IEPS > 0 Then
                TotalIEPS = Cantidad * IEPS
            End If
            ' The shown unit price takes IVA out of the price net of IEPS and then adds the IEPS
            ' back. For example, price 20, IEPS 0.5 and IVA 16 give 19.5 / 1.16 + 0.5, which is
            ' about 17.31. With IVA 0 the price is unchanged.
            PrecioReal = (PrecioReal - IEPS) / (1 + (CDbl(CIVA.Text) / 100)) + IEPS
            ' For 10 units at that price the amount is 200 and the total IEPS is 5. TotalIVA is
            ' 195 / 1.16 * 0.16, about 26.90, and the shown amount on the next lines is 195 / 1.16
            ' + 5, about 173.10.
            TotalIVA = ((ImporteTotal - TotalIEPS) / (1 + (CDbl(CIVA.Text) / 100))) * (CDbl(CIVA.Text) / 100)
            Fila(0) = Cantidad
            Fila(1) = ProductoAgregar
            Fila(2) = FormatCurrency(PrecioReal, 4)
            Fila(3) = FormatCurrency(((ImporteTotal - TotalIEPS) / (1 + (CDbl(CIVA.Text) / 100))) + TotalIEPS)
            Fila(4) = Producto
            Fila(5) = Tipo
            Fila(6) = ImporteTotal
            Fila(7) = IEPS
            Fila(8) = TotalIEPS
            Fila(9) = TotalIVA
            Fila(10) = PrecioFact
            Fila(11) = ValeInicial
            Fila(12) = ValeFinal

            ' Agrego "1" tells AgregarProducto that a row was added, so the edit index moves down
            ' by one.
            Tabla.Rows.Add(Fila)
            Agrego.Text = "1"
        End If
' Every path, including the rejected voucher count, ends by adding the blank row that becomes the
' edit row.
FilaVacia:
        Fila = Tabla.NewRow
        Fila(0) = ""
        Fila(1) = ""
        Fila(2) = ""
        Fila(3) = ""
        Fila(4) = ""
        Fila(5) = ""
        Fila(6) = ""
        Fila(7) = ""
        Fila(8) = ""
        Fila(9) = ""
        Fila(10) = ""
        Fila(11) = ""
        Fila(12) = ""
        Tabla.Rows.Add(Fila)
        View = New DataView(Tabla)
        ' When only the blank row is left, NotIn is reset to one fixed quoted value instead of
        ' being left empty.
        If View.Count = 1 Then NotIn.Text = "'ROSALBA'"
        CreateDataSource = View
    End Function

    ''' <summary>
    ''' Rebuilds the table after the IVA checkbox changes. It ignores ChkEliminar, adds no new line
    ''' and has no voucher range columns. Page_Load runs before the change event and has already set
    ''' CIVA to the date's rate or to 0, so the IVA is worked out again from that value. The price
    ''' and shown amount are copied unchanged.
    ''' </summary>
    Function CreateDataSourceIVA() As ICollection
        CTotal.Text = "0"
        Dim Tabla As New DataTable()
        CVales.Text = "0,1,2,3"
        Tabla.Columns.Add(New DataColumn("Cantidad", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Descripcion", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("PrecioFact", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("ImporteDesglosado", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Producto", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Tipo", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("Importe", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("IEPSFact", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("TotalIEPS", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("TotalIVA", GetType(System.String)))
        Tabla.Columns.Add(New DataColumn("PrecioReal", GetType(System.String)))
        Dim View As DataView
        Dim Fila As DataRow

        'Llenar con lo que Se Eligio
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 2
            Fila = Tabla.NewRow
            Fila(0) = CType(Me.DatosFactura.Items(Counter).FindControl("LCantidad"), Label).Text
            Fila(1) = CType(Me.DatosFactura.Items(Counter).FindControl("LProducto"), Label).Text
            Fila(2) = CType(Me.DatosFactura.Items(Counter).FindControl("LPrecioFact"), Label).Text
            Fila(3) = CType(Me.DatosFactura.Items(Counter).FindControl("LImporte"), Label).Text
            Fila(4) = Me.DatosFactura.Items(Counter).Cells(8).Text
            Fila(5) = Me.DatosFactura.Items(Counter).Cells(9).Text
            Fila(6) = Me.DatosFactura.Items(Counter).Cells(10).Text
            Fila(7) = Me.DatosFactura.Items(Counter).Cells(11).Text
            Fila(8) = Me.DatosFactura.Items(Counter).Cells(12).Text
            ' With the breakdown on, TotalIEPS becomes quantity times IEPS and TotalIVA is taken
            ' from the amount net of IEPS. With it off, both become "0", which drops IVA from the
            ' totals shown on the page.
            If Me.chkDesglosarIVA.Checked Then
                Fila(8) = Fila(0) * Fila(7)
                Fila(9) = ((Fila(6) - Fila(8)) / (1 + (CDbl(CIVA.Text) / 100))) * (CDbl(CIVA.Text) / 100)
            Else
                Fila(8) = "0"
                Fila(9) = "0"
            End If
            Fila(10) = Me.DatosFactura.Items(Counter).Cells(14).Text

            Tabla.Rows.Add(Fila)
            ' The total and paid amount are summed again here just as in CreateDataSource.
            CTotal.Text = CDbl(CTotal.Text) + CDbl(Me.DatosFactura.Items(Counter).Cells(10).Text)
            CMonto.Text = CTotal.Text
        Next

        Fila = Tabla.NewRow
        Fila(0) = ""
        Fila(1) = ""
        Fila(2) = ""
        Fila(3) = ""
        Fila(4) = ""
        Fila(5) = ""
        Fila(6) = ""
        Fila(7) = ""
        Fila(8) = ""
        Fila(9) = ""
        Fila(10) = ""
        Tabla.Rows.Add(Fila)
        View = New DataView(Tabla)
        ' As in CreateDataSource, a grid that holds only the blank row resets NotIn to one fixed
        ' quoted value.
        If View.Count = 1 Then NotIn.Text = "'ROSALBA'"
        CreateDataSourceIVA = View
    End Function

    ''' <summary>
    ''' Any command raised from a grid item adds the product typed in the edit row.
    ''' </summary>
    Private Sub DatosFactura_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFactura.ItemCommand
        'Se Agrega un Producto
        AgregarProducto()
    End Sub

    ''' <summary>
    ''' Removes the checked rows and rebinds the grid with the blank row in edit mode. It then works
    ''' out the totals again, reloads the product list for the new edit row and suggests its first
    ''' voucher again.
    ''' </summary>
    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click
        Dim Conexlocal As SqlClient.SqlConnection = Nothing
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
        Dim CMDLocal As New SqlClient.SqlCommand
        Dim Ds As New DataSet
        Dim RsLocal As SqlClient.SqlDataReader = Nothing
        Dim MiSQL As String = ""
        Dim ConexionL As String = CStr(Application("Conexion"))

        Try
            Conexlocal = New SqlClient.SqlConnection(ConexionL)
            Conexlocal.Open()
            CMDLocal.Connection = Conexlocal
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The checked rows are counted before rebinding, because the new edit index depends on the
        ' old item count.
        Dim Eliminados As Integer = 0
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 2
            If CType(Me.DatosFactura.Items(Counter).FindControl("ChkEliminar"), CheckBox).Checked Then
                Eliminados = Eliminados + 1
            End If
        Next
        Me.DatosFactura.DataSource = Me.CreateDataSource(True)
        ' Items still holds the old rows here. For example, 3 lines plus the blank row, with 1
        ' deleted, gives index 4 - 1 - 1 = 2, which is the new blank row.
        Me.DatosFactura.EditItemIndex = Me.DatosFactura.Items.Count - 1 - Eliminados
        Me.DatosFactura.DataBind()
        Dim TotalSub, TotalIVA As Double
        ' The blank row's empty cells throw on CDbl, and the error is ignored. The Finally still
        ' updates the subtotal, IVA and total labels each time. The subtotal is the amounts minus
        ' the IVA.
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 1
            Try
                TotalSub = TotalSub + CDbl(Me.DatosFactura.Items(Counter).Cells(10).Text)
                TotalIVA = TotalIVA + CDbl(Me.DatosFactura.Items(Counter).Cells(13).Text)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency(TotalSub - TotalIVA)
                LTotal.Text = FormatCurrency(TotalSub)
                LIVA.Text = FormatCurrency(TotalIVA)
            End Try
        Next
        Try
            ' After each rebuild the edit row's dropdown is refilled with Tipo 2 products only,
            ' leaving out the description 'xxx'. The keyup hooks are attached again because the
            ' controls are new.
            MiSQL = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in ('xxx') and Tipo = 2 Order By Tipo desc, Descripcion"
            AdaptadorDatos = New SqlClient.SqlDataAdapter(MiSQL, Conexlocal)
            AdaptadorDatos.Fill(Ds, "TProductos")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()

            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeInicial();")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeFinal"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeFinal();")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Attributes.Add("onkeyup", "javascript:CambioCantidad();")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=56&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        'Obtiene el ValeInicial
        Try
            ' The suggested first voucher is worked out again from the product now selected in the
            ' new edit row.
            MiSQL = "Select isnull(Max(NumVale), 0) as ValeInicial From TVales Where Estadovale>=4 and	TipoVale = " & CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString.Split("#"c)(0)
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Text = CStr(RsLocal("ValeInicial") + 1)
            RsLocal.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Conexlocal.Close()
        Conexlocal = Nothing
    End Sub

    ''' <summary>
    ''' Adds the edit row as a new line. It runs a stock query for the product at this station, then
    ''' rebuilds the grid through CreateDataSource. The edit index is chosen from the Agrego flag,
    ''' the totals are summed again, the product list is refilled and the first voucher suggestion
    ''' is set again.
    ''' </summary>
    Protected Sub AgregarProducto()
        Dim ConexionL As String = CStr(Application("Conexion"))
        Dim CMDLocal As New SqlClient.SqlCommand
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
        Dim Conexlocal As SqlClient.SqlConnection = Nothing
        Dim Ds As New DataSet
        Dim RsLocal As SqlClient.SqlDataReader = Nothing
        Dim MiSQL As String = ""

        Dim Producto() As String
        ' The product number is taken from the edit row before the connection opens. A missing
        ' selection throws here, outside any Try.
        Producto = Split(CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString, "#")
        Dim NumProducto As Integer = CInt(Producto(0))

        Try
            Conexlocal = New SqlClient.SqlConnection(ConexionL)
            Conexlocal.Open()
            CMDLocal.Connection = Conexlocal
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verifica que el producto exista
        Try
            ' The stock row is read for exhibitor 1 at this station, and the reader is then closed
            ' without any value being taken from it.
            MiSQL = "Select Existencia From TExistenciasProductos Where Producto = " & NumProducto.ToString & " and NumExhibidorProductos = 1 " _
                & " and NumEs = @NumEs"
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            CMDLocal.Parameters.Clear()
            CMDLocal.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
        Catch

        Finally
            RsLocal.Close()
        End Try

        ' The edit index uses the old item count. For example, 2 lines plus the blank row make 3
        ' items. After an add there are 4 rows, so index 3 is the blank row; without an add there
        ' are 3 rows and index 2.
        Me.DatosFactura.DataSource = Me.CreateDataSource(False)
        If Me.Agrego.Text = "1" Then
            Me.DatosFactura.EditItemIndex = Me.DatosFactura.Items.Count
        Else
            Me.DatosFactura.EditItemIndex = Me.DatosFactura.Items.Count - 1
        End If
        Me.DatosFactura.DataBind()

        ' Same totals loop as after deletion. The blank row's empty cells are skipped through the
        ' ignored error.
        Dim TotalSub, TotalIVA As Double
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 1
            Try
                TotalSub = TotalSub + CDbl(Me.DatosFactura.Items(Counter).Cells(10).Text)
                TotalIVA = TotalIVA + CDbl(Me.DatosFactura.Items(Counter).Cells(13).Text)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency(TotalSub - TotalIVA)
                LTotal.Text = FormatCurrency(TotalSub)
                LIVA.Text = FormatCurrency(TotalIVA)
            End Try
        Next

        Try
            MiSQL = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in ('xxx') and Tipo = 2 Order By Tipo desc, Descripcion"
            AdaptadorDatos = New SqlClient.SqlDataAdapter(MiSQL, Conexlocal)
            AdaptadorDatos.Fill(Ds, "TProductos")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()

            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeInicial();")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeFinal"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeFinal();")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Attributes.Add("onkeyup", "javascript:CambioCantidad();")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=56&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        'Obtiene el ValeInicial
        Try
            MiSQL = "Select isnull(Max(NumVale), 0) as ValeInicial From TVales Where estadovale>=4 and	TipoVale = " & CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString.Split("#"c)(0)
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Text = CStr(RsLocal("ValeInicial") + 1)
            RsLocal.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Conexlocal.Close()
        Conexlocal = Nothing
    End Sub

    ''' <summary>
    ''' Rebinds the grid with the IVA worked out again for the new checkbox state. The edit index is
    ''' left as it was, and the totals, the edit row's product list and the first voucher suggestion
    ''' are refreshed.
    ''' </summary>
    Private Sub chkDesglosarIVA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDesglosarIVA.CheckedChanged
        Dim Conexlocal As SqlClient.SqlConnection = Nothing
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
        Dim CMDLocal As New SqlClient.SqlCommand
        Dim Ds As New DataSet
        Dim RsLocal As SqlClient.SqlDataReader = Nothing
        Dim MiSQL As String = ""
        Dim ConexionL As String = CStr(Application("Conexion"))

        ' CIVA already holds the rate for this state, since Page_Load ran before this event.
        Me.DatosFactura.DataSource = Me.CreateDataSourceIVA()
        Me.DatosFactura.DataBind()

        Dim TotalSub, TotalIVA As Double
        ' The subtotal, IVA and total labels are summed again from cells 10 and 13.
        For Counter As Integer = 0 To Me.DatosFactura.Items.Count - 1
            Try
                TotalSub = TotalSub + CDbl(Me.DatosFactura.Items(Counter).Cells(10).Text)
                TotalIVA = TotalIVA + CDbl(Me.DatosFactura.Items(Counter).Cells(13).Text)
            Catch
            Finally
                LSubtotal.Text = FormatCurrency(TotalSub - TotalIVA)
                LTotal.Text = FormatCurrency(TotalSub)
                LIVA.Text = FormatCurrency(TotalIVA)
            End Try
        Next

        Try
            Conexlocal = New SqlClient.SqlConnection(ConexionL)
            Conexlocal.Open()
            CMDLocal.Connection = Conexlocal
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            MiSQL = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+Codigo, Descripcion From TProductos Where Producto > 0 and Descripcion not in ('xxx') and Tipo = 2 Order By Tipo desc, Descripcion"
            AdaptadorDatos = New SqlClient.SqlDataAdapter(MiSQL, Conexlocal)
            AdaptadorDatos.Fill(Ds, "TProductos")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataTextField = "Descripcion"
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataValueField = "Producto"
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataSource = Ds.Tables("TProductos").DefaultView
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).DataBind()

            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeInicial();")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeFinal"), TextBox).Attributes.Add("onkeyup", "javascript:CambioValeFinal();")
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Attributes.Add("onkeyup", "javascript:CambioCantidad();")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=56&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try
        'Obtiene el ValeInicial
        Try
            MiSQL = "Select isnull(Max(NumVale), 0) as ValeInicial From TVales Where estadovale>=4 and	TipoVale = " & CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString.Split("#"c)(0)
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
            CType(Me.DatosFactura.Items(Me.DatosFactura.Items.Count - 1).FindControl("CValeInicial"), TextBox).Text = CStr(RsLocal("ValeInicial") + 1)
            RsLocal.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try
        Conexlocal.Close()
        Conexlocal = Nothing
    End Sub

    Protected Sub DropNumSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DropNumSerie.SelectedIndexChanged
        CambioSerie()
    End Sub
    ''' <summary>
    ''' Reads SerieElectronica for the selected series and sets up the electronic invoicing
    ''' controls. Errors are ignored, and the connection is always closed.
    ''' </summary>
    Protected Sub CambioSerie()
        Dim ConexLocal As SqlClient.SqlConnection = Nothing
        Dim CMDLocal As New SqlClient.SqlCommand
        Dim MiSQL As String = ""
        Dim ConexionL As String = CStr(Application("Conexion"))
        Dim RsLocal As SqlClient.SqlDataReader = Nothing

        Try
            ConexLocal = New SqlClient.SqlConnection(ConexionL)
            ConexLocal.Open()
            CMDLocal.Connection = ConexLocal
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The selected series value goes straight into the SQL text. With no selection, the
            ' error is caught and the controls stay as they were.
            MiSQL = "Select SerieElectronica From TSeriesFact Where NumSerie = " & DropNumSerie.SelectedItem.Value.ToString
            CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            CMDLocal.CommandText = MiSQL
            RsLocal = CMDLocal.ExecuteReader()
            RsLocal.Read()
            ' An electronic series shows the electronic control and hides the date field. It also
            ' forces today's date into both the session and the field, so RealizarFactura uses
            ' today. A non-electronic series hides the control but leaves the date field's
            ' visibility unchanged.
            If RsLocal("SerieElectronica") = 1 Then
                controlFacturacionElectronica.Visible = True
                CFechaEmision.Visible = False
                LFechaEmision.Visible = False
                Session("FechaEmision") = FormatDateTime(Now(), DateFormat.ShortDate)
                CFechaEmision.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            Else
                controlFacturacionElectronica.Visible = False
            End If
            RsLocal.Close()
        Catch ex As Exception

        Finally
            ' Finally closes the connection whether or not the query succeeded.
            ConexLocal.Close()
        End Try
    End Sub

    Protected Sub CTipoPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CTipoPago.SelectedIndexChanged
        CambioTipoPago()
    End Sub
    ''' <summary>
    ''' Shows or hides the account number field for the selected payment type. For non-cash types it
    ''' also loads that type's comment format, which BtnRealizarFactura_Click counts against the
    ''' comments.
    ''' </summary>
    Protected Sub CambioTipoPago()
        Dim sTipoPago As String = CTipoPago.SelectedItem.Text.Trim.ToUpper
        ' The payment text is trimmed and upper-cased, so any casing of "Efectivo" hides the
        ' account field and clears it. The field is then invisible, so RealizarFactura skips the
        ' NumCtaPago update. The comment format label keeps its previous text.
        If sTipoPago = "EFECTIVO" Then
            lblNumCtaPago.Visible = False
            txtNumCtaPago.Visible = False
            txtNumCtaPago.Text = ""
        Else
            lblNumCtaPago.Visible = True
            txtNumCtaPago.Visible = True
            Dim ConexLocal As SqlClient.SqlConnection = Nothing
            Dim CMDLocal As New SqlClient.SqlCommand
            Dim MiSQL As String = ""
            Dim ConexionL As String = CStr(Application("Conexion"))
            Dim RsLocal As SqlClient.SqlDataReader = Nothing

            Try
                ConexLocal = New SqlClient.SqlConnection(ConexionL)
                ConexLocal.Open()
                CMDLocal.Connection = ConexLocal
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' The format text comes from TTPago.Comentarios for the selected payment type,
                ' matched by value.
                MiSQL = "Select Comentarios From TTPago Where Tipopago = " & CTipoPago.SelectedItem.Value.ToString()
                CMDLocal.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                CMDLocal.CommandText = MiSQL
                RsLocal = CMDLocal.ExecuteReader()
                ' The label is replaced only when a row exists. Otherwise the previous format
                ' stays in place, along with its part count.
                If RsLocal.Read() = True Then
                    lblComentariosMetodoPago.Text = RsLocal("Comentarios").ToString.Trim
                End If
            Catch ex As Exception

            End Try
            ConexLocal.Close()
        End If
    End Sub

End Class
