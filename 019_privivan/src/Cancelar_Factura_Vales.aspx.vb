Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Profile
Imports System.Web.SessionState


Partial Public Class Cancelar_Factura_Vales
    Inherits System.Web.UI.Page



    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms"

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Every request, including postbacks, runs the session identification and the permission check
    ''' before anything else. The Catch sends failures of either identification call to the error
    ''' page with code 1100. Response.Redirect ends the request, so nothing after it runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copies the identifier just stored in the session into the page control of the same
            ' name, so the value is written out with the page.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' These three controls are refilled from the request on every load. The cancel handler
        ' later reads them back as its SQL parameters.
        CNumEmpresa.Text = Request("NumEmpresa")
        CNumFactura.Text = Request("NumFactura")
        CNumSerie.Text = Request("NumSerie")

        Dim clase1 As New ClassSelvoto
        ' Permiso returns a status code, and each handled code is a separate branch. 0 shows the
        ' error page with the database and server names. -1 and 2 store four message lines in the
        ' session and redirect to the shared message page. 1 is the only branch that lets the page
        ' continue with a known user. Any other value also falls through, but leaves the user
        ' label and number empty.
        Select Case clase1.Permiso(Application("Conexion"), Session("idenvalidar"), 82)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cancelar Factura"
                Session("mensaje3") = "Opcion: Cancelar Facturas"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = clase1.SobreNombre
                ' The user number kept here becomes @NumUsuario in BtnCancela_Click, for both the
                ' stored procedure and the log row.
                CNumUsuario.Text = clase1.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        ' The invoice data is read only on the first request. On postback the cancel handler
        ' relies on the controls keeping the values loaded here, in particular
        ' CFacturaElectronica.
        If Not Page.IsPostBack Then
            DatosFactura()
        End If

    End Sub

    ''' <summary>
    ''' Fills the invoice header labels and three vale grids. All four queries run on one open
    ''' connection and one command object. The two parameters are added once and reused by every
    ''' query, so all of them filter on the same invoice and series. NumEmpresa is shown but never
    ''' used as a filter.
    ''' </summary>
    Protected Sub DatosFactura()
        Dim oCommand As New SqlCommand
        Dim sql As String = ""
        Dim Connector As String = CType(Application("Conexion"), String)
        Dim oDatareader As SqlDataReader = Nothing
        Dim oConn As SqlConnection = Nothing

        CNumEmpresa.Text = Request("NumEmpresa")
        CNumFactura.Text = Request("NumFactura")
        CNumSerie.Text = Request("NumSerie")

        oCommand.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
        oCommand.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)

        Try
            ' If opening fails, the Catch redirects and the request ends, so the queries below
            ' never run with a missing connection.
            oConn = New SqlConnection(Connector)
            oConn.Open()
            oCommand.Connection = oConn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Try

            ' Several columns are computed in SQL. Adeudo is Monto minus MontoPagado: 1000 and 250
            ' give 750. Fecha_Emision uses style 21 cut to 10 characters, giving year-month-day
            ' without the time. Factura appends Str(NumFactura), which right-pads to 10
            ' characters. A series description "A" and number 123 give "A" followed by seven
            ' spaces and "123".
            sql = "Select 	Monto, MontoPagado, SerieElectronica, Fecha_Emision = Convert(Char(10), Fecha_Emision, 21), Fecha_Real, Fecha_Pago, Concepto, InfoAdicional, " + _
            "Cancelada, NumFacturaSustituta, TipoPago=(Select Descripcion From TTPago Where TipoPago = TFacturas.TipoPago), " + _
            "Adeudo=Monto-MontoPagado, UsuarioF=(Select SobreNombre From TUsuarios Where NumUsuario = TFacturas.NumUsuario), " + _
            "TipoFactura=(Select Descripcion From TTFactura Where TipoFactura = TFacturas.TipoFactura), " + _
            "Factura=(Select Descripcion From TSeriesFact Where NumSerie = TFacturas.NumSerie)+Str(NumFactura), " + _
            "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " + _
            "Direccion=(Select Direccion+Colonia From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " + _
            "Ciudad=(Select RTrim(Ciudad)+', '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " + _
            "RFC=(Select RFC From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa) From TFacturas " + _
            "Where NumFactura = @NumFactura and NumSerie = @NumSerie"
            oCommand.CommandTimeout = TimeOutCommand
            oCommand.CommandText = sql
            oDatareader = oCommand.ExecuteReader

            ' The result of Read is not checked. If no row matches, Item throws and the Catch
            ' redirects to the error page. A DBNull in any column read through CType to String
            ' also throws and takes the same path.
            oDatareader.Read()
            LFactura.Text = CType(oDatareader.Item("Factura"), String)
            LRazonSocial.Text = CType(oDatareader.Item("RazonSocial"), String)
            LDireccion.Text = CType(oDatareader.Item("Direccion"), String)
            LCiudad.Text = CType(oDatareader.Item("Ciudad"), String)
            LRFC.Text = CType(oDatareader.Item("RFC"), String)
            ' This value decides in BtnCancela_Click whether the electronic cancellation is also
            ' called. Only the exact text "1" triggers it.
            CFacturaElectronica.Text = CType(oDatareader.Item("SerieElectronica"), String)
            ' FormatCurrency uses the current culture's currency symbol and decimal format.
            LMonto.Text = FormatCurrency(oDatareader.Item("Monto"))
            LFecha_Emision.Text = CType(oDatareader.Item("Fecha_Emision"), String)
            LConcepto.Text = CType(oDatareader.Item("Concepto"), String)
            LInfoAdicional.Text = CType(oDatareader.Item("InfoAdicional"), String)
            LAdeudo.Text = FormatCurrency(oDatareader.Item("Adeudo"))
            LTipoFactura.Text = CType(oDatareader.Item("TipoFactura"), String)
        Catch
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            ' The reader must be closed before the next ExecuteReader. A connection allows only
            ' one open reader unless multiple active result sets are enabled.
            If oDatareader IsNot Nothing Then
                oDatareader.Close()
            End If
        End Try

        Try


            ' This query and the two below differ only in the EstadoVale value (4, 5 or 6) and in
            ' the grid they fill. The comma join with TVales.TipoVale = TProductos.Producto acts
            ' as an inner join, so vales whose type has no product row do not appear.
            sql = "Select NumVale, TipoVale = Descripcion " + _
            "From TVales, TProductos " + _
            "Where 	TVales.TipoVale = TProductos.Producto " + _
            " and NumFactura = @NumFactura and NumSerie = @NumSerie and EstadoVale = 4 " + _
            "Order By NumVale, Descripcion"

            oCommand.CommandTimeout = TimeOutCommand
            oCommand.CommandText = sql
            oDatareader = oCommand.ExecuteReader
            ' DataBind reads the whole reader while it is still open. The Finally block closes it
            ' only after binding is done.
            DatosVendidos.DataSource = oDatareader
            DatosVendidos.DataBind()
        Catch
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            oDatareader.Close()
        End Try

        Try


            sql = "Select NumVale, TipoVale = Descripcion " + _
            "From TVales, TProductos " + _
            "Where 	TVales.TipoVale = TProductos.Producto " + _
            " and NumFactura = @NumFactura and NumSerie = @NumSerie and EstadoVale = 5 " + _
            "Order By NumVale, Descripcion"

            oCommand.CommandTimeout = TimeOutCommand
            oCommand.CommandText = sql
            oDatareader = oCommand.ExecuteReader
            DatosRecibidos.DataSource = oDatareader
            DatosRecibidos.DataBind()
        Catch
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            oDatareader.Close()
        End Try

        Try


            sql = "Select NumVale, TipoVale = Descripcion " + _
            "From TVales, TProductos " + _
            "Where 	TVales.TipoVale = TProductos.Producto " + _
            " and NumFactura = @NumFactura and NumSerie = @NumSerie and EstadoVale = 6 " + _
            "Order By NumVale, Descripcion"

            oCommand.CommandTimeout = TimeOutCommand
            oCommand.CommandText = sql
            oDatareader = oCommand.ExecuteReader
            DatosCancelados.DataSource = oDatareader
            DatosCancelados.DataBind()
        Catch
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            oDatareader.Close()
        End Try

        ' The connection is closed only after all four result sets have been consumed.
        oConn.Close()
        oConn = Nothing


    End Sub

    ''' <summary>
    ''' Returns to the listing page chosen by tipobusqueda, which is 1 or 2 here. Any other value
    ''' does not redirect and leaves the user on this page.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case Request("tipobusqueda")
            Case "1"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request("NumEmpresa"))
            Case "2"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?FacturaInicial=" & Request("FacturaInicial") & "&FacturaFinal=" & Request("FacturaFinal"))
        End Select

    End Sub

    ''' <summary>
    ''' Cancels the invoice in one transaction: the stored procedure runs first, then the log
    ''' insert, then the commit. Only after that comes the optional electronic cancellation and the
    ''' redirect back to the listing.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Dim oCommand As New SqlCommand
        Dim oConn As SqlConnection = Nothing
        Dim sql As String
        Dim Connector As String
        Dim oDatareader As SqlDataReader = Nothing
        Dim oTrans As SqlTransaction = Nothing
        Dim fechahora As String
        Dim cancelarvendidos As Integer
        Dim cancelarrecibidos As Integer
        Dim cancelarcancelados As Integer


        sql = ""
        Connector = CType(Application("Conexion"), String)

        ' The server's current date and time are formatted as text in the current culture, then
        ' embedded as a literal in the procedure call below.
        fechahora = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime)

        ' Each radio list needs a selected item. SelectedItem is Nothing otherwise, and reading
        ' Value throws. The value text is converted implicitly to Integer.
        cancelarvendidos = RadioVendidos.SelectedItem.Value
        cancelarrecibidos = RadioRecibidos.SelectedItem.Value
        cancelarcancelados = RadioCancelados.SelectedItem.Value


        Try
            oConn = New SqlConnection(Connector)
            oConn.Open()
            ' The transaction covers both the procedure call and the log insert, so neither is
            ' kept unless the commit succeeds.
            oTrans = oConn.BeginTransaction
            oCommand.Connection = oConn
            oCommand.Transaction = oTrans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        ' The parameters come from controls filled in Page_Load. NumEmpresa, NumSerie and
        ' NumFactura come from the request, and NumUsuario comes from the permission check.
        oCommand.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
        oCommand.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
        oCommand.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
        oCommand.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)

        Try
            ' Set DateFormat dmy makes SQL Server read the embedded date literal as
            ' day-month-year. The arguments are passed by position: 0, company, user, date text,
            ' series, invoice, then the three radio flags as integer text.
            sql = "Set DateFormat dmy Exec dbo.CancelarFacturaVales 0, @NumEmpresa,@NumUsuario,'" + fechahora + "',@NumSerie,@NumFactura, " + cancelarvendidos.ToString + ", " + cancelarrecibidos.ToString + ", " + cancelarcancelados.ToString
            oCommand.CommandTimeout = TimeOutCommand
            oCommand.CommandText = sql
            oCommand.ExecuteNonQuery()
        Catch
            ' Rolling back before redirecting discards any partial changes made by the procedure.
            oTrans.Rollback()
            oConn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=922&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Try

            ' The log row reuses the command, so it runs inside the same transaction with the same
            ' parameter values.
            sql = "Insert Into TBitacora (NumUsuario, NumFactura, Descripcion) Values (@NumUsuario,@NumFactura,'Cancelacion Factura de Vales')"
            oCommand.CommandTimeout = TimeOutCommand
            oCommand.CommandText = sql
            oCommand.ExecuteNonQuery()
        Catch
            oTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Try
            ' The Finally block closes the connection whether the commit succeeds or the rollback
            ' path runs.
            oTrans.Commit()
        Catch
            oTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            oConn.Close()
            oConn = Nothing
        End Try

        ' This runs after the commit and receives only the connection string, not the transaction.
        ' The database cancellation is therefore already permanent when it is called.
        If CFacturaElectronica.Text = "1" Then
            Facturas.CancelarFacturaElectronica(Connector, CNumFactura.Text, CNumSerie.Text)
        End If

        ' Returns to the listing that opened this page. Values 1, 2 and 3 select the page, and
        ' each case forwards that page's own filter values. Any other value leaves the user here.
        Select Case Request("tipobusqueda")
            Case "1"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request("NumEmpresa"))
            Case "2"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?FacturaInicial=" & Request("FacturaInicial") & "&FacturaFinal=" & Request("FacturaFinal"))
            Case "3"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas_adeudo.aspx?Adeudo=" & Request("Adeudo"))
        End Select

    End Sub

    ''' <summary>
    ''' Same redirect logic as after a cancellation. Unlike BtnCerrar_Click it also handles
    ''' tipobusqueda 3.
    ''' </summary>
    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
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
