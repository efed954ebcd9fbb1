Option Strict Off
Imports System.Web.UI.WebControls

Partial Class facturacion_factura_mensual_factura_mensual_realizar
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request: it sets up the session identifiers, checks the user's permission, and
    ''' opens one connection that the rest of the method uses. On the first load only, it fills the
    ''' company, payment type, series, product price, IVA and grid. On every request, including
    ''' postbacks, it then refreshes the station number, the series session values and the invoice
    ''' number for the chosen series.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TotalFacturaMensual As Double
        Dim TotalFacturaIVA As Double
        Try
            ' The identifier is rebuilt from the client address and the posted idenvalidar2 value.
            ' It is kept in session and copied into the idenvalidar control, so the Cancel and
            ' finish redirects can pass it on in their query strings.
            Session.Item("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            ' Any failure while building the identifier sends the user to the configured error
            ' page. The exception text is passed through QuitarCambioDeLinea before it goes into
            ' the URL.
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' adaptador is a copy of IDSession. Later queries use it as @Identificador to find
            ' this workstation's row in TEstacionesTrabajo, both for its series and for its NumEs.
            Session.Item("adaptador") = Session.Item("IDSession")
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim ClassSelvoto As New privivan.ClassSelvoto()
        ' Permiso returns a status code. Only 1 lets the page go on with the user's nickname and
        ' number filled in. Any value other than the four handled here falls through with nothing
        ' done, and the labels stay empty.
        Select Case ClassSelvoto.Permiso(Application.Item("Conexion"), Session.Item("idenvalidar"), 79) 'Facturacion
            Case 0 'error con la BD
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' The four session messages are read by the shared operation page that the redirect
            ' goes to with mensaje=1. All four are set, so that no message from an earlier page
            ' shows through.
            Case -1 'sin privilegios
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Factura Mensual"
                Session.Item("mensaje3") = "Opcion: Facturacion Rapida"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'tiene privilegios
                LUsuario.Text = ClassSelvoto.SobreNombre
                ' CNumUsuario is later written as NumUsuario in TMovs and passed to FacturaRapida,
                ' so this is the only place the invoicing user is decided.
                CNumUsuario.Text = ClassSelvoto.NumUsuario
            Case 2 'user suspendido
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Session.Item("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' One connection serves every query in this method and is closed at its end.
        ' RealizarFactura and AgregarProducto open their own connections instead of reusing this
        ' one.
        Dim MiConexion As SqlClient.SqlConnection = Nothing
        Dim MiComando As New SqlClient.SqlCommand
        Dim ds As DataSet
        Dim da As SqlClient.SqlDataAdapter
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim StrSQL As String = ""
        Dim CadenaConexion As String = Application.Item("Conexion")
        Try
            MiConexion = New SqlClient.SqlConnection(CadenaConexion)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        'Si es la primera vez que se carga la pagina ****************************************************
        If Not Page.IsPostBack Then
            ' Clears the double-submit guard on a fresh load. BtnRealizarFactura_Click only
            ' invoices while this value is not "SI".
            Session.Item("RealizandoFactura") = "NO"
            da = Nothing
            ds = New DataSet
            CInfoAdicional.Text = "Factura Mensual"

            'Se da de alta el RFC Generico y se carga la empresa
            Try
                ' The stored procedure runs before the select. The select then reads the TEmpresas
                ' row with the fixed RFC literal and takes its first row as the company being
                ' invoiced.
                StrSQL = "AltaRFCPublicoGeneral"
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = StrSQL
                MiComando.ExecuteNonQuery()
                ' Direccion is built in SQL by joining the trimmed street, the trimmed colonia,
                ' the city and the state description looked up from TEstados.
                StrSQL = "Select NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where RFC = 'XAXX010101000'"
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = StrSQL
                dr = MiComando.ExecuteReader()
                dr.Read()
                ' CNumEmpresa is the key that RealizarFactura later uses to read Saldo and to
                ' write TMovs and the invoice.
                CNumEmpresa.Text = dr.Item("NumEmpresa")
                LRazonSocial.Text = dr.Item("RazonSocial")
                LSiglas.Text = dr.Item("Siglas")
                LRFC.Text = dr.Item("RFC")
                LDireccion.Text = dr.Item("Direccion")
                ' With Option Strict Off, a missing session value compares equal to "", so the
                ' first visit uses today's short date. On a first load the date read from
                ' FechaFinal further down replaces this value anyway.
                If Session.Item("FechaEmision") = "" Then
                    CFechaEmision.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                Else
                    CFechaEmision.Value = Session.Item("FechaEmision")
                End If
            Catch
                ' On failure the company number shown so far is passed as ref, and
                ' QuitarCambioDeLinea also receives the SQL text.
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=160&ref=" + CNumEmpresa.Text + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
            Finally
                If dr IsNot Nothing Then dr.Close()
            End Try


            'Se carga el tipo de pago
            Try
                StrSQL = "Select TipoPago, Descripcion=LTrim(RTrim(Descripcion)) From TTPago "
                ' A DataAdapter fills the table here, unlike the readers used elsewhere, so the
                ' payment types stay in the DataSet for binding.
                da = New SqlClient.SqlDataAdapter(StrSQL, MiConexion)
                da.Fill(ds, "TTPago")
                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = ds.Tables.Item("TTPago").DefaultView
                CTipoPago.DataBind()
                ' The entry whose text is exactly "Efectivo" becomes the default. If there is
                ' none, IndexOf gives -1 and the list keeps no selection.
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByText("Efectivo"))
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=68&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
            End Try

            'Se carga la serie
            Try 'Consulta la serie que posee la estacion de trabajo
                ' Lists the series referenced by either NumSerie1 or NumSerie2 of this
                ' workstation, leaving out non-positive numbers. SQL Server STR right-aligns the
                ' invoice number to ten characters, so the description ends in padded digits.
                StrSQL = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact " & _
                         "Where " & vbTab & "(NumSerie = (Select NumSerie1 From TEstacionesTrabajo Where Identificador = @Identificador) or " & _
                         "NumSerie = (Select NumSerie2 From TEstacionesTrabajo Where Identificador = @Identificador)) and " & _
                         "NumSerie > 0 "
                ' Clearing is needed because MiComando is reused, and it still holds parameters
                ' from any earlier step.
                MiComando.Parameters.Clear()
                MiComando.Parameters.AddWithValue("@Identificador", Convert.ToString(Session.Item("adaptador")))
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = StrSQL
                dr = MiComando.ExecuteReader()
                DropNumSerie.DataTextField = "Descripcion"
                DropNumSerie.DataValueField = "NumSerie"
                DropNumSerie.DataSource = dr
                DropNumSerie.DataBind()
                ' A numeric series already in session, for example one returned from
                ' selecciona_serie, is reselected. Otherwise the first listed series is stored.
                ' NumSerie2 becomes "1" when exactly two series are listed and "-1" in every other
                ' case.
                If IsNumeric(Session.Item("NumSerie1")) Then
                    DropNumSerie.SelectedIndex = (DropNumSerie.Items.IndexOf(DropNumSerie.Items.FindByValue(Session.Item("NumSerie1"))))
                Else
                    ' When the workstation has no series, SelectedItem is Nothing and this throws.
                    ' The Catch then closes the connection and sends the user to pick a series.
                    Session.Item("NumSerie1") = DropNumSerie.SelectedItem.Value
                    If DropNumSerie.Items.Count = 2 Then
                        Session.Item("NumSerie2") = "1"
                    Else
                        Session.Item("NumSerie2") = "-1"
                    End If
                End If
            Catch
                MiConexion.Close()
                ' Regresar stores the full current URL, including the Producto, Cantidad and date
                ' query values. This lets the series page send the user back to the same monthly
                ' invoice.
                Session.Item("Regresar") = Request.RawUrl
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
            Finally
                dr.Close()
            End Try

            Try
                ' Producto, Cantidad, FechaInicial and FechaFinal come from the request. Cantidad
                ' is a money amount, and CreateDataSource divides it by the unit price to get
                ' litres.
                CProducto.Text = Request("Producto")
                CCantidad.Text = Request("Cantidad")

                lblFechaInicial.Text = Request("FechaInicial")
                lblFechaFinal.Text = Request("FechaFinal")

                ' When the final bound falls exactly at midnight, it opens the next day, so the
                ' emission date is moved one day back. Any other time keeps the same calendar day.
                If FormatDateTime(CDate(lblFechaFinal.Text), DateFormat.ShortTime) = "00:00" Then
                    CFechaEmision.Value = FormatDateTime(DateAdd(DateInterval.Day, -1, CDate(lblFechaFinal.Text)), DateFormat.ShortDate)
                Else
                    CFechaEmision.Value = FormatDateTime(CDate(lblFechaFinal.Text), DateFormat.ShortDate)
                End If

                ' Loads the billing price, per-unit IEPS and description of the product.
                ' CreateDataSource reads these back from the controls to build the grid row.
                StrSQL = "Select PrecioFact, IEPSFact, Descripcion From TProductos Where Producto = @Producto"
                MiComando.Parameters.Clear()
                MiComando.Parameters.AddWithValue("@Producto", CProducto.Text)
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = StrSQL
                dr = MiComando.ExecuteReader()
                dr.Read()
                CPrecioFact.Text = dr.Item("PrecioFact")
                CIEPSFact.Text = dr.Item("IEPSFact")
                CProductoDescripcion.Text = dr.Item("Descripcion")
                dr.Close()
            Catch ex As Exception
                MiConexion.Close()
                ' ex.Message is used here instead of Err.Description. The ref text tells the error
                ' page that the product price could not be obtained.
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=No se pudo obtener el precio del producto&error=" + privivan.Codificar.QuitarCambioDeLinea(ex.Message, StrSQL))
            End Try

            ' DameIVA returns the IVA percentage in effect for the emission date, and a negative
            ' value means it failed. The percentage is kept as text in CIVA and parsed again by
            ' every tax calculation.
            CIVA.Text = privivan.Facturas.DameIVA(Application.Item("Conexion"), CFechaEmision.Value)
            If CInt(CIVA.Text) < 0 Then
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
            End If


            'Mostrar el articulo en el datagrid


            DatosFactura.DataSource = CreateDataSource()
            ' Binding produces two rows: the product line, and the empty adder row returned by
            ' CreateDataSource.
            DatosFactura.DataBind()

            ' Cell 7 holds the importe with IVA and cell 10 holds the IVA, because each grid cell
            ' sits one position after its table column. The trailing empty row makes the numeric
            ' conversion fail, the empty Catch swallows that, and Finally still writes the labels.
            ' For example, 1000 and 134.48 give subtotal 865.52, IVA 134.48 and total 1000.
            For X = 0 To DatosFactura.Items.Count - 1 'Calcula la suma de las cantidades
                Try
                    TotalFacturaMensual += DatosFactura.Items(X).Cells(7).Text
                    TotalFacturaIVA += DatosFactura.Items(X).Cells(10).Text
                Catch
                Finally
                    LSubtotal.Text = FormatCurrency(TotalFacturaMensual - TotalFacturaIVA)
                    LTotal.Text = FormatCurrency(TotalFacturaMensual)
                    LIVA.Text = FormatCurrency(TotalFacturaIVA)
                End Try
            Next


            ' These set the bounds that the two validators compare the emission date against. The
            ' upper bound is always today's short date.
            REFechaEmision.ValueToCompare = privivan.Fechas.FechaFacturacionInicial(-2)
            REFechaEmision2.ValueToCompare = FormatDateTime(Now(), DateFormat.ShortDate)

        End If
        ' Saving the date on every request keeps session in step with the posted value. It is the
        ' value the first-load branch reuses.
        If CFechaEmision.Value <> "" Then Session.Item("FechaEmision") = CFechaEmision.Value

        Try
            ' Failures here are silently ignored, so CNumEs keeps whatever value it already had.
            ' That value is later written to TMovs and passed to FacturaRapida.
            StrSQL = "Set DateFormat DMY " & _
                     "Select NumEs From TEstacionesTrabajo " & _
                     "Where Identificador = @Identificador"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@Identificador", Convert.ToString(Session.Item("adaptador")))
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = StrSQL
            dr = MiComando.ExecuteReader()
            dr.Read()
            CNumEs.Text = dr.Item("NumEs")
            dr.Close()
        Catch
        End Try


        Try 'Llena la serie con la que se va a hacer la factura
            ' This runs on postbacks too, so the series chosen in the dropdown always replaces the
            ' session value. The NumSerie2 rule matches the first-load rule: "1" only for exactly
            ' two series.
            Session.Item("NumSerie1") = DropNumSerie.SelectedItem.Value

            If DropNumSerie.Items.Count = 2 Then
                Session.Item("NumSerie2") = "1"
            Else
                Session.Item("NumSerie2") = "-1"
            End If
        Catch
        End Try

        Try
            ' Reads the current NumFacturaSerie of the chosen series into CNumFactura.
            ' RealizarFactura uses it as the invoice number for every insert and for printing.
            ' Errors are swallowed, which leaves the earlier values in place.
            StrSQL = "Select NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " & _
                     "Where NumSerie = @NumSerie"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumSerie", Convert.ToString(Session.Item("NumSerie1")))
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = StrSQL
            dr = MiComando.ExecuteReader()
            dr.Read()
            CNumFactura.Text = dr.Item("NumFacturaSerie")
            CNumSerie.Text = dr.Item("NumSerie")
            CDescripcionSerie.Text = dr.Item("Descripcion")
            dr.Close()
        Catch
        End Try

        MiConexion.Close()
        MiConexion = Nothing
    End Sub
    ''' <summary>
    ''' Returns to the company invoice list, forwarding the request's opcion and the identifier.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") + "&idenvalidar=" & idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' Blocks a second invoice in the same session. After RealizarFactura has set the flag to "SI",
    ''' another click only redirects to the list with opcion 4.
    ''' </summary>
    Private Sub BtnRealizarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFactura.Click
        If Session.Item("RealizandoFactura") <> "SI" Then
            RealizarFactura()
        Else
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=4" + _
                              "&idenvalidar=" & idenvalidar.Value & _
                              "&adaptador=" & adaptador.Value)
        End If
    End Sub

    ''' <summary>
    ''' Everything from the article lines to FacturaMensualMarcar runs in one transaction on a new
    ''' connection. A failing step rolls back and redirects. Printing and stamping happen only after
    ''' the commit, and the method always ends by redirecting to the list.
    ''' </summary>
    Private Sub RealizarFactura()
        'Toda la información necesaria para hacer la factura
        Dim MiConexion As SqlClient.SqlConnection = Nothing

        Dim DescripcionProducto As String

        Dim MontoArticulo As String
        Dim PrecioArticulo As String
        Dim PrecioFacturaArticulo As String

        Dim SaldoAnterior As Double
        Dim SaldoEmpresa As Double
        Dim Cantidad As String
        Dim CondicionPago As String
        Dim TipoEmpresa As Integer
        Dim TipoPago As String

        Dim IEPS As Double
        Dim TotalIEPS As Double
        Dim TotalIVA As Double
        Dim MiTransaccion As SqlClient.SqlTransaction = Nothing
        Dim DataReader As SqlClient.SqlDataReader = Nothing
        Dim MiComando As New SqlClient.SqlCommand
        Dim StrSQL As String = ""
        Dim CadenaConexion As String = Application.Item("Conexion")

        Dim DescripcionFactura As String
        Dim CarpetaEnFE_PDF As String

        ' Every description starts with the billed period, and each non-comment line is appended
        ' after it.
        DescripcionFactura = "Periodo " + lblFechaInicial.Text + " - " + lblFechaFinal.Text + ". "

        Try
            'Si el renglon de productos ya cuenta con una cantidad mayor a cero el producto se agrega automaticamente al precionar realizar factura
            If CInt(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CCantidad"), TextBox).Text) > 0 Then
                ' If the last grid row already holds a quantity above zero, it is added before
                ' invoicing. When that row has no quantity text, the conversion fails and the
                ' empty Catch skips it.
                AgregarProducto()
            End If
        Catch
        End Try

        Try
            MiConexion = New SqlClient.SqlConnection(CadenaConexion)
            MiConexion.Open()
            ' Every command below is tied to this transaction, so a rollback undoes all the
            ' inserts together.
            MiTransaccion = MiConexion.BeginTransaction
            MiComando.Connection = MiConexion
            MiComando.Transaction = MiTransaccion
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' IVA is fetched again for the emission date, because the user may have changed that date
        ' since the page was first loaded.
        CIVA.Text = privivan.Facturas.DameIVA(Application.Item("Conexion"), CFechaEmision.Value)
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" +
                              privivan.Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If

        'Obtiene Saldo de la empresa QUE, POR SER PUBLICO NO TIENE
        Try
            ' Saldo is written unchanged as the Saldo of each movement. SaldoAnterior is never
            ' assigned, so it keeps its default 0 and is written as SaldoAnt. TipoEmpresa is read
            ' but not used afterwards.
            StrSQL = "Select Saldo, TipoEmpresa From TEmpresas Where NumEmpresa = @NumEmpresa"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = StrSQL
            DataReader = MiComando.ExecuteReader
            DataReader.Read()
            SaldoEmpresa = DataReader.Item("Saldo")
            TipoEmpresa = DataReader.Item("TipoEmpresa")
            DataReader.Close()
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=916&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try


        'Facturas la empresa
        TipoPago = "2"
        ' TipoPago "2" and the "Contado" condition are written only to TMovs. The invoice itself
        ' gets the payment type selected in CTipoPago.
        CondicionPago = "Contado"
        ' The guard is set before any insert, so a later click on the button will not start a
        ' second invoice even if this one fails.
        Session.Item("RealizandoFactura") = "SI" 'Marca como facturando para que el btnCancelar no le haga caso
        ' Goes up to Count - 2 to skip the trailing empty adder row. Cell 11 is PrecioReal, the
        ' full billing price; cell 7 is the importe with IVA; cells 8 to 10 are IEPS, TotalIEPS
        ' and TotalIVA.
        For X = 0 To DatosFactura.Items.Count - 2 'Recorre los productos del DataGrid
            'Obtiene precioArticulo, MontoArticulo, IEPS Y TotalIVA
            Cantidad = CType(DatosFactura.Items(X).FindControl("LCantidad"), Label).Text
            DescripcionProducto = CType(DatosFactura.Items(X).FindControl("LProducto"), Label).Text
            PrecioArticulo = DatosFactura.Items(X).Cells(11).Text
            MontoArticulo = CType(DatosFactura.Items(X).FindControl("LImporte"), Label).Text

            PrecioFacturaArticulo = DatosFactura.Items(X).Cells(7).Text
            IEPS = CDbl(DatosFactura.Items(X).Cells(8).Text)
            TotalIEPS = DatosFactura.Items(X).Cells(9).Text
            TotalIVA = DatosFactura.Items(X).Cells(10).Text

            If ChkComentarios.Checked = False Then
                ' Cell 6 holds Tipo, which CreateDataSource always sets to 1, so lines read "50.00
                ' Litros de" plus the product and its price. For example, 1000 at a price of 20
                ' appends "50.00 Litros de X (20.00)".
                If DatosFactura.Items(X).Cells(6).Text = "1" Then
                    DescripcionFactura = DescripcionFactura + FormatNumber(Cantidad).ToString & " Litros de " & Trim(DescripcionProducto) & " (" & FormatNumber(PrecioArticulo, 2) & ") "
                Else
                    DescripcionFactura = DescripcionFactura + FormatNumber(Cantidad).ToString & " " & Trim(DescripcionProducto) & " (" & FormatNumber(PrecioArticulo, 2) & ") "
                End If
                Try
                    '*********************** inserta Articulos factura ********************
                    StrSQL = "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) Values (" & _
                             "@NumFactura, @NumSerie, @Volumen, @Descripcion, @Precio, @Monto, @IEPS, @TotalIEPS, @TotalIVA)"
                    MiComando.Parameters.Clear()
                    MiComando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                    MiComando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                    MiComando.Parameters.AddWithValue("@Volumen", Cantidad)
                    MiComando.Parameters.AddWithValue("@Descripcion", Trim(DescripcionProducto))
                    MiComando.Parameters.AddWithValue("@Precio", PrecioArticulo)
                    ' Monto is the importe including IVA, not the price; Precio gets the full unit
                    ' price.
                    MiComando.Parameters.AddWithValue("@Monto", PrecioFacturaArticulo)
                    MiComando.Parameters.AddWithValue("@IEPS", IEPS)
                    MiComando.Parameters.AddWithValue("@TotalIEPS", TotalIEPS)
                    MiComando.Parameters.AddWithValue("@TotalIVA", TotalIVA)
                    MiComando.CommandTimeout = Variables.TimeOutCommand
                    MiComando.CommandText = StrSQL
                    MiComando.ExecuteNonQuery()
                Catch
                    'Si se cayo aqui hay problema en el Insert Into TArticulosFactura 
                    MiTransaccion.Rollback()
                    ' A failed article insert rolls back the transaction and then redirects
                    ' without closing the connection.
                    Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=131&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
                End Try
            End If


            '********************** inserta Movimiento **********************

            StrSQL = "Insert Into TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, NumDepto, TipoMov, Fecha, " & _
                     "Descripcion, SaldoAnt, Saldo, Monto, Producto, Volumen, Precio, " & _
                     "NumFactura, NumSerie, IEPS) " & _
                     "Values(@NumEs, @NumEmpresa, 0, @NumUsuario, 0, @TipoMov, GetDate(), @Descripcion, " & _
                     "@SaldoAnt, @Saldo, @Monto, @Producto, @Volumen, @Precio, " & _
                     "@NumFactura, @NumSerie, @IEPS)"
            ' One movement is written per grid line whether or not comments are checked. Its
            ' Monto, Volumen and Precio come from the same cells as the article line.
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            MiComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            MiComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            MiComando.Parameters.AddWithValue("@TipoMov", TipoPago)
            MiComando.Parameters.AddWithValue("@Descripcion", "Venta Mostrador " & CondicionPago)
            MiComando.Parameters.AddWithValue("@SaldoAnt", SaldoAnterior)
            MiComando.Parameters.AddWithValue("@Saldo", SaldoEmpresa)
            MiComando.Parameters.AddWithValue("@Monto", PrecioFacturaArticulo)
            MiComando.Parameters.AddWithValue("@Producto", DatosFactura.Items(X).Cells(5).Text)
            MiComando.Parameters.AddWithValue("@Volumen", Cantidad)
            ' FormatNumber inserts group separators, and removing commas turns a price like
            ' 1,234.50 into 1234.50 before it is stored.
            MiComando.Parameters.AddWithValue("@Precio", Replace(FormatNumber(PrecioArticulo, 2), ",", ""))
            MiComando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            MiComando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            MiComando.Parameters.AddWithValue("@IEPS", IEPS)

            Try
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = StrSQL
                MiComando.ExecuteNonQuery()
            Catch
                MiTransaccion.Rollback()
                MiConexion.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=917&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
            End Try

        Next

        ' With comments checked, the per-line articles were skipped and a single article carries
        ' the CInfoAdicional text. The text is then cleared, so the invoice's InfoAdicional is
        ' sent empty.
        If ChkComentarios.Checked = True Then
            DescripcionFactura = CInfoAdicional.Text
            CInfoAdicional.Text = ""
            Try
                StrSQL = "Insert Into TArticulosFactura (NumFactura, NumSerie, Descripcion, Monto, TotalIVA) Values (" & _
                         "@NumFactura, @NumSerie, @Descripcion, @Monto, @TotalIVA)"
                MiComando.Parameters.Clear()
                MiComando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                MiComando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                MiComando.Parameters.AddWithValue("@Descripcion", DescripcionFactura)
                MiComando.Parameters.AddWithValue("@Monto", CTotal.Text)
                ' The IVA contained in the total is extracted. With CTotal 1160 and IVA 16, this
                ' gives 1160 / 1.16 * 0.16 = 160.
                MiComando.Parameters.AddWithValue("@TotalIVA", (CDbl(CTotal.Text) / (1 + (CDbl(CIVA.Text) / 100))) * (CDbl(CIVA.Text) / 100))
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = StrSQL
                MiComando.ExecuteNonQuery()
            Catch
                MiTransaccion.Rollback()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=131&ref=Comentarios es el Concepto de la Factura&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
            End Try
        End If

        'Factura
        Try
            ' Set DateFormat dmy makes SQL Server read the emission date string as day-month-year.
            ' @Total is passed to both amount positions of FacturaRapida.
            StrSQL = "Set DateFormat dmy Exec FacturaRapida @NumEs, @NumEmpresa, @NumUsuario, @FechaEmision, " & _
                     "@NumSerie, @NumFactura, @Total, @Total, @Descripcion, @TipoPago, @InfoAdicional, 3 , 0, 0"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            MiComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            MiComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            MiComando.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value)
            MiComando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            MiComando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            MiComando.Parameters.AddWithValue("@Total", CTotal.Text)
            ' The description and the additional info are cut to 255 characters, because they grow
            ' with each grid line.
            MiComando.Parameters.AddWithValue("@Descripcion", Left(DescripcionFactura, 255))
            MiComando.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value)
            MiComando.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = StrSQL
            MiComando.ExecuteNonQuery()
        Catch
            MiTransaccion.Rollback()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=No se Pudo Insertar la Factura Rapida&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try

        Try
            ' Runs in the same transaction, so the marking by product, invoice, series and date
            ' range is committed or undone together with the invoice.
            StrSQL = "Set DateFormat dmy " & _
                     "exec dbo.FacturaMensualMarcar @Producto, @NumFactura, @NumSerie, @FechaInicial, @FechaFinal"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@Producto", CProducto.Text)
            MiComando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            MiComando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            MiComando.Parameters.AddWithValue("@FechaInicial", lblFechaInicial.Text)
            MiComando.Parameters.AddWithValue("@FechaFinal", lblFechaFinal.Text)
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = StrSQL
            MiComando.ExecuteNonQuery()
        Catch
            MiTransaccion.Rollback()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=No se Pudieron marcar los movimientos como facturados&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try

        Try
            MiTransaccion.Commit()
        Catch
            MiTransaccion.Rollback()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=502&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try
        Dim NombreArchivoFacturaElectronica As String = ""
        ' The folder name is the year followed by the two-digit month of the emission date, so
        ' month 3 gives the year then "03".
        CarpetaEnFE_PDF = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString, CDate(CFechaEmision.Value).Month.ToString.PadLeft(2, "0"c))


        'IMPRIME FACTURA

        Dim RutaArchivoFacturaMasiva As String
        Dim ValorRetorno As String
        RutaArchivoFacturaMasiva = ""
        ' ImprimirFactura runs after the commit, so a failure here no longer undoes the invoice.
        ' Its string result is examined just below.
        ValorRetorno = privivan.Facturas.ImprimirFactura(CadenaConexion,
                                                         CNumFactura.Text, CNumSerie.Text, CType(CIVA.Text, Double), CFechaEmision.Value, True, Application.Item("BD_FEC"), False, False)

        '************* Revisamos si el Timbrado fue exitoso Factura Electronica ******************
        Try
            ' "0" and "1" are treated as errors. Any other value is the stamping result, and it is
            ' always written to the series file.
            Select Case ValorRetorno
                Case "0"
                    Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
                Case Else
                    'Preguntamos si fue exitoso o no el timbrado
                    RutaArchivoFacturaMasiva = Server.MapPath(Application.Item("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")
                    ' A "00" prefix means the stamping succeeded, and the rest of the string is
                    ' kept as the file name. A "01" or "MENSAJE" prefix is kept as "MENSAJE " plus
                    ' the text after its first two characters. For example, "00ABC" gives "ABC".
                    If Left(ValorRetorno, 2) = "00" Then 'Si el timbrado fue Correcto
                        NombreArchivoFacturaElectronica = Right(ValorRetorno, ValorRetorno.Length - 2) 'Guardamos el Log Timbrado Exitoso
                    End If
                    If Left(ValorRetorno, 2) = "01" Or Left(ValorRetorno, 7) = "MENSAJE" Then 'Sirve Para Mostrar mensajes de alerta
                        NombreArchivoFacturaElectronica = "MENSAJE " & Right(ValorRetorno, ValorRetorno.Length - 2) 'Guardamos el mensaje de Alerta
                    End If
                    privivan.Facturas.GenerarArchivoFactura(RutaArchivoFacturaMasiva, Trim(CDescripcionSerie.Text), ValorRetorno, Request.ServerVariables("REMOTE_ADDR"))
            End Select
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=911&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, RutaArchivoFacturaMasiva))
        End Try
        MiConexion.Close()
        MiConexion = Nothing
        ' The list page receives the year-month folder and the file name or message, with line
        ' breaks removed, along with opcion 4 and both identifiers.
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & CarpetaEnFE_PDF & _
                          "&NombreArchivoFacturaElectronica=" & privivan.Codificar.QuitarCambioDeLinea(NombreArchivoFacturaElectronica, "") & _
                          "&opcion=4" & _
                          "&idenvalidar=" & idenvalidar.Value & _
                          "&adaptador=" & adaptador.Value)
    End Sub
    ''' <summary>
    ''' Clearing both series values makes Page_Load's IsNumeric test fail on return, so the first
    ''' listed series is taken again unless selecciona_serie stores one. Regresar brings the user
    ''' back to this same URL.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        Session.Item("NumSerie1") = ""
        Session.Item("NumSerie2") = ""
        Session.Item("Regresar") = Request.RawUrl
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
    End Sub

    ''' <summary>
    ''' Builds the grid from the product values in the controls: one product row plus an empty adder
    ''' row. It also resets and sets CTotal. The column order here fixes the cell indexes the rest
    ''' of the page reads, with each cell one position after its column.
    ''' </summary>
    Function CreateDataSource() As ICollection
        CTotal.Text = "0"
        Dim Cantidad As Double

        'Representa los datos almacenados en cada renglo del DG
        Dim dt As New DataTable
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


        'Representa cada renglon del DataGrid
        Dim dr As DataRow
        'Cada renglon es un nuevo DataRow
        dr = dt.NewRow()

        Dim descpr As String = ""
        Dim PrecioFacturacionalPublico As Double
        Dim ImporteConIVA As Double
        Dim IEPS As Double
        Dim TotalIEPS As Double
        Dim TotalIVA As Double
        Dim NumProducto As Integer
        Dim TipoProducto As Integer = 1 'Los Tipos de Productos son siempre 1
        Dim PrecioReal As Double

        PrecioFacturacionalPublico = CDbl(CPrecioFact.Text)
        PrecioReal = CDbl(CPrecioFact.Text)
        NumProducto = CInt(CProducto.Text)
        IEPS = CDbl(CIEPSFact.Text)
        ' Cantidad is money divided by the unit price, rounded to two decimals. For example, 1000
        ' at a price of 20 gives 50.00 litres.
        Cantidad = CDbl(FormatNumber(CDbl(CCantidad.Text) / PrecioFacturacionalPublico, 2)) 'Obtiene la cantidad de Litros que se despachan
        ImporteConIVA = CDbl(CCantidad.Text)
        descpr = CProductoDescripcion.Text
        ' CTotal was reset to "0" at the start, so it ends equal to the single importe; in the
        ' example that is 1000.
        CTotal.Text = CDbl(CTotal.Text) + ImporteConIVA

        ' TotalIEPS stays 0 unless IEPS is positive. With IEPS 0.5 and 50 litres it is 25.
        If IEPS > 0 Then 'Si el producto tiene IEPS separa los total sin IEPS
            TotalIEPS = Cantidad * IEPS
        End If
        ' Removes the IEPS, strips the IVA, then adds the IEPS back. With price 20, IEPS 0.5 and
        ' IVA 16, this gives 19.5 / 1.16 + 0.5 = 17.3103.
        PrecioFacturacionalPublico = ((PrecioFacturacionalPublico - IEPS) / (1 + CDbl(CIVA.Text) / 100)) + IEPS
        ' Only the part without IEPS carries IVA. In the example, (1000 - 25) / 1.16 * 0.16 =
        ' 134.4828.
        TotalIVA = ((ImporteConIVA - TotalIEPS) / (1 + CDbl(CIVA.Text) / 100)) * (CDbl(CIVA.Text) / 100)
        'Columnas a utilizar como campos:
        dr(0) = Cantidad
        dr(1) = descpr
        dr(2) = FormatCurrency(PrecioFacturacionalPublico, 4) 'Precio sin iva y sin IEPS
        ' The importe without IVA but still with IEPS. In the example, 840.5172 + 25 = 865.5172,
        ' which together with the IVA adds back up to 1000.
        dr(3) = FormatCurrency(((ImporteConIVA - TotalIEPS) / (1 + CDbl(CIVA.Text) / 100)) + TotalIEPS) 'Precio sin IVA
        dr(4) = NumProducto
        dr(5) = TipoProducto
        dr(6) = ImporteConIVA ' Importe con IVA
        dr(7) = IEPS
        dr(8) = TotalIEPS 'IEPS Total
        dr(9) = TotalIVA 'IVA
        dr(10) = PrecioReal

        'Finalmente, añade el renglon al DataTable
        dt.Rows.Add(dr)
        ' Agrego tells AgregarProducto that a product row was added, and that choice sets which
        ' row it puts into edit mode.
        Agrego.Text = "1" 'Muestra que se agrego un producto al DG

        'Una vez agregados todos los renglones para el DG, le creamos una nueva linea vacia al DG para que sirva de añadidor
        dr = dt.NewRow()

        ' Every column gets an empty string, so the adder row binds without null values.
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

        'Regrasamos la DataTable con el objeto de DataView
        Return New DataView(dt)

    End Function
    ''' <summary>
    ''' Rebuilds the table from the current grid rows, skipping the adder row. It recomputes
    ''' TotalIEPS and TotalIVA with the IVA now in CIVA and sums the importes into CTotal.
    ''' </summary>
    Function CreateDataSourceIVA() As ICollection
        Dim dr As DataRow
        CTotal.Text = "0"

        'Representa los datos almacenados en cada renglo del DG
        Dim dt As New DataTable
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

        For graba = 0 To DatosFactura.Items.Count - 2  'Recorrer todos los renglones del DG para editarlos
            dr = dt.NewRow()

            dr(0) = CType(DatosFactura.Items(graba).FindControl("LCantidad"), Label).Text
            dr(1) = CType(DatosFactura.Items(graba).FindControl("LProducto"), Label).Text
            dr(2) = CType(DatosFactura.Items(graba).FindControl("LPrecioFact"), Label).Text
            dr(3) = CType(DatosFactura.Items(graba).FindControl("LImporte"), Label).Text
            dr(4) = DatosFactura.Items(graba).Cells(5).Text
            dr(5) = DatosFactura.Items(graba).Cells(6).Text
            dr(6) = DatosFactura.Items(graba).Cells(7).Text
            dr(7) = DatosFactura.Items(graba).Cells(8).Text
            dr(8) = DatosFactura.Items(graba).Cells(9).Text
            ' The copied cell value is replaced by quantity times per-unit IEPS. With Option
            ' Strict Off, the strings are multiplied as numbers, so 50 and 0.5 give 25.
            dr(8) = dr(0) * dr(7)
            ' The IVA is taken from the importe without IEPS. For example, 1000 with TotalIEPS 25
            ' at 16% gives 134.48.
            dr(9) = (dr(6) - dr(8)) / (1 + (CDbl(CIVA.Text) / 100)) * (CDbl(CIVA.Text) / 100)
            dr(10) = DatosFactura.Items(graba).Cells(11).Text

            dt.Rows.Add(dr)
            ' The importe cell is added to the running total, starting from the "0" set at the
            ' start of the method.
            CTotal.Text = CDbl(CTotal.Text) + CDbl(DatosFactura.Items(graba).Cells(7).Text)
        Next

        'Una vez agregados todos los renglones para el DG, le creamos una nueva linea vacia al DG para que sirva de añadidor
        dr = dt.NewRow()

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

        'Regrasamos la DataTable con el objeto de DataView
        Return New DataView(dt)

    End Function

    ''' <summary>
    ''' Every grid command, whatever its name, adds the product.
    ''' </summary>
    Private Sub DatosFactura_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFactura.ItemCommand
        AgregarProducto()
    End Sub

    ''' <summary>
    ''' Reads the last row's product dropdown, rebinds the grid from CreateDataSource, chooses the
    ''' edit row and recomputes the totals. It opens its own connection and closes it at the end.
    ''' </summary>
    Protected Sub AgregarProducto()
        Dim MiComando As New SqlClient.SqlCommand
        Dim MiConexion As SqlClient.SqlConnection = Nothing
        Dim CadenaConexion As String = Application.Item("Conexion")

        Dim Precios As Array
        Dim Precio As Integer
        Dim TotalFacturaMensual As Double
        Dim TotalFacturaIVA As Double

        'Separación de la cadena con # para obtener el precio
        Precios = Split(CType(DatosFactura.Items(DatosFactura.Items.Count - 1).FindControl("CProducto"), DropDownList).SelectedItem.Value.ToString, "#")
        ' The selected value holds parts separated by "#". The first part is converted to Integer.
        Precio = Precios(0)

        Try
            MiConexion = New SqlClient.SqlConnection(CadenaConexion)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' If building the rows fails, the connection is closed before the exception is thrown
            ' again to the caller.
            DatosFactura.DataSource = CreateDataSource()
        Catch
            MiConexion.Close()
            Throw
        End Try

        If Agrego.Text = "1" Then
            ' Items still reflects the previous binding here, because DataBind runs afterwards, so
            ' the index points just past or at the old last row.
            DatosFactura.EditItemIndex = DatosFactura.Items.Count
        Else
            DatosFactura.EditItemIndex = DatosFactura.Items.Count - 1
        End If

        DatosFactura.DataBind()

        ' Same totalling as on first load: cells 7 and 10 are added up, and the non-numeric adder
        ' row is skipped by the empty Catch.
        For X = 0 To DatosFactura.Items.Count - 1 'Calcula la suma de las cantidades
            Try
                TotalFacturaMensual += DatosFactura.Items(X).Cells(7).Text
                TotalFacturaIVA += DatosFactura.Items(X).Cells(10).Text
            Catch
            Finally
                LSubtotal.Text = FormatCurrency(TotalFacturaMensual - TotalFacturaIVA)
                LTotal.Text = FormatCurrency(TotalFacturaMensual)
                LIVA.Text = FormatCurrency(TotalFacturaIVA)
            End Try
        Next
        MiConexion.Close()
        MiConexion = Nothing
    End Sub

End Class
