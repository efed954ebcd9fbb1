' Builds a web page that finds one vale from a nine-character code and shows its type, state, key
' dates and invoice data. The code's first two characters are the type and the last seven are the
' vale number. On every request, Page_Load refreshes the session identifier and checks up to four
' permission codes in turn, redirecting away unless one of them grants access. On the first
' request it also fills the product list. The two search buttons build the code, either from the
' scanned text or from the chosen product plus the typed number, and pass it to BuscarVale.
' BuscarVale runs a parameterized query and fills the labels, or shows the error panel, and then
' clears both inputs for the next search.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web.UI.HtmlControls

Public Class consultar_vales
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CCodigoBarras As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RegularExpressionValidator1 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents BtnBuscarPorCodigo As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancel As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' PanelCodigoBarras and PanelTeclado are shown one at a time, toggled by
    ''' BtnBuscarPorTipo_Click, so only one search mode is visible.
    ''' </summary>
    Protected WithEvents PanelCodigoBarras As System.Web.UI.WebControls.Panel
    Protected WithEvents CProducto As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CNumVale As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator3 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents BtnBuscarPorTeclado As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancela As System.Web.UI.WebControls.Button
    Protected WithEvents PanelTeclado As System.Web.UI.WebControls.Panel
    Protected WithEvents BtnBuscarPorTipo As System.Web.UI.WebControls.Button
    Protected WithEvents PanelBusqueda As System.Web.UI.WebControls.Panel
    Protected WithEvents LNumVale As System.Web.UI.WebControls.Label
    Protected WithEvents LTipoVale As System.Web.UI.WebControls.Label
    Protected WithEvents LEstadoVale As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaCreado As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaTransito As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaRecibido As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaCancelado As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaCaducado As System.Web.UI.WebControls.Label
    Protected WithEvents LNumFactura As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LMontoFactura As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' PanelInformacion and PanelError are switched together by BuscarVale, so a search shows
    ''' either the vale details or the not-found message, never both.
    ''' </summary>
    Protected WithEvents PanelInformacion As System.Web.UI.WebControls.Panel
    Protected WithEvents LError As System.Web.UI.WebControls.Label
    Protected WithEvents PanelError As System.Web.UI.WebControls.Panel
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Cuerpo As System.Web.UI.HtmlControls.HtmlGenericControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both session values are recomputed on every request, postbacks included. Any
            ' exception here sends the user to the configured error page with err=1100 before any
            ' permission check runs.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copies the identifier into the hidden field so it is rendered back to the browser
            ' with the page.
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Permisos As ClassSelvoto
        Dim Res As Integer
        Dim CadResumen As String

        Permisos = New ClassSelvoto

        'Verificar si el usario tiene PODER de MODIFICAR VALES
        Res = Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 131)
        ' Permiso results are handled the same way at every level: 0 redirects to the error page,
        ' 1 grants access and shows the user's nickname and number, 2 reports a suspended user,
        ' and -1 falls through to the next permission code. Access is granted as soon as any one
        ' of 131, 133, 135 or 137 returns 1.
        Select Case Res
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'Verificar si el usario tiene PODER de MODIFICAR PRECIOS
                Res = Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 133)
                Select Case Res
                    Case 0
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case -1
                        'Verificar si el usario tiene PODER de AUTORIZAR VALES
                        Res = Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 135)
                        Select Case Res
                            Case 0
                                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                            Case -1
                                'Verificar si el usario tiene PODER de RECIBIR VALES
                                Res = Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 137)
                                Select Case Res
                                    Case 0
                                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                                    Case -1
                                        ' Only reached when all four permission checks return -1.
                                        ' The four session messages are set before redirecting
                                        ' with mensaje=1.
                                        Session("mensaje1") = "Usuario no tiene Privilegios"
                                        Session("mensaje2") = "Privilegio Denegado: Consutar Vales"
                                        Session("mensaje3") = "Opcion: Vales"
                                        Session("mensaje4") = ""
                                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                    Case 1
                                        LUsuario.Text = Permisos.SobreNombre
                                        CNumUsuario.Text = Permisos.NumUsuario
                                    Case 2
                                        Session("mensaje1") = "Usuario Suspendido"
                                        Session("mensaje2") = "Pongase en Contacto con"
                                        Session("mensaje3") = "el Administrador del Sistema"
                                        Session("mensaje4") = ""
                                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                End Select
                            Case 1
                                LUsuario.Text = Permisos.SobreNombre
                                CNumUsuario.Text = Permisos.NumUsuario
                            Case 2
                                Session("mensaje1") = "Usuario Suspendido"
                                Session("mensaje2") = "Pongase en Contacto con"
                                Session("mensaje3") = "el Administrador del Sistema"
                                Session("mensaje4") = ""
                                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                        End Select
                    Case 1
                        LUsuario.Text = Permisos.SobreNombre
                        CNumUsuario.Text = Permisos.NumUsuario
                    Case 2
                        Session("mensaje1") = "Usuario Suspendido"
                        Session("mensaje2") = "Pongase en Contacto con"
                        Session("mensaje3") = "el Administrador del Sistema"
                        Session("mensaje4") = ""
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                End Select
            Case 1
                LUsuario.Text = Permisos.SobreNombre
                CNumUsuario.Text = Permisos.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The product list is bound only on the first request. On postbacks its items come back
        ' from view state, so the selected value is still available to BtnBuscarPorTeclado_Click.
        If Not Page.IsPostBack Then
            Dim Comando As New SqlClient.SqlCommand
            Dim Conexion As SqlClient.SqlConnection = Nothing
            Dim Dts As SqlClient.SqlDataReader = Nothing
            Dim Cadena As String = ""
            Dim ConexionSelvoto As String = Application("Conexion")

            Try
                Conexion = New SqlClient.SqlConnection(ConexionSelvoto)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Only products with Tipo = 2 are listed. Their values become the two-character
                ' type prefix of the manually built code.
                Cadena = "Select Producto, Descripcion " & _
                         "From TProductos " & _
                         "Where Tipo = 2 " & _
                         "Order By Codigo "

                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Cadena
                Dts = Comando.ExecuteReader()

                CProducto.DataSource = Dts
                CProducto.DataBind()

                ' The reader must be closed before the connection is closed below. On failure the
                ' Catch closes both and redirects, so the lines after this Try run only on
                ' success.
                Dts.Close()

            Catch
                If Not Dts Is Nothing Then Dts.Close()
                If Not Conexion Is Nothing Then Conexion.Close()
                ' The SQL text in Cadena is passed along with the error description when the error
                ' page URL is built.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try

            Conexion.Close()
            Conexion = Nothing

            ' Barcode mode is the initial state, so focus starts in the barcode box.
            Javascript.SetFocusControl("CCodigoBarras", Me.Page)

            ' Each input's keypress calls the client-side submitbuscar with the id of the button
            ' that searches from that input.
            CCodigoBarras.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarPorCodigo');")
            CNumVale.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarPorTeclado');")

        End If

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
    Private Sub BtnBuscarPorTipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarPorTipo.Click

        PanelInformacion.Visible = False
        PanelError.Visible = False

        ' The button's own text serves as the mode flag. Each case sets the text matched by the
        ' other case, so both strings must be edited together. Hiding both result panels first
        ' clears any previous result when the mode changes.
        Select Case BtnBuscarPorTipo.Text
            Case "Capturar Codigo Manualmente"
                BtnBuscarPorTipo.Text = "Usar Lector de Codigos de Barras"
                PanelCodigoBarras.Visible = False
                PanelTeclado.Visible = True
                Javascript.SetFocusControl("CNumVale", Me.Page)
            Case "Usar Lector de Codigos de Barras"
                BtnBuscarPorTipo.Text = "Capturar Codigo Manualmente"
                PanelCodigoBarras.Visible = True
                PanelTeclado.Visible = False
                Javascript.SetFocusControl("CCodigoBarras", Me.Page)
        End Select

    End Sub
    ''' <summary>
    ''' Returns to the operations page without a mensaje query value.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
    ''' <summary>
    ''' Same redirect as BtnCancela_Click, for the cancel button in the barcode panel.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
    ''' <summary>
    ''' The scanned text is used as it is, with no padding, so it must already hold the
    ''' two-character type followed by the seven-character number.
    ''' </summary>
    Private Sub BtnBuscarPorCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarPorCodigo.Click
        BuscarVale(CCodigoBarras.Text, "CCodigoBarras")
    End Sub
    Private Sub BtnBuscarPorTeclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarPorTeclado.Click
        ' Pads the product value to two characters and the typed number to seven. For example,
        ' product "5" with number "123" gives "05" + "0000123" = "050000123". PadLeft never
        ' shortens its input, so an eight-digit number would make the code ten characters long,
        ' and BuscarVale would read only the first seven digits of it.
        BuscarVale(CProducto.SelectedItem.Value.PadLeft(2, "0"c) + CNumVale.Text.PadLeft(7, "0"c), "CNumVale")
    End Sub
    ''' <summary>
    ''' Looks up one vale by code and fills the detail labels. Any failure is shown as "not found"
    ''' in the page instead of a redirect, except a failure to open the connection. PonerleFocusA
    ''' names the input that gets focus afterwards, so the user stays in the search mode they used.
    ''' </summary>
    Protected Sub BuscarVale(ByVal CodigoBarras As String, ByVal PonerleFocusA As String)
        Dim Comando As New SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Dts As SqlClient.SqlDataReader = Nothing
        Dim Cadena As String = ""
        Dim ConexionSelvoto As String = Application("Conexion")

        Try
            Conexion = New SqlClient.SqlConnection(ConexionSelvoto)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' The inner joins mean a vale appears only if its type and state exist in TProductos
            ' and TTEstadoVale. The left joins let vales without a series, invoice or company
            ' still be found, with those columns returned as NULL. Convert style 21 cut to
            ' Char(16) gives dates as yyyy-mm-dd hh:mi.
            Cadena = "Select	NumVale, " & _
                            "TipoVale = TProductos.Descripcion, " & _
                            "EstadoVale= TTEstadoVale.Descripcion, " & _
                            "TEmpresas.RazonSocial, " & _
                            "MontoFactura = TFacturas.Monto, " & _
                            "FechaCreado = Convert(Char(16), Fecha, 21),  " & _
                            "FechaTransito = Convert(Char(16), FechaTransito, 21),  " & _
                            "FechaRecibido = Convert(Char(16), FechaRecibido, 21),  " & _
                            "FechaCancelado = Convert(Char(16), FechaCancelado, 21),  " & _
                            "FechaCaducado = Convert(Char(16), FechaCaducado, 21),  " & _
                            "NumFactura = TSeriesFact.Descripcion + Str(TVales.NumFactura) " & _
                     "From TVales Inner Join TProductos On TVales.TipoVale = TProductos.Producto " & _
                            "Inner Join TTEstadoVale On TVales.EstadoVale = TTEstadoVale.EstadoVale " & _
                            "Left Join TSeriesFact On TVales.NumSerie = TSeriesFact.NumSerie " & _
                            "Left Join TFacturas On TVales.NumFactura = TFacturas.NumFactura and TVales.NumSerie = TFacturas.NumSerie " & _
                            "Left Join TEmpresas On TFacturas.NumEmpresa = TEmpresas.NumEmpresa " & _
                     "Where	TVales.NumVale = @NumVale and " & _
                            "TVales.TipoVale = @TipoVale"

            ' Characters 2 to 8 are the number and characters 0 to 1 are the type. For
            ' "050000123", that gives @NumVale = "0000123" and @TipoVale = "05". A code shorter
            ' than nine characters makes Substring throw, and the outer Catch then reports it as
            ' not found.
            Comando.Parameters.AddWithValue("@NumVale", CodigoBarras.Substring(2, 7))
            Comando.Parameters.AddWithValue("@TipoVale", CodigoBarras.Substring(0, 2))

            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Cadena
            Dts = Comando.ExecuteReader()

            ' The return value of Read is not checked. When no row matches, the first Dts(...)
            ' access throws, and the outer Catch shows the not-found message.
            Dts.Read()

            LNumVale.Text = Dts("NumVale")
            LTipoVale.Text = Dts("TipoVale")
            LEstadoVale.Text = Dts("EstadoVale")
            LFechaCreado.Text = Dts("FechaCreado")

            ' Assigning a NULL column to Text throws, and the Catch blanks all four fields
            ' together. So a NULL FechaTransito also hides invoice, company and amount values that
            ' may be present. FormatCurrency uses the server culture's currency format with two
            ' decimals.
            Try
                LFechaTransito.Text = Dts("FechaTransito")
                LNumFactura.Text = Dts("NumFactura")
                LRazonSocial.Text = Dts("RazonSocial")
                LMontoFactura.Text = FormatCurrency(Dts("MontoFactura"), 2)
            Catch
                LFechaTransito.Text = ""
                LNumFactura.Text = ""
                LRazonSocial.Text = ""
                LMontoFactura.Text = ""
            End Try

            ' Each of the remaining dates is NULL until the vale reaches that state, so each has
            ' its own Try and blanks only its own label.
            Try
                LFechaRecibido.Text = Dts("FechaRecibido")
            Catch
                LFechaRecibido.Text = ""
            End Try
            Try
                LFechaCancelado.Text = Dts("FechaCancelado")
            Catch
                LFechaCancelado.Text = ""
            End Try
            Try
                LFechaCaducado.Text = Dts("FechaCaducado")
            Catch
                LFechaCaducado.Text = ""
            End Try

            Dts.Close()

            PanelInformacion.Visible = True
            PanelError.Visible = False
            LError.Text = ""

        Catch
            LError.Text = "NO SE ENCONTRO EL VALE QUE SE ESTABA BUSCANDO"
            PanelError.Visible = True
            PanelInformacion.Visible = False
        End Try

        ' Runs after both the success and not-found paths. Closing the connection also releases a
        ' reader left open when the Catch was taken.
        Conexion.Close()
        Conexion = Nothing
        ' Both inputs are cleared whichever one was used, so the next scan or entry starts empty.
        CCodigoBarras.Text = ""
        CNumVale.Text = ""

        Javascript.SetFocusControl(PonerleFocusA, Me.Page)

    End Sub
End Class
