' Builds a monthly billing summary page that compares sales with invoiced amounts for one product
' over a date range. Page_Load resets the session identifier, fills the product list and default
' dates on the first request, and shows the user's SobreNombre. BtnBuscarMovimientos_Click runs
' three stored-procedure batches (BuscarMovimientos, BuscarFacturas, BuscarTiposVenta), and each
' one writes its totals into labels. The handler then reads those labels back to compute a
' suggested amount. Each query method opens its own connection from Application("Conexion"), and
' any database failure redirects to Application("PaginaError").
Imports BtnVELLARO.ConexionOracleCAD_VELLARO
Imports msgBox
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.Directory

Partial Class factura_mensual
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN: El Diseñador Web Forms requiere esta llamada de método
        'No se debe modificar con el editor de código.
        '
        InitializeComponent()
        '
    End Sub
    
    ''' <summary>
    ''' Runs on every request, including postbacks, so the identifier check and the user-name lookup
    ''' repeat each time, while the product list and default dates are loaded only on the first
    ''' request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' If either identifier call throws, the Catch redirects to the error page with error
            ' code 1100 and the error description passed through Codificar.QuitarCambioDeLinea.
            Session.Item("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        
        Dim Comando As SqlCommand
        Dim conexion As SqlConnection = Nothing
        Comando = New SqlCommand
        
        Dim rstInfo As SqlDataReader = Nothing
        Dim Sql As String = ""
        
        Dim strConexion As String = Application("Conexion")
        
        Try
            conexion = New SqlConnection(strConexion)
            conexion.Open()
            Comando.Connection = conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        
        If (Not Page.IsPostBack) Then
            Try
                ' Only products with a code above zero and Tipo 1 are offered, and the reader is
                ' bound directly as the data source of CProducto.
                Sql = "Select Producto, Descripcion From TProductos Where Producto > 0 and Tipo = 1 "
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Sql
                rstInfo = Comando.ExecuteReader()
                
                CProducto.DataSource = rstInfo
                CProducto.DataBind()
            Catch
                conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Finally
                If rstInfo IsNot Nothing Then rstInfo.Close()
            End Try
                
            ' Asignar Fechas por defecto
            CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Month, - 2, DateAdd(DateInterval.Day, 1 - Day(Now()), Now())), DateFormat.ShortDate)
            CHoraInicial.Text = "0000"
            ' Both default dates start from the first day of the current month (1 - Day(Now())
            ' days added). On 15 March that gives 1 March, so the start is 1 January and the end
            ' is 1 February. Both hours are "0000", and ShortDate drops the time part of Now().
            CFechaFinal.Value = FormatDateTime(DateAdd(DateInterval.Month, - 1, DateAdd(DateInterval.Day, 1 - Day(Now()), Now())), DateFormat.ShortDate)
            CHoraFinal.Text = "0000"
        End If
                
        ' Cargar informacion del Encabezado
        Try
            Sql = "Select SobreNombre From TUsuarios Where Identificador=@Identificador"
            ' The same Comando is reused from the product query, and this is the first parameter
            ' added to it. The SELECT above has no parameters, so the collection is empty here.
            Comando.Parameters.AddWithValue("@Identificador", Session.Item("idenvalidar"))
                            
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            rstInfo = Comando.ExecuteReader
            ' The result of Read is not checked, so an unknown identifier makes the Item access
            ' throw. The Catch then stores two session messages and sends the user to
            ' selvoto_operacion.aspx instead of the error page.
            rstInfo.Read()

            LUsuario.Text = rstInfo.Item("SobreNombre")

            rstInfo.Close()
        Catch
            Session.Item("mensaje1") = "Usuario no Encontrado"
            Session.Item("mensaje2") = "Conecte su Identificador"
                        
            Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        Finally
            ' Closes the connection opened at the top of Page_Load, whether or not the lookup
            ' succeeded.
            conexion.Close()
            conexion = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The three queries must run before the calculation below, because Cantidad is parsed back
    ''' from the labels they fill: LVentasTotal, LFacturadoContado2 and LVentasTipoVenta.
    ''' </summary>
    Private Sub BtnBuscarMovimientos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarMovimientos.Click
        Dim FechaFin, FechaIni As String
        Dim Cantidad As Double
        BuscarMovimientos()
        BuscarFacturas()
        BuscarTiposVenta()
        
        ' The hour box holds HHMM digits. "0830" becomes "08:30", and any other length keeps the
        ' first character plus the last two, so "830" becomes "8:30". The same rule is repeated in
        ' BuscarMovimientos and BuscarTiposVenta.
        If (Len(CHoraInicial.Text) = 4) Then
            FechaIni = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        Else
            FechaIni = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 1) & ":" & Right(CHoraInicial.Text, 2)
        End If
        
        If (Len(CHoraFinal.Text) = 4) Then
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)
        Else
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 1) & ":" & Right(CHoraFinal.Text, 2)
        End If
        ' The suggested amount is total cash sales, minus cash invoices, minus the amount for sale
        ' types 6, 7 and 8. For example, 1500.00 - 1000.00 - 200.00 gives 300.00.
        Cantidad = CType(LVentasTotal.Text, Double) - CType(LFacturadoContado2.Text, Double) - CType(LVentasTipoVenta.Text, Double)
        If Cantidad > 0 Then
            ' A positive amount becomes a link to factura_mensual_realizar.aspx, carrying the
            ' product, both date-time strings and the raw amount URL-encoded. The link text is the
            ' amount formatted to two decimals. Zero or negative amounts are shown as plain text.
            LSugerido.Text = "<a href='factura_mensual_realizar.aspx?Producto=" & Server.UrlEncode(CProducto.SelectedItem.Value.ToString) & "&FechaInicial=" & Server.UrlEncode(FechaIni) & "&FechaFinal=" & Server.UrlEncode(FechaFin) & "&Cantidad=" & Server.UrlEncode(Cantidad.ToString) & "'>" & Server.HtmlEncode(FormatNumber(Cantidad, 2)) & "</a>"
        Else
            LSugerido.Text = FormatNumber(Cantidad, 2)
        End If
    End Sub
    ''' <summary>
    ''' Fills the sales labels from the first row of TFacturaMensualVentas after DameFacturaMensual
    ''' has run for the selected product and range.
    ''' </summary>
    Protected Sub BuscarMovimientos()
        Dim Comando As SqlCommand
        Dim conexion As SqlConnection = Nothing
        Comando = New SqlCommand
        Dim FechaFin, FechaIni As String
        Dim rstInfo As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim strConexion As String = Application("Conexion")
                
        If (Len(CHoraInicial.Text) = 4) Then
            FechaIni = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        Else
            FechaIni = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 1) & ":" & Right(CHoraInicial.Text, 2)
        End If
        
        If (Len(CHoraFinal.Text) = 4) Then
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)
        Else
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 1) & ":" & Right(CHoraFinal.Text, 2)
        End If
        
        Try
            conexion = New SqlConnection(strConexion)
            conexion.Open()
            Comando.Connection = conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        
        Try
            ' Set DateFormat dmy makes SQL Server read the date strings as day-month-year. The
            ' procedure and the SELECT run in one batch, so the reader returns the table's rows.
            Sql = "Set DateFormat dmy Exec dbo.DameFacturaMensual @FechaIni, @FechaFin, @Producto Select * From dbo.TFacturaMensualVentas "
            Comando.Parameters.AddWithValue("@FechaIni", FechaIni)
            Comando.Parameters.AddWithValue("@FechaFin", FechaFin)
            Comando.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            rstInfo = Comando.ExecuteReader
            ' Only the first row is read, and its absence makes Item throw, which the Catch turns
            ' into a redirect.
            rstInfo.Read()
            ' LVentasTotal adds "Ventas Contado" and "Ventas Contado Emp.", and this sum is the
            ' starting figure for the suggested amount.
            LVentasTotal.Text = FormatNumber(rstInfo.Item("Ventas Contado") + rstInfo.Item("Ventas Contado Emp."), 2)
            LVentasEmpresas2.Text = FormatNumber(rstInfo.Item("Ventas Empresas"), 2)
            LVentasContadoEmpresas.Text = FormatNumber(rstInfo.Item("Ventas Contado Emp."), 2)
            LVentasContado.Text = FormatNumber(rstInfo.Item("Ventas Contado"), 2)
            LVentasContado2.Text = LVentasContado.Text
            ' Abonos are subtracted from the manual company figure here and again in the company
            ' total below. Ventas Empresas 1000, Manual Empresas 300, Basadas Ticket 50 and Abonos
            ' 100 give 200 here and 1250 as the total.
            LManualEmpresas.Text = FormatNumber(rstInfo.Item("Manual Empresas") - rstInfo.Item("Abonos"), 2)
            LManualTickets.Text = FormatNumber(rstInfo.Item("Basadas Ticket"), 2)
            LManualContado.Text = FormatNumber(rstInfo.Item("Manual Contado"), 2)
            LVentasEmpresasTotal.Text = FormatNumber(rstInfo.Item("Ventas Empresas") + rstInfo.Item("Manual Empresas") + rstInfo.Item("Basadas Ticket") - rstInfo.Item("Abonos"), 2)
            ' The cash total is cash sales plus manual cash, and it does not include "Ventas
            ' Contado Emp.".
            LVentasContadoTotal.Text = FormatNumber(rstInfo.Item("Ventas Contado") + rstInfo.Item("Manual Contado"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        Finally
            conexion.Close()
            conexion = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Loads the credit, debit and cash invoice totals from TFacturaMensualFacturas after
    ''' DameFacturaMensual2 runs.
    ''' </summary>
    Protected Sub BuscarFacturas()
        Dim Comando As SqlCommand
        Dim conexion As SqlConnection = Nothing
        Comando = New SqlCommand
        Dim FechaFin, FechaIni As String
        Dim rstInfo As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim strConexion As String = Application("Conexion")
        
        ' Both branches give the same result, so invoices are always counted from midnight of the
        ' start date, whatever hour was entered. Only the end uses the HHMM rule.
        If (Len(CHoraInicial.Text) = 4) Then
            FechaIni = CFechaInicial.Value & " 00:00"
        Else
            FechaIni = CFechaInicial.Value & " 00:00"
        End If
        If (Len(CHoraFinal.Text) = 4) Then
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)
        Else
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 1) & ":" & Right(CHoraFinal.Text, 2)
        End If
        
        Try
            conexion = New SqlConnection(strConexion)
            conexion.Open()
            Comando.Connection = conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        
        Try
            Sql = "Set DateFormat dmy Exec dbo.DameFacturaMensual2 @FechaIni, @FechaFin, @Producto Select * From dbo.TFacturaMensualFacturas "
            Comando.Parameters.AddWithValue("@FechaIni", FechaIni)
            Comando.Parameters.AddWithValue("@FechaFin", FechaFin)
            Comando.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            rstInfo = Comando.ExecuteReader
            rstInfo.Read()
            LFacturadoCredito.Text = FormatNumber(rstInfo.Item("Facturas Credito"), 2)
            LFacturadoDebito.Text = FormatNumber(rstInfo.Item("Facturas Debito"), 2)
            LFacturadoContado.Text = FormatNumber(rstInfo.Item("Facturas Contado"), 2)
            ' The copy in LFacturadoContado2 is the value BtnBuscarMovimientos_Click subtracts.
            LFacturadoContado2.Text = LFacturadoContado.Text
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        Finally
            conexion.Close()
            conexion = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Sums the amounts for sale types 6, 7 and 8 from TFacturaMensualNoFact after
    ''' DameFacturaMensual3 runs, and shows each amount in its own label.
    ''' </summary>
    Protected Sub BuscarTiposVenta()
        Dim Comando As SqlCommand
        Dim conexion As SqlConnection = Nothing
        Comando = New SqlCommand
        Dim FechaFin, FechaIni As String
        Dim rstInfo As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim strConexion As String = Application("Conexion")
        Dim Total As Double
                
        If (Len(CHoraInicial.Text) = 4) Then
            FechaIni = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        Else
            FechaIni = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 1) & ":" & Right(CHoraInicial.Text, 2)
        End If
        If (Len(CHoraFinal.Text) = 4) Then
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)
        Else
            FechaFin = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 1) & ":" & Right(CHoraFinal.Text, 2)
        End If
        Try
            conexion = New SqlConnection(strConexion)
            conexion.Open()
            Comando.Connection = conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        
        Try
            Sql = "Set DateFormat dmy Exec dbo.DameFacturaMensual3 @FechaIni, @FechaFin, @Producto Select * From dbo.TFacturaMensualNoFact "
            Comando.Parameters.AddWithValue("@FechaIni", FechaIni)
            Comando.Parameters.AddWithValue("@FechaFin", FechaFin)
            Comando.Parameters.AddWithValue("@Producto", CProducto.SelectedItem.Value.ToString)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            rstInfo = Comando.ExecuteReader()
            ' These labels are reset first because the loop below only sets the ones whose type
            ' appears in the result.
            LVentasJarreo.Text = "$0.00"
            LVentasAutoJarreo.Text = "$0.00"
            LVentasConsignacion.Text = "$0.00"
            While (rstInfo.Read())
                ' Rows with other TipoVenta values are skipped. If a type appears more than once,
                ' its label shows the last Monto, but Total adds every one. Rows (6, 100), (8, 50)
                ' and (3, 20) give a total of 150.
                Select Case CType(rstInfo.Item("TipoVenta"), Integer)
                    Case 6
                        LVentasJarreo.Text = FormatNumber(rstInfo.Item("Monto"), 2)
                        Total += rstInfo.Item("Monto")
                    Case 7
                        LVentasAutoJarreo.Text = FormatNumber(rstInfo.Item("Monto"), 2)
                        Total += rstInfo.Item("Monto")
                    Case 8
                        LVentasConsignacion.Text = FormatNumber(rstInfo.Item("Monto"), 2)
                        Total += rstInfo.Item("Monto")
                End Select
            End While
            ' An empty result leaves Total at zero, so this label shows 0.00 and nothing is
            ' subtracted from the suggested amount.
            LVentasTipoVenta.Text = FormatNumber(Total, 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        Finally
            conexion.Close()
            conexion = Nothing
        End Try
    End Sub
End Class
