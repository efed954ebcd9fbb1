' Looks up one row of TMovs by its movement number and shows it on the page, with names taken from
' related tables. On every request Page_Load first refreshes the session identifier through
' Identificador and checks that it matches a row in TUsuarios; if not, the user is sent back to
' selvoto_operacion with a message. A search from the button or from a numeric text change calls
' BuscaMov, which fills Panel or shows PanelNo. When the movement has an invoice number, BuscaMov
' also fills PanelAsignado with the movement linked to it through NumMovFact. Each method opens
' and closes its own connection, so nothing but Session values carries over between requests.
Imports System.Data.SqlClient

Public Class movimiento
    Inherits System.Web.UI.Page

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
    ''' Runs on every request, postbacks included, so the identifier and user check always happen
    ''' before any search handler fires.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous Session("idenvalidar") and the posted idenvalidar2 value go into
            ' ObtenerIdentificador. The result is written back to the session and to the
            ' idenvalidar control, so the next post carries the current value.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Response.Redirect ends the request here, so a failed identifier step never reaches
            ' the database code below.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim CnDB1 As SqlConnection
        Dim CmDB1 As SqlCommand = New SqlCommand
        Dim rdDB1 As SqlDataReader
        Dim Consulta As String = ""
        Dim CadenaConexion As String = CType(Application("Conexion"), String)

        ' This connection serves only the user lookup below and is closed in its Finally.
        Try
            CnDB1 = New SqlConnection(CadenaConexion)
            CnDB1.Open()
            CmDB1.Connection = CnDB1
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Consulta = "Select SobreNombre From TUsuarios " _
                     & "Where Identificador=@Identificador"

            CmDB1.CommandTimeout = TimeOutCommand

            CmDB1.CommandText = Consulta
            CmDB1.Parameters.AddWithValue("@Identificador", CStr(Session("idenvalidar")))
            rdDB1 = CmDB1.ExecuteReader()
            ' The result of Read is ignored. When no user matches, reading SobreNombre throws, and
            ' a null SobreNombre cannot convert to the label text. Either way the user ends up in
            ' the Catch below.
            rdDB1.Read()
            LUsuario.Text = rdDB1("SobreNombre")
            rdDB1.Close()
        Catch
            ' Both messages are left in the session for selvoto_operacion, which is called with
            ' mensaje=1.
            Session("mensaje1") = "Usuario no Encontrado"
            Session("mensaje2") = "Conecte su Identificador"
            Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        Finally
            CnDB1.Close()
            CnDB1 = Nothing
        End Try
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' Hiding the linked panel first keeps an earlier search's linked movement from showing
        ' beside a new movement that has none.
        PanelAsignado.Visible = False
        ' The text is converted to Integer inside BuscaMov's Try, so text that cannot convert
        ' is shown as not found.
        BuscaMov(CBusquedaMov.Text)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Returns to the operations page without setting any message.
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub


    ''' <summary>
    ''' ASP.NET raises change events before click events. If the text was edited and Buscar was
    ''' clicked in the same post, BuscaMov runs twice.
    ''' </summary>
    Private Sub CBusquedaMov_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBusquedaMov.TextChanged
        ' IsNumeric also accepts decimals. The Integer conversion inside BuscaMov then rounds
        ' these to a whole number before the lookup.
        If IsNumeric(CBusquedaMov.Text) Then
            BuscaMov(CBusquedaMov.Text)
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' Shows movement NumMov, the number in Busqueda. When it has an invoice number, it also
    ''' shows the movement whose NumMovFact equals NumMov, using only the first row found.
    ''' </summary>
    Protected Sub BuscaMov(ByVal Busqueda As String)
        Dim NumMov As Integer
        Dim CnDB1 As SqlConnection
        Dim CmDB1 As SqlCommand = New SqlCommand
        Dim rdDB1 As SqlDataReader
        Dim CadenaConexion As String = CType(Application("Conexion"), String)
        Dim Consulta As String = ""

        Try
            CnDB1 = New SqlConnection(CadenaConexion)
            CnDB1.Open()
            CmDB1.Connection = CnDB1
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            NumMov = Busqueda
            ' Each name column comes from a scalar subquery, which gives null when no related row
            ' exists. Factura trims the padded text from str(), so NumFactura 1234 becomes "1234",
            ' and then appends the series description. If either part is null, Factura is null.
            Consulta = "Select NumEs, NumPosCarga, Kilometraje=isnull(Kilometraje,0), Precio, IEPS, Descripcion, FechaIni, Fecha, FechaFact, Volumen, Monto, MontoAut, Saldo, Totalizador, FolioCR, NumMovFact, NumFactura, " _
                     & "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " _
                     & "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " _
                     & "Departamento=(Select Descripcion From TDeptos Where NumDepto = TMovs.NumDepto), " _
                     & "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " _
                     & "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " _
                     & "Usuario=(Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario), " _
                     & "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " _
                     & "SecDespacho=(Select Descripcion From TTSecDespacho Where SecDespacho = TMovs.SecDespacho), " _
                     & "Factura=LTrim(RTrim(str(NumFactura)))+(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie), " _
                     & "TipoMov=(Select Descripcion From TTipoMov Where TipoMov = TMovs.TipoMov), " _
                     & "TipoVenta=(Select Descripcion From TTipoVenta Where TipoVenta = TMovs.TipoVenta), " _
                     & "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " _
                     & "From TMovs " _
                     & "Where NumMov = " & NumMov.ToString

            CmDB1.CommandTimeout = TimeOutCommand

            CmDB1.CommandText = Consulta
            rdDB1 = CmDB1.ExecuteReader()
            ' If no movement has this number, Read returns False. The first field read then
            ' throws, and the outer Catch shows PanelNo.
            rdDB1.Read()

            LNumEs.Text = rdDB1("NumEs")
            LPosCarga.Text = rdDB1("NumPosCarga")
            ' Only Kilometraje is null-guarded in the query. Text columns below are read through
            ' TextoCampo, so a null shows as empty; a null in a formatted column still throws and
            ' the whole lookup then shows PanelNo.
            LKilometraje.Text = rdDB1("Kilometraje")

            LDescripcion.Text = TextoCampo(rdDB1("Descripcion"))
            LFechaIni.Text = TextoCampo(rdDB1("FechaIni"))
            LFecha.Text = TextoCampo(rdDB1("Fecha"))
            LFechaFact.Text = TextoCampo(rdDB1("FechaFact"))
            ' Volumen is shown with two decimals; for example, 35.1 shows as 35.10. Separators and
            ' the currency format in the next lines follow the current culture.
            LVolumen.Text = FormatNumber(rdDB1("Volumen"), 2)
            LMonto.Text = FormatCurrency(rdDB1("Monto"))
            LMontoAut.Text = FormatCurrency(rdDB1("MontoAut"))
            LSaldo.Text = FormatCurrency(rdDB1("Saldo"))
            Try
                ' Guarded on its own, so a null or unreadable Totalizador clears the label
                ' instead of hiding the panel.
                LTotalizador.Text = rdDB1("Totalizador")
            Catch
                LTotalizador.Text = ""
            End Try
            LFolioCR.Text = TextoCampo(rdDB1("FolioCR"))
            LNumMovFact.Text = TextoCampo(rdDB1("NumMovFact"))

            LRazonSocial.Text = TextoCampo(rdDB1("RazonSocial"))
            LSiglas.Text = TextoCampo(rdDB1("Siglas"))

            LDepartamento.Text = TextoCampo(rdDB1("Departamento"))
            LConductor.Text = TextoCampo(rdDB1("Conductor"))
            LVehiculo.Text = TextoCampo(rdDB1("Vehiculo"))

            LUsuarioMov.Text = TextoCampo(rdDB1("Usuario"))
            LDespachador.Text = TextoCampo(rdDB1("Despachador"))
            LSecDespacho.Text = TextoCampo(rdDB1("SecDespacho"))
            LFactura.Text = TextoCampo(rdDB1("Factura"))

            LTipoMov.Text = TextoCampo(rdDB1("TipoMov"))
            ' IEPS is shown as read, with no number formatting, and a null here throws like the
            ' other unguarded columns.
            LIEPS.Text = rdDB1("IEPS")
            LPrecio.Text = FormatCurrency(rdDB1("Precio"))
            LTipoVenta.Text = TextoCampo(rdDB1("TipoVenta"))
            LProducto.Text = TextoCampo(rdDB1("Producto"))

            ' A non-zero NumFactura counts as True and loads the linked movement. A null
            ' NumFactura is treated like zero.
            If Not IsDBNull(rdDB1("NumFactura")) AndAlso rdDB1("NumFactura") Then
                ' The reader must be closed before CmDB1 runs the second query, because the
                ' connection cannot hold two open readers.
                rdDB1.Close()

                Try
                    ' There is no ORDER BY in this query. If several movements point to this one
                    ' through NumMovFact, which one is read first is not fixed.
                    Consulta = "Select NumMov, Descripcion, Fecha, FechaFact, Volumen, Monto, Saldo, NumFactura, " _
                             & "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " _
                             & "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " _
                             & "Departamento=(Select Descripcion From TDeptos Where NumDepto = TMovs.NumDepto), " _
                             & "Usuario=(Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario), " _
                             & "Factura=LTrim(RTrim(str(NumFactura)))+(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie), " _
                             & "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " _
                             & "From TMovs " _
                             & "Where NumMovFact = " & NumMov.ToString

                    CmDB1.CommandTimeout = TimeOutCommand

                    CmDB1.CommandText = Consulta
                    rdDB1 = CmDB1.ExecuteReader()
                    rdDB1.Read()

                    ' Unlike the main block, these labels take column values directly. A missing
                    ' row or any null column falls into the Catch, which overwrites every linked
                    ' label, including any already filled.
                    LFolio2.Text = rdDB1("NumMov")
                    LDescripcion2.Text = rdDB1("Descripcion")
                    LFecha2.Text = rdDB1("Fecha")
                    LFechaFact2.Text = rdDB1("FechaFact")
                    LVolumen2.Text = FormatNumber(rdDB1("Volumen"), 2)
                    LMonto2.Text = FormatCurrency(rdDB1("Monto"))
                    LSaldo2.Text = FormatCurrency(rdDB1("Saldo"))

                    LRazonSocial2.Text = rdDB1("RazonSocial")
                    LSiglas2.Text = rdDB1("Siglas")

                    LDepartamento2.Text = rdDB1("Departamento")
                    LUsuarioMov2.Text = rdDB1("Usuario")
                    LFactura2.Text = rdDB1("Factura")
                    LProducto2.Text = rdDB1("Producto")

                    ' The linked panel becomes visible only after all its labels are filled.
                    PanelAsignado.Visible = True

                    rdDB1.Close()
                Catch
                    ' PanelAsignado is not changed in this Catch, so these texts show only when
                    ' the panel is already visible.
                    LFolio2.Text = "NO ENCONTRADO"
                    LDescripcion2.Text = "NO ENCONTRADO"
                    LFecha2.Text = "NO ENCONTRADO"
                    LFechaFact2.Text = "NO ENCONTRADO"
                    LVolumen2.Text = "NO ENCONTRADO"
                    LMonto2.Text = "NO ENCONTRADO"
                    LSaldo2.Text = "NO ENCONTRADO"

                    LRazonSocial2.Text = "NO ENCONTRADO"
                    LSiglas2.Text = "NO ENCONTRADO"

                    LDepartamento2.Text = "NO ENCONTRADO"
                    LUsuarioMov2.Text = "NO ENCONTRADO"
                    LFactura2.Text = "NO ENCONTRADO"
                    LProducto2.Text = "NO ENCONTRADO"
                End Try
            Else
                rdDB1.Close()
            End If

            ' The main panel is shown even when the linked lookup failed, because the inner Catch
            ' absorbs that failure.
            Panel.Visible = True
            PanelNo.Visible = False
        Catch
            ' Reached for a number that will not convert, a missing movement, or a null in any
            ' column that is not guarded.
            Panel.Visible = False
            PanelNo.Visible = True
        Finally
            ' Runs after both success and failure, so the connection from this call is closed in
            ' every case.
            CnDB1.Close()
            CnDB1 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Turns a database null into an empty string; any other value goes through CStr, so dates and
    ''' numbers show in the current culture's default format.
    ''' </summary>
    Private Function TextoCampo(ByVal Valor As Object) As String
        If IsDBNull(Valor) Then Return ""
        Return CStr(Valor)
    End Function

End Class
