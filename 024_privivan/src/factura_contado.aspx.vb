' Invoices, in one step, a company's sale movements that still carry NumFactura 0 within a date
' and time window, and previews them before doing so. Page_Load runs on every request: it checks
' the session identity, the chosen series, the user's permission and the workstation, and on the
' first request it fills the payment types and the header, with a default window from the
' company's last invoice time up to now. BtnAceptar_Click previews totals and grouped lines.
' BtnRealizarFactura_Click checks the comments format and then calls RealizarFactura, which writes
' the article rows, stamps the movements and runs FacturaContado in one transaction, then prints
' the invoice and redirects. State moves between steps through Session keys and through page
' controls such as CNumFactura, CNumSerie, CNumEs, CIVA and the date and hour fields.
Imports System
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Math
Imports System.Data
Public Partial Class factura_contado
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region "Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' The identity, series, permission, workstation and IVA steps repeat on every postback, while
    ''' payment types, header and validator bounds load only when IsPostBack is false. A
    ''' Response.Redirect(url) ends the response, so each redirect below stops the rest of the
    ''' method.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Try
            ' Session("idenvalidar") is rebuilt from its previous value and the request's
            ' idenvalidar2. It is mirrored into the hidden idenvalidar field so that
            ' BtnCancelar_Click and the final redirect in RealizarFactura can pass it on.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
        End Try
        Try
            ' adaptador is simply a copy of IDSession. It is used below as the Identificador that
            ' looks up the workstation, and it is also sent in the final redirect.
            Session("adaptador") = Session("IDSession")
            Me.adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
        End Try
        'Declaración de Variables 
        Dim CmdPetici As SqlCommand
        Dim ConexionTran As SqlConnection = Nothing
        Dim Comando As String = ""
        Dim ReadDB As SqlDataReader = Nothing
        'Obtiene los Parámetros para realizar la conexión a la Base de Datos 
        Dim strConn As String
        Dim ClaseSelvoto As ClassSelvoto
        'Inicialización de Variables
        CmdPetici = New SqlCommand
        strConn = Application("Conexion")
        'Verifica la variable de sesión que indica el valor de la serie
        If Session("NumSerie1") = "" Then
            ' With no series chosen, the return URL is stored in Session("Regresar") so the
            ' selection page can send the user back with the same NumEmpresa. The redirect then
            ' ends this request.
            Session("Regresar") = "/privivan/facturacion/factura_contado/factura_contado.aspx?opcion=1&NumEmpresa=" & Request("NumEmpresa")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=73")
        End If
        ' The change-series button is shown only when NumSerie2 holds exactly "1".
        If Session("NumSerie2") = "1" Then
            BtnCambiarSerie.Visible = True
        Else
            BtnCambiarSerie.Visible = False
        End If
        ' The company number comes from the query string here, and the header query later
        ' overwrites it with the value stored in the database.
        Me.CNumEmpresa.Text = Request("NumEmpresa")
        'Abre la conexión a la base de datos'
        Try
            ' This connection serves all the reads in Page_Load. It is closed at the end of the
            ' method, or earlier, before the permission redirects.
            ConexionTran = New SqlConnection(strConn)
            ConexionTran.Open()
            CmdPetici.Connection = ConexionTran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
        End Try
        'Validacion de Permisos del Usuario
        ClaseSelvoto = New ClassSelvoto
        'Validacion de Permisos de Alta
        ' Permiso returns 0 for an error, -1 for no privilege, 1 for allowed and 2 for a suspended
        ' user. Any other value falls through without a redirect.
        Select Case ClaseSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 73)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Factura Contado"
                Session("mensaje3") = "Opcion: Facturacion Contado"
                Session("mensaje4") = ""
                ConexionTran.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' Only an allowed user gets the nickname and user number filled in. CNumUsuario is
                ' later sent as @NumUsuario to FacturaContado.
                Me.LUsuario.Text = ClaseSelvoto.SobreNombre
                Me.CNumUsuario.Text = ClaseSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                ConexionTran.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        'Verifica la serie que desea facturar el usuario'
        Comando = "Select " & vbTab & "NumSerie, Descripcion, NumFacturaSerie, SerieElectronica From TSeriesFact " & _
        "Where NumSerie = @NumSerie"
        ' If the series has no row, Read returns False and reading a column throws. The Catch then
        ' sends the user back to series selection instead of showing an error.
        Try
            CmdPetici.CommandTimeout = Variables.TimeOutCommand
            CmdPetici.CommandText = Comando
            CmdPetici.Parameters.Clear()
            CmdPetici.Parameters.AddWithValue("@NumSerie", CDec(Session("NumSerie1")))
            ReadDB = CmdPetici.ExecuteReader
            ReadDB.Read()
            ' CNumFactura takes the series' NumFacturaSerie, and RealizarFactura uses it as the
            ' invoice number. LNumFactura joins description and number, so a description "A" with
            ' number 125 shows "A125".
            CNumFactura.Text = CType(ReadDB("NumFacturaSerie"), String)
            CNumSerie.Text = CType(ReadDB("NumSerie"), String)
            CDescripcionSerie.Text = CType(ReadDB("Descripcion"), String)
            LNumFactura.Text = ReadDB("Descripcion") + ReadDB("NumFacturaSerie").ToString

            'Verifica que sea una serie electronica tmb.
            If ReadDB("SerieElectronica") = 1 Then
                ' For an electronic series the emission date is fixed to today and its input is
                ' hidden. This keeps the date used for IVA and for the printout from being edited.
                controlFacturacionElectronica.Visible = True
                CFechaEmision.Visible = False
                LFechaEmision.Visible = False
                Session("FechaEmision") = FormatDateTime(Now, DateFormat.ShortDate)
                Me.CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
            Else
                controlFacturacionElectronica.Visible = False
            End If

            ReadDB.Close()


        Catch
            Session("Regresar") = "/privivan/facturacion/factura_contado/factura_contado.aspx?opcion=1&NumEmpresa=" & Request("NumEmpresa")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End Try

        'Verifica la estacion de trabajo'
        Try
            ' A failed workstation lookup is swallowed, and CNumEs keeps whatever text it had.
            ' RealizarFactura later converts CNumEs with CDec when it calls FacturaContado.
            Comando = "Select NumEs From TEstacionesTrabajo " & _
           "Where Identificador = @Identificador"
            CmdPetici.CommandTimeout = Variables.TimeOutCommand
            CmdPetici.CommandText = Comando
            CmdPetici.Parameters.Clear()
            CmdPetici.Parameters.AddWithValue("@Identificador", Session("adaptador"))
            ReadDB = CmdPetici.ExecuteReader
            ReadDB.Read()
            CNumEs.Text = CType(ReadDB("NumEs"), String)
            ReadDB.Close()
        Catch
            If ReadDB IsNot Nothing Then ReadDB.Close()
        End Try
        'Carga de los Datos para el Area de Facturacion'
        If Not Page.IsPostBack Then
            ' Cambiar(False) is called only on the first request, so a value the user sets in the
            ' electronic invoicing control survives postbacks. RealizarFactura later reads that
            ' value through DameValor.
            controlFacturacionElectronica.Cambiar(False)

            'Registro de atributos onclick
            BtnRealizarFactura.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")




            Session("RealizandoFactura") = "NO"
            'Carga el tipo de Cliente (Efectivo o Credito)
            Try
                ' Every TTPago row is bound, showing Descripcion with TipoPago as the item value.
                ' That value is later sent as @TipoPago and used to look up Comentarios. Setting
                ' SelectedIndex to 2 needs at least three rows; with fewer it throws, and the
                ' Catch redirects with err=68.
                Comando = "Select * From TTPago "
                CmdPetici.CommandTimeout = Variables.TimeOutCommand
                CmdPetici.CommandText = Comando
                ReadDB = CmdPetici.ExecuteReader
                Me.CTipoPago.DataTextField = "Descripcion"
                Me.CTipoPago.DataValueField = "TipoPago"
                Me.CTipoPago.DataSource = ReadDB
                Me.CTipoPago.DataBind()
                'Selecciona por default la opcion de Facturación: De Crédito
                Me.CTipoPago.SelectedIndex = 2
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=68&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
            Finally
                ' The Finally closes the reader whether binding succeeded or the Catch redirected.
                ReadDB.Close()
            End Try

            'Información cabecera de facturación
            Try
                ' Direccion is built in SQL by joining trimmed address, colony, city and the state
                ' description. Under SQL Server's default null handling, any NULL part makes the
                ' whole value NULL. CType to String then throws, and the Catch redirects with
                ' err=160.
                Comando = "Select" & vbTab & "NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, " & _
                    "Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) " & _
                    "From TEmpresas Where NumEmpresa = @NumEmpresa"
                CmdPetici.CommandTimeout = Variables.TimeOutCommand
                CmdPetici.CommandText = Comando
                CmdPetici.Parameters.Clear()
                CmdPetici.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
                ReadDB = CmdPetici.ExecuteReader
                ReadDB.Read()
                Me.CNumEmpresa.Text = CType(ReadDB("NumEmpresa"), String)
                Me.LRazonSocial.Text = CType(ReadDB("RazonSocial"), String)
                Me.LSiglas.Text = CType(ReadDB("Siglas"), String)
                Me.LRFC.Text = CType(ReadDB("RFC"), String)
                Me.LDireccion.Text = CType(ReadDB("Direccion"), String)
                'Asigna el valor de la Fecha de Facturación: 
                'Se debe Facturar desde la Fecha de la Ultima Facturación hasta la Fecha y Hora Actual
                Me.CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                ' The default window runs from the company's FechaUltFact to today. Its start time
                ' comes from that same value, and its end time is the current time.
                Me.CFechaInicial.Value = FormatDateTime(CDate(ReadDB("FechaUltFact")), DateFormat.ShortDate)
                Me.CFechaFinal.Value = Me.CFechaEmision.Value
                ' The hour is kept as four digits by taking the first two and last two characters
                ' of the short time: "14:30" becomes "1430". Later code rebuilds "14:30" with Left
                ' and Right to form the query bounds.
                Me.CHoraInicial.Text = Left(FormatDateTime(CDate(ReadDB("FechaUltFact")), DateFormat.ShortTime), 2) & Right(FormatDateTime(CDate(ReadDB("FechaUltFact")), DateFormat.ShortTime), 2)
                Me.CHoraFinal.Text = Left(FormatDateTime(Now, DateFormat.ShortTime), 2) & Right(FormatDateTime(Now, DateFormat.ShortTime), 2)
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Me.CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
            Finally
                ReadDB.Close()
            End Try
            'Asigna los rangos de fechas permitidos para la facturación
            REFechaEmision.ValueToCompare = Fechas.FechaFacturacionInicial(-2)
            REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
        End If
        'Obtiene el valor del IVA para la fecha de emisión
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), Me.CFechaEmision.Value)
        If (CType(CIVA.Text, Integer) < 0) Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA"))
        End If

        ' Every path that reaches this point closes the connection that was opened near the start
        ' of the method.
        ConexionTran.Close()
        ConexionTran = Nothing
    End Sub

    ''' <summary>
    ''' Previews the invoice without writing anything. It counts the matching movements, computes
    ''' the totals, binds the grouped lines to DatosFactura and shows PanelFactura. All three
    ''' queries use the same WHERE filter as the writes in RealizarFactura.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        'Declaración de Variables 
        Dim CmdPetici As SqlCommand
        Dim ConexionTran As SqlConnection = Nothing
        Dim Comando As String
        Dim ReadDB As SqlDataReader = Nothing
        'Obtiene los Parámetros para realizar la conexión a la Base de Datos 
        Dim strConn As String
        Dim DataSet As DataSet 'Representa a DataSet
        Dim DataAdapter As SqlDataAdapter = Nothing
        Dim Cantidad As Integer
        'Inicalización de Variables
        CmdPetici = New SqlCommand
        DataSet = New DataSet
        Comando = ""
        strConn = Application("Conexion")
        Cantidad = 0

        'Abre la conexión a la base de datos'
        Try
            ConexionTran = New SqlConnection(strConn)
            ConexionTran.Open()
            CmdPetici.Connection = ConexionTran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
        End Try

        'Verifica que exista algún movimiento para facturar
        Try
            ' Set DateFormat dmy makes SQL Server read the string bounds as day/month/year. The
            ' filter is TipoMov 2, the company, NumFactura 0, a positive product and a positive
            ' NumEs. Between includes both ends, so a movement stamped exactly at the final minute
            ' is counted.
            Comando = "Set DateFormat dmy " &
            "Select Count(*) as Cuantos From TMovs " &
            "WHERE " & vbTab & "TipoMov = 2 AND " &
                    "NumEmpresa = @NumEmpresa AND " &
                    "NumFactura = 0 AND " &
                    "Producto > 0 AND " &
                    "NumEs > 0 AND " &
                    "Fecha Between @FechaInicial AND @FechaFinal"
            CmdPetici.CommandTimeout = Variables.TimeOutCommand
            CmdPetici.CommandText = Comando
            CmdPetici.Parameters.Clear()
            CmdPetici.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
            ' Each bound is the date field, a space and the hour text split back into hh:mm. For
            ' example, CHoraInicial "0730" adds " 07:30".
            CmdPetici.Parameters.AddWithValue("@FechaInicial", Me.CFechaInicial.Value & " " & Left(Me.CHoraInicial.Text, 2) & ":" & Right(Me.CHoraInicial.Text, 2))
            CmdPetici.Parameters.AddWithValue("@FechaFinal", Me.CFechaFinal.Value & " " & Left(Me.CHoraFinal.Text, 2) & ":" & Right(Me.CHoraFinal.Text, 2))
            ReadDB = CmdPetici.ExecuteReader
            ReadDB.Read()
            Cantidad = CType(ReadDB("Cuantos"), Integer)
            ReadDB.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        'Obtiene el Monto Minimo de Facturación'
        'Monto Facturado
        Try
            ' When no movement matches, Sum returns NULL. Dividing that DBNull throws, and the
            ' Catch below reports that nothing was found instead of showing an error page.
            Comando = "Set DateFormat dmy " & _
        " Select Sum(TMovs.Monto) as MontoTotal " & _
        " FROM TMovs INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
        "WHERE " & vbTab & "TMovs.TipoMov = 2 AND " & _
                "TMovs.NumEmpresa = @NumEmpresa AND " & _
                "TMovs.NumFactura = 0 AND " & _
                "TProductos.Producto > 0 AND " & _
                "TMovs.NumEs > 0 AND " & _
                "TMovs.Fecha Between @FechaInicial AND @FechaFinal"
            CmdPetici.CommandTimeout = Variables.TimeOutCommand
            CmdPetici.CommandText = Comando
            CmdPetici.Parameters.Clear()
            CmdPetici.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
            CmdPetici.Parameters.AddWithValue("@FechaInicial", Me.CFechaInicial.Value & " " & Left(Me.CHoraInicial.Text, 2) & ":" & Right(Me.CHoraInicial.Text, 2))
            CmdPetici.Parameters.AddWithValue("@FechaFinal", Me.CFechaFinal.Value & " " & Left(Me.CHoraFinal.Text, 2) & ":" & Right(Me.CHoraFinal.Text, 2))
            ReadDB = CmdPetici.ExecuteReader
            ReadDB.Read()
            ' The subtotal removes IVA from the gross total: a total of 116 with IVA 16 gives 116
            ' / 1.16 = 100. LIVA is then the total minus the subtotal, 16. That line converts the
            ' currency-formatted LSubtotal text back to a number.
            Me.LSubtotal.Text = FormatCurrency(ReadDB("MontoTotal") / (1 + (CType(Me.CIVA.Text, Double)) / 100))
            Me.LTotal.Text = FormatCurrency(ReadDB("MontoTotal"))
            Me.LIVA.Text = FormatCurrency(ReadDB("MontoTotal") - Me.LSubtotal.Text)
            ReadDB.Close()
        Catch
            Mensaje.alert("No se Encontro Ningun Movimiento con estas Fechas")
            PanelFactura.Visible = False
            ' Jumping to L0 skips the detail query and leaves the panel hidden, but still closes
            ' the connection.
            GoTo L0
        End Try

        'Consulta los Datos para la facturación'
        Try
            ' There is one row per product, price and IEPS combination. The displayed Precio is
            ' net of IVA, with CIVA's text written into the SQL and divided by 100.0 so SQL does
            ' decimal division: a price of 23.2 with IVA 16 shows 20. The breakdown columns come
            ' from the database functions, which receive the emission date.
            Comando = "Set DateFormat dmy " & _
                "SELECT " & vbTab & " Volumen = SUM(TMovs.Volumen), Descripcion = TProductos.Descripcion, Precio = TMovs.Precio/(1 + " & _
                      Me.CIVA.Text & "/100.0), " & _
                      "Importe = SUM(TMovs.Monto)," & _
                      "PrecioDesglosado = Round(dbo.MontoSinIVAConIEPS(TMovs.Precio, 1, TMovs.IEPS, @FechaEmision), 2), " & _
                      "ImporteDesglosado = Round(dbo.MontoSinIVAConIEPS(Sum(TMovs.Monto), Sum(TMovs.Volumen), TMovs.IEPS, @FechaEmision), 2), " & _
                      "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, " & _
                      "TotalIVA  = dbo.MontoIVA(Sum(TMovs.Monto), SUM(TMovs.Volumen), TMovs.IEPS, @FechaEmision) " & _
                " FROM TMovs INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
                "WHERE " & vbTab & "TMovs.TipoMov = 2 AND " & _
                        "TMovs.NumEmpresa = @NumEmpresa AND " & _
                        "TMovs.NumFactura = 0 AND " & _
                        "TProductos.Producto > 0 AND " & _
                        "TMovs.NumEs > 0 AND " & _
                        "TMovs.Fecha Between @FechaInicial AND @FechaFinal " & _
                "GROUP BY TProductos.Producto, TMovs.Precio, TMovs.IEPS, TProductos.Descripcion "
            ' The adapter runs on the already open connection. Fill leaves it open, so L0 still
            ' closes it.
            DataAdapter = New SqlDataAdapter(Comando, ConexionTran)
            DataAdapter.SelectCommand.Parameters.AddWithValue("@FechaEmision", Me.CFechaEmision.Value.ToString)
            DataAdapter.SelectCommand.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
            DataAdapter.SelectCommand.Parameters.AddWithValue("@FechaInicial", Me.CFechaInicial.Value & " " & Left(Me.CHoraInicial.Text, 2) & ":" & Right(Me.CHoraInicial.Text, 2))
            DataAdapter.SelectCommand.Parameters.AddWithValue("@FechaFinal", Me.CFechaFinal.Value & " " & Left(Me.CHoraFinal.Text, 2) & ":" & Right(Me.CHoraFinal.Text, 2))
            DataAdapter.Fill(DataSet, "TMovimientos")
            'Asigna los datos al DataGrid DatosFacturacion'
            DatosFactura.DataSource = DataSet.Tables("TMovimientos").DefaultView
            DatosFactura.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + Me.CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        ' The panel becomes visible only after all three queries have succeeded.
        PanelFactura.Visible = True

L0:     ConexionTran.Close()
        ConexionTran = Nothing
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        ' Returns to the company list, carrying the current opcion and the validated identity from
        ' the hidden field.
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & idenvalidar.Value)
    End Sub

    Private Sub BtnRealizarFactura_Click(sender As Object, e As EventArgs) Handles BtnRealizarFactura.Click
        Dim infoadicio() As String = CInfoAdicional.Text.Split(",")
        Dim splitformatocomentar() As String = lblComentariosMetodoPago.Text.Split(",")
        Dim MensajeError As String

        ' Both texts are split on commas, and the counts must match. A format label of
        ' "Banco,Referencia" needs exactly one comma in CInfoAdicional. When the label is empty,
        ' as CambioTipoPago leaves it for cash, Split gives one element, so the comments must
        ' contain no comma.
        If infoadicio.Length = splitformatocomentar.Length Then
            RealizarFactura()
        Else
            lblComentariosMetodoPago.ForeColor = Drawing.Color.Red
            MensajeError = "Complete la informacion en el campo Comentarios, en el formato especificado bajo el mismo campo\n\n" + lblComentariosMetodoPago.Text + ", el formato especificado utiliza " + splitformatocomentar.Length.ToString + " valores y se han especificado " + infoadicio.Length.ToString
            Mensaje.alert(MensajeError)
        End If
    End Sub

    ''' <summary>
    ''' Writes the invoice and then prints it. Grouped lines are read on ConexionDB while the writes
    ''' run on ConexionTran inside Transaccion, because a connection with an open DataReader cannot
    ''' run another command. Article inserts, the stamping of the movements and FacturaContado all
    ''' commit together, and any failure rolls back and redirects. Printing runs after the commit,
    ''' so a printing failure leaves the invoice stored.
    ''' </summary>
    Private Sub RealizarFactura()
        'Declaración de Variables 
        Dim ComandoSelect As SqlCommand
        Dim ComandoUpdate As SqlCommand
        Dim ConexionTran As SqlConnection = Nothing ' Representa la conexión con la BD
        Dim ConexionDB As SqlConnection = Nothing
        Dim Transaccion As SqlTransaction = Nothing
        Dim Comando As String
        'Obtiene los Parámetros para realizar la conexión a la Base de Datos '
        Dim strConn As String
        Dim DataReader As SqlDataReader = Nothing
        Dim MontoFactura As Double 'Monto a facturar
        Dim ArticulosFactura As String = "" 'Concatenación de articulos que intervienen en la factura
        'Inicialización de Variables
        Dim EnviarCorreo As Boolean = False
        DataReader = Nothing
        ComandoSelect = New SqlCommand
        ComandoUpdate = New SqlCommand
        Comando = ""
        MontoFactura = 0
        ' The article text starts with the invoicing period, and each line read below appends its
        ' volume, description and price. The text is cut to 255 characters when passed to
        ' FacturaContado.
        ArticulosFactura = "Factura de Ventas Contado " & _
            "Periodo: " & CFechaInicial.Value & " " & Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2) & _
            " a " & Me.CFechaFinal.Value & " " & Left(Me.CHoraFinal.Text, 2) & ":" & Right(Me.CHoraFinal.Text, 2) & " "
        strConn = Application("Conexion")

        'Abre la conexión a la base de datos'
        Try
            ConexionDB = New SqlConnection(strConn)
            ConexionDB.Open()
            ComandoSelect.Connection = ConexionDB

            ConexionTran = New SqlConnection(strConn)
            ConexionTran.Open()
            Transaccion = ConexionTran.BeginTransaction
            ComandoUpdate.Connection = ConexionTran
            ComandoUpdate.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
        End Try

        ' IVA is fetched again for the emission date at the moment of invoicing. A failure undoes
        ' the still empty transaction before redirecting.
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), Me.CFechaEmision.Value)
        If (CType(CIVA.Text, Integer) < 0) Then
            Transaccion.Rollback()
            ConexionDB.Close()
            ConexionTran.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA"))
        End If

        'Agrega los detalles de la Factura '
        Try
            ' This uses the same grouping as the preview, but Precio here is the gross price with
            ' IVA, and IEPS is also returned for the insert.
            Comando = "Set DateFormat dmy " & _
                "SELECT " & vbTab & " Volumen = SUM(TMovs.Volumen), Descripcion = TProductos.Descripcion, " & _
                      "Precio = TMovs.Precio, IEPS = TMovs.IEPS, Importe = SUM(TMovs.Monto)," & _
                      "ImporteDesglosado = Round(dbo.MontoSinIVAConIEPS(Sum(TMovs.Monto), Sum(TMovs.Volumen), TMovs.IEPS, @FechaEmision), 2), " & _
                      "PrecioDesglosado = Round(dbo.MontoSinIVAConIEPS(TMovs.Precio, 1, TMovs.IEPS, @FechaEmision), 2), " & _
                      "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, " & _
                      "TotalIVA  = dbo.MontoIVA(Sum(TMovs.Monto), SUM(TMovs.Volumen), TMovs.IEPS, @FechaEmision)   " & _
                "FROM TMovs INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
                "WHERE " & vbTab & "TMovs.TipoMov = 2 AND " & _
                        "TMovs.NumEmpresa = @NumEmpresa AND " & _
                        "TMovs.NumFactura = 0 AND " & _
                        "TProductos.Producto > 0 AND " & _
                        "TMovs.NumEs > 0 AND " & _
                        "TMovs.Fecha Between @FechaInicial AND @FechaFinal " & _
                "GROUP BY TProductos.Producto, TMovs.Precio, TMovs.IEPS, TProductos.Descripcion, TMovs.IEPS"
            ComandoSelect.CommandTimeout = Variables.TimeOutCommand
            ComandoSelect.CommandText = Comando
            ComandoSelect.Parameters.AddWithValue("@FechaEmision", Me.CFechaEmision.Value.ToString)
            ComandoSelect.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
            ComandoSelect.Parameters.AddWithValue("@FechaInicial", Me.CFechaInicial.Value & " " & Left(Me.CHoraInicial.Text, 2) & ":" & Right(Me.CHoraInicial.Text, 2))
            ComandoSelect.Parameters.AddWithValue("@FechaFinal", Me.CFechaFinal.Value & " " & Left(Me.CHoraFinal.Text, 2) & ":" & Right(Me.CHoraFinal.Text, 2))
            DataReader = ComandoSelect.ExecuteReader
            ' Each grouped row becomes a TArticulosFactura row under the current CNumFactura and
            ' CNumSerie. MontoFactura adds up the gross Importe: rows of 500 and 300 give 800,
            ' which is sent as @Monto.
            While DataReader.Read()
                'Inserta los datos de la Factura Completa'
                Comando = "Insert Into TArticulosFactura " & _
                    "(NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " & _
                    "Values (@NumFactura, @NumSerie, @Volumen, @Descripcion, @Precio, @Monto, @IEPS, @TotalIEPS, @TotalIVA)"
                ComandoUpdate.CommandText = Comando
                ComandoUpdate.Parameters.Clear()
                ComandoUpdate.Parameters.AddWithValue("@NumFactura", CDec(Me.CNumFactura.Text))
                ComandoUpdate.Parameters.AddWithValue("@NumSerie", CDec(Me.CNumSerie.Text))
                ComandoUpdate.Parameters.AddWithValue("@Volumen", DataReader("Volumen"))
                ComandoUpdate.Parameters.AddWithValue("@Descripcion", DataReader("Descripcion"))
                ComandoUpdate.Parameters.AddWithValue("@Precio", DataReader("Precio"))
                ComandoUpdate.Parameters.AddWithValue("@Monto", DataReader("Importe"))
                ComandoUpdate.Parameters.AddWithValue("@IEPS", DataReader("IEPS"))
                ComandoUpdate.Parameters.AddWithValue("@TotalIEPS", DataReader("TotalIEPS"))
                ComandoUpdate.Parameters.AddWithValue("@TotalIVA", DataReader("TotalIVA"))
                ComandoUpdate.ExecuteNonQuery()
                'Crea la descripción de los productos a facturar
                ArticulosFactura = ArticulosFactura & DataReader("Volumen").ToString & " Litros de " & Trim(CType(DataReader("Descripcion"), String)) & " (" & FormatCurrency(DataReader("Precio")) & ") "
                MontoFactura = MontoFactura + DataReader("Importe")
            End While
        Catch
            Transaccion.Rollback()
            ConexionDB.Close()
            ConexionTran.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=131&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        'Actualiza la Tabla de Movimientos'
        Try
            ' Stamping the same filtered movements with the invoice number and series means they
            ' no longer match NumFactura = 0, so later previews and invoices skip them.
            Comando = "Set DateFormat dmy " & _
                "Update TMovs Set NumFactura = @NumFactura, " & _
                                      "NumSerie = @NumSerie " & _
                "WHERE " & vbTab & "TipoMov = 2 AND " & _
                        "NumEmpresa = @NumEmpresa AND " & _
                        "NumFactura = 0 AND " & _
                        "Producto > 0 AND " & _
                        "NumEs > 0 AND " & _
                        "Fecha Between @FechaInicial AND @FechaFinal "
            ComandoUpdate.CommandText = Comando
            ComandoUpdate.Parameters.Clear()
            ComandoUpdate.Parameters.AddWithValue("@NumFactura", CDec(Me.CNumFactura.Text))
            ComandoUpdate.Parameters.AddWithValue("@NumSerie", CDec(Me.CNumSerie.Text))
            ComandoUpdate.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
            ComandoUpdate.Parameters.AddWithValue("@FechaInicial", Me.CFechaInicial.Value & " " & Left(Me.CHoraInicial.Text, 2) & ":" & Right(Me.CHoraInicial.Text, 2))
            ComandoUpdate.Parameters.AddWithValue("@FechaFinal", Me.CFechaFinal.Value & " " & Left(Me.CHoraFinal.Text, 2) & ":" & Right(Me.CHoraFinal.Text, 2))
            ComandoUpdate.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            ConexionDB.Close()
            ConexionTran.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=404&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        'Realiza la factura en la Base de Datos'
        Try
            ' The procedure's arguments are passed by position, so their order here must match the
            ' order of FacturaContado's parameters.
            Comando = "Set DateFormat dmy " & _
                      "Exec FacturaContado " & _
                          "@NumEs," & _
                          "@NumEmpresa," & _
                          "@NumUsuario," & _
                          "@FechaEmision," & _
                          "@NumSerie," & _
                          "@NumFactura," & _
                          "@Monto," & _
                          "@Articulos," & _
                          "@TipoPago," &
                          "@InfoAdicional"

            ComandoUpdate.CommandText = Comando
            ComandoUpdate.Parameters.Clear()
            ComandoUpdate.Parameters.AddWithValue("@NumEs", CDec(Me.CNumEs.Text))
            ComandoUpdate.Parameters.AddWithValue("@NumEmpresa", CDec(Me.CNumEmpresa.Text))
            ComandoUpdate.Parameters.AddWithValue("@NumUsuario", CDec(Me.CNumUsuario.Text))
            ComandoUpdate.Parameters.AddWithValue("@FechaEmision", Me.CFechaEmision.Value)
            ComandoUpdate.Parameters.AddWithValue("@NumSerie", CDec(Me.CNumSerie.Text))
            ComandoUpdate.Parameters.AddWithValue("@NumFactura", CDec(Me.CNumFactura.Text))
            ComandoUpdate.Parameters.AddWithValue("@Monto", MontoFactura)
            ComandoUpdate.Parameters.AddWithValue("@Articulos", Left(ArticulosFactura, 255))
            ' The payment type is the selected TTPago value, converted to a number.
            ComandoUpdate.Parameters.AddWithValue("@TipoPago", CDec(CTipoPago.SelectedItem.Value.ToString))
            ComandoUpdate.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))
            ComandoUpdate.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            ConexionDB.Close()
            ConexionTran.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=120&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        ' The Finally closes both connections whether the commit succeeded or failed.
        Try
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=502&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            'Cierra la Conexión - indispensable para liberar recursos y evitar DeadLocks
            ConexionDB.Close()
            ConexionDB = Nothing
            ConexionTran.Close()
            ConexionTran = Nothing
        End Try

        'Realización de la Facturación Electrónica
        Dim ArchivoFac As String = ""
        Dim NombreArchivoFacturaElectronica As String = ""
        Dim CarpetaDeFacturacionElectronica As String
        Dim Resultado As String

        'Prepara la carpeta de la Facturación Electrónica
        CarpetaDeFacturacionElectronica = String.Format("{0}{1}", CDate(Me.CFechaEmision.Value).Year.ToString, CDate(Me.CFechaEmision.Value).Month.ToString.PadLeft(2, "0"))
        ' A value of 2 turns on EnviarCorreo for printing. A value of 3 blanks the file name
        ' passed in the final redirect.
        Dim tipoImpresoraDestinoFacturas As Integer = Me.controlFacturacionElectronica.DameValor

        'Dependiendo del valor de facturación electrónica se realiza la facturación.
        If tipoImpresoraDestinoFacturas = 2 Then
            EnviarCorreo = True
        Else
            EnviarCorreo = False
        End If

        'Realiza la Facturación'
        Resultado = Facturas.ImprimirFactura(strConn, Me.CNumFactura.Text, Me.CNumSerie.Text, Me.CIVA.Text, Me.CFechaEmision.Value, True, Application("BD_FEC"), EnviarCorreo, False)
        Try
            Select Case Resultado
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
                Case Else
                    'DATOS PARA EL TICKET DE FACTURA PARA LA FACTURA ELECTRÓNICA
                    ArchivoFac = Server.MapPath(Application("FolderFacturas") + "F" + Trim(Me.CDescripcionSerie.Text) & ".txt")

                    'Para arreglar la carpeta de la facturación electrónica si contiene los datos de facturación electrónica
                    If Left(Resultado, (2)) = "00" Then
                        'Se obtiene el dato que contiene la carpeta en donde se tendra que buscar los archivos para el PDF y el TXT de facturación electrónica
                        NombreArchivoFacturaElectronica = Right(Resultado, (Resultado.Length - 2))
                    End If
                    If Left(Resultado, (2)) = "01" Then
                        NombreArchivoFacturaElectronica = "MENSAJE " & Right(Resultado, (Resultado.Length - 2))
                    ElseIf Left(Resultado, (7)) = "MENSAJE" Then
                        NombreArchivoFacturaElectronica = "MENSAJE " & Right(Resultado, (Resultado.Length - 7)).TrimStart()
                    End If

                    ' The ticket writer receives the path, the series description, the raw result
                    ' and the client address.
                    Facturas.GenerarArchivoFactura(ArchivoFac, Trim(Me.CDescripcionSerie.Text), Resultado, Request.ServerVariables("REMOTE_ADDR"))

            End Select
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try
        If tipoImpresoraDestinoFacturas = 3 Then
            NombreArchivoFacturaElectronica = ""
        End If
        ' Only the file name is URL-encoded. The folder holds only digits, and idenvalidar and
        ' adaptador are passed as they are.
        Response.Redirect( _
        "/privivan/facturacion/listar_empresas_factura.aspx?" & _
                   "CarpetaEnFE_PDF=" & CarpetaDeFacturacionElectronica & _
        "&NombreArchivoFacturaElectronica=" & Server.UrlEncode(NombreArchivoFacturaElectronica) & _
        "&opcion=1&idenvalidar=" & idenvalidar.Value & _
        "&adaptador=" & adaptador.Value)
    End Sub

    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        ' Clearing both series keys makes Page_Load send the user to series selection on the next
        ' visit. Regresar brings them back to this company, without the opcion parameter.
        Session("NumSerie1") = ""
        Session("NumSerie2") = ""
        Session("Regresar") = "/privivan/facturacion/factura_contado/factura_contado.aspx" & "?NumEmpresa=" & Request("NumEmpresa")
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
    End Sub

    Protected Sub CTipoPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CTipoPago.SelectedIndexChanged
        CambioTipoPago()
    End Sub

    ''' <summary>
    ''' For cash, the account fields are hidden and the comments format label is emptied. For any
    ''' other type, the type's Comentarios are loaded into lblComentariosMetodoPago, the
    ''' comma-separated template that BtnRealizarFactura_Click checks.
    ''' </summary>
    Protected Sub CambioTipoPago()
        Dim MetodoPago As String = CTipoPago.SelectedItem.Text.Trim().ToUpper()
        If MetodoPago = "EFECTIVO" Then
            lblNumCtaPago.Visible = False
            txtNumCtaPago.Visible = False
            txtNumCtaPago.Text = ""
            lblComentariosMetodoPago.Text = ""
        Else
            lblNumCtaPago.Visible = True
            txtNumCtaPago.Visible = True

            'Obtención de los comentarios del método de pago
            Dim ConexionTran As SqlConnection = Nothing
            Dim CmdPetici As New SqlCommand
            Dim ReadDB As SqlDataReader = Nothing
            Dim comando As String = ""
            Dim strConn As String = Application("Conexion")
            Try
                ConexionTran = New SqlConnection(strConn)
                ConexionTran.Open()
                CmdPetici.Connection = ConexionTran
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
            End Try

            Try
                comando = "Select Comentarios From TTPago " & _
                        "Where Tipopago = @TipoPago"
                CmdPetici.CommandTimeout = Variables.TimeOutCommand
                CmdPetici.CommandText = comando
                CmdPetici.Parameters.AddWithValue("@TipoPago", CDec(CTipoPago.SelectedItem.Value.ToString))
                ReadDB = CmdPetici.ExecuteReader()
                ' When no row matches, the label keeps its previous text. Query errors are
                ' swallowed, so the label also stays as it was in that case.
                If ReadDB.Read Then
                    lblComentariosMetodoPago.Text = ReadDB("Comentarios").ToString.Trim
                End If
            Catch ex As Exception
            End Try
            ' This connection is opened only for non-cash types and is closed once the comments
            ' have been read.
            ConexionTran.Close()
        End If
    End Sub
End Class
