' Builds and renders a web page for cancelling a voucher invoice. The page holds a form with
' hidden fields, hidden text boxes, read-only labels for company and invoice details, a cancel
' button, an exit button, three radio lists of voucher state changes and three two-column voucher
' grids. The constructor fills shared dependency data on the first instance only.
' FrameworkInitialize then builds the control tree through the __BuildControl functions, and each
' of them also stores its control in a field of the privivan.Cancelar_Factura_Vales base class.
' Rendering is replaced by __Render__control1, which reads the user's option codes and
' configuration from the database, stores some results in Session, writes a script menu gated by
' those codes, and only then renders the form. The string resource pointer must be set before the
' tree is built, and the form must stay the page's first child.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    ''' <summary>
    ''' Page class that the request pipeline instantiates for Cancelar_Factura_Vales.aspx. It
    ''' inherits the behaviour and the control fields from privivan.Cancelar_Factura_Vales, so every
    ''' field assigned here (idenvalidar, Titulo, CNumFactura, the grids and so on) must exist there
    ''' with a matching type. IRequiresSessionState gives the render method read and write access to
    ''' Session. IHttpAsyncHandler lets the request run through the asynchronous page entry points
    ''' further down.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class facturacion_mantenimiento_facturas_cancelar_factura_vales_aspx
        Inherits privivan.Cancelar_Factura_Vales
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of this page class. It is False until the first constructor run
        ''' fills the two shared objects below, and True from then on, so later instances reuse
        ''' those objects instead of rebuilding them.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Stays Nothing after the constructor. FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and the page's stored markup blocks are then read through that
        ''' pointer.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the five dependency paths listed in the constructor. It is
        ''' built once and then attached to each new instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' Set on every instance, outside the first-run block, because this is per-instance
            ' state that tells the page where it lives in the application (under
            ' facturacion/mantenimiento_facturas).
            Me.AppRelativeVirtualPath = "~/facturacion/mantenimiento_facturas/Cancelar_Factura_Vales.aspx"
            ' First-instance-only setup. The shared fields are filled here, and after
            ' __initialized turns True each later instance skips straight to the timeout and
            ' compatibility settings.
            If Not __initialized Then
                __stringResource = Nothing
                ' New String(4) creates five slots, indices 0 to 4, which matches the five paths
                ' assigned below. Adding a sixth dependency needs the bound raised to 5.
                Dim dependencies As String() = New String(4) {}
                dependencies(0) = "~/facturacion/mantenimiento_facturas/Cancelar_Factura_Vales.aspx"
                dependencies(1) = "~/facturacion/mantenimiento_facturas/Cancelar_Factura_Vales.aspx.vb"
                dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
                dependencies(3) = "~/comunes/arriba.asp"
                dependencies(4) = "~/comunes/idents.asp"
                ' The list covers the page markup, its code file and three shared include pages.
                ' ASP.NET watches these paths, so an edit to any of them makes the page stale and
                ' it is rebuilt on the next request.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is counted in seconds. 30,000,000 seconds divided by 86,400 seconds
            ' per day is about 347 days, so in practice a request on this page is not cut off by
            ' the timeout.
            Me.Server.ScriptTimeout = 30000000
            ' AspCompatMode True makes the page run on a single-threaded apartment thread, as
            ' classic COM components expect. The ASP include pages listed as dependencies share
            ' the same settings.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers by name, such as Page_Load. Any
        ''' lifecycle handler of the base class has to be attached explicitly, or it will not run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Creates the hidden input idenvalidar. The control is stored in the base-class field
        ''' before it is returned, so base-class code and the form share one instance. ID and Name
        ''' are both set to the same string, so the posted form key and the client element id agree.
        ''' The three hidden-input builders that follow use the same pattern.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.idenvalidar = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar"
            __ctrl.Name = "idenvalidar"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Second hidden field, idenvalidar2. It sits right after idenvalidar in the form, with
        ''' only a line break between the two.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.idenvalidar2 = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar2"
            __ctrl.Name = "idenvalidar2"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field adaptador. Like the others it only carries a value to and from the browser
        ''' and is never shown.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.adaptador = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "adaptador"
            __ctrl.Name = "adaptador"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field opcion. This posted field is a separate thing from the Boolean opcionNN
        ''' locals in the render method, which come from database rows and not from this input.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.opcion = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "opcion"
            __ctrl.Name = "opcion"
            Return __ctrl
        End Function

        ''' <summary>
        ''' The title text is added as a parsed literal child rather than through the Text property.
        ''' The label renders that child, and assigning Text later replaces it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As Label = New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Cancelar Factura de Vales"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Text boxes with Visible False are not rendered at all, so the browser neither sees them
        ''' nor posts them back. Their Text survives between postbacks only through view state,
        ''' which makes them server-side holders for the company, invoice, series, user, payment and
        ''' electronic-invoice values. The five builders that follow match this one except for the
        ''' ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumEmpresa() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumEmpresa = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEmpresa"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Invoice-number holder. It is hidden like CNumEmpresa and is added to the same table cell
        ''' right after it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumFactura() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumFactura = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumFactura"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Series holder. Same hidden single-column setup as the other C-prefixed boxes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumSerie() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumSerie = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumSerie"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' User-number holder, built the same way.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holder for CPasarPago, built the same way. It is the last box added before the
        ''' line-break literal that separates it from CFacturaElectronica.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCPasarPago() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CPasarPago = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CPasarPago"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Electronic-invoice holder. It is added after a whitespace literal and closes the first
        ''' table cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCFacturaElectronica() As TextBox
            Dim __ctrl As TextBox = New TextBox()
            Me.CFacturaElectronica = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CFacturaElectronica"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Styled through the Labels CSS class instead of bold font. It sits in the header row next
        ''' to the text Usuario: and starts with no text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As Label = New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Empty at build time, like the labels that follow. This page class sets no Text on it, so
        ''' its value must come from the base class.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRazonSocial() As Label
            Dim __ctrl As Label = New Label()
            Me.LRazonSocial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRazonSocial"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Bold value cell next to the RFC caption in the company table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRFC() As Label
            Dim __ctrl As Label = New Label()
            Me.LRFC = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRFC"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' The address shares a cell with LCiudad. A non-breaking space literal goes between the
        ''' two.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLDireccion() As Label
            Dim __ctrl As Label = New Label()
            Me.LDireccion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LDireccion"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLCiudad() As Label
            Dim __ctrl As Label = New Label()
            Me.LCiudad = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LCiudad"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Invoice label in extra-small, bold, underlined type. Stored markup is written right
        ''' before it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLFactura() As Label
            Dim __ctrl As Label = New Label()
            Me.LFactura = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LFactura"
            __ctrl.Font.Bold = True
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Font.Underline = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' The raw style attribute set through IAttributeAccessor is rendered as written, alongside
        ''' the style that Font.Bold and ForeColor produce.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLInfoAdicional() As Label
            Dim __ctrl As Label = New Label()
            Me.LInfoAdicional = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "LInfoAdicional"
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.Black
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLConcepto() As Label
            Dim __ctrl As Label = New Label()
            Me.LConcepto = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LConcepto"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Amount value that sits next to the Monto caption, in the same row as the concept.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLMonto() As Label
            Dim __ctrl As Label = New Label()
            Me.LMonto = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "LMonto"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Invoice-type value, bold and black, on the row that also carries the issue date and the
        ''' debt.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLTipoFactura() As Label
            Dim __ctrl As Label = New Label()
            Me.LTipoFactura = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "LTipoFactura"
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.Black
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLFecha_Emision() As Label
            Dim __ctrl As Label = New Label()
            Me.LFecha_Emision = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LFecha_Emision"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Debt value, the only label drawn in red. Stored markup is written right after it, before
        ''' the cancel button.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLAdeudo() As Label
            Dim __ctrl As Label = New Label()
            Me.LAdeudo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "LAdeudo"
            __ctrl.Font.Bold = True
            __ctrl.ForeColor = System.Drawing.Color.Red
            Return __ctrl
        End Function

        ''' <summary>
        ''' The cancel button is a BtnVELLARO.BotonEnviar, not a standard Button. Besides its
        ''' caption it gets a second string property, TextoEnviando, set to ESPERE....
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnCancela() As BtnVELLARO.BotonEnviar
            Dim __ctrl As BtnVELLARO.BotonEnviar = New BtnVELLARO.BotonEnviar()
            Me.BtnCancela = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnCancela"
            __ctrl.Text = "Proceder con la Cancelacion"
            __ctrl.TextoEnviando = "ESPERE..."
            Return __ctrl
        End Function

        ''' <summary>
        ''' Standard postback button with the caption Salir. Its click is handled outside this
        ''' class, if at all.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnSalir() As Button
            Dim __ctrl As Button = New Button()
            Me.BtnSalir = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "BtnSalir"
            __ctrl.Text = "Salir"
            Return __ctrl
        End Function

        ''' <summary>
        ''' The three radio lists share one value scheme: 3 for the row that ends in Vales en
        ''' Almacen, 6 for the row that ends in Vales Cancelados, and 0 for the Dejar como row that
        ''' leaves vouchers as they are. The selected value therefore names the target state
        ''' whichever list it comes from. In this list 3 is preselected.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "3"
            __ctrl.Selected = True
            __ctrl.Text = "Vales Vendidos -> Vales en Almacen"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "6"
            __ctrl.Text = "Vales Vendidos -> Vales Cancelados"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "0"
            __ctrl.Text = "Dejar como Vendidos"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Items are added in display order, so the index of each choice is 0 for the row to
        ''' Almacen, 1 for the row to Cancelados and 2 for leaving them unchanged.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim __ctrl1 As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(__ctrl2)
            Dim __ctrl3 As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(__ctrl3)
        End Sub

        ''' <summary>
        ''' Radio list for sold vouchers. The list lives in the first of three side-by-side cells,
        ''' and the other two cells hold the received and cancelled lists.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRadioVendidos() As RadioButtonList
            Dim __ctrl As RadioButtonList = New RadioButtonList()
            Me.RadioVendidos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadioVendidos"
            __ctrl.CssClass = "Labels"
            Me.__BuildControl__control2(__ctrl.Items)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Received-vouchers list. Its values and its preselected 3 match the sold list, and only
        ''' the texts differ.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control7() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "3"
            __ctrl.Selected = True
            __ctrl.Text = "Vales Recibidos -> Vales en Almacen"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "6"
            __ctrl.Text = "Vales Recibidos -> Vales Cancelados"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control9() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "0"
            __ctrl.Text = "Dejar como Recibidos"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control6(ByVal __ctrl As ListItemCollection)
            Dim __ctrl1 As ListItem = Me.__BuildControl__control7()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(__ctrl2)
            Dim __ctrl3 As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(__ctrl3)
        End Sub

        ''' <summary>
        ''' Same construction as RadioVendidos, plus the raw Z-INDEX style.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRadioRecibidos() As RadioButtonList
            Dim __ctrl As RadioButtonList = New RadioButtonList()
            Me.RadioRecibidos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "RadioRecibidos"
            __ctrl.CssClass = "Labels"
            Me.__BuildControl__control6(__ctrl.Items)
            Return __ctrl
        End Function

        ''' <summary>
        ''' The cancelled list offers only two choices, 3 and 0. Unlike the other two lists, its
        ''' default is 0, which leaves the vouchers as cancelled.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control11() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "3"
            __ctrl.Text = "Vales Cancelados -> Vales en Almacen"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control12() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "0"
            __ctrl.Selected = True
            __ctrl.Text = "Dejar como Cancelados"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control10(ByVal __ctrl As ListItemCollection)
            Dim __ctrl1 As ListItem = Me.__BuildControl__control11()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As ListItem = Me.__BuildControl__control12()
            __ctrl.Add(__ctrl2)
        End Sub

        ''' <summary>
        ''' Third radio list. With two items, index 0 is the move to Almacen and index 1 is leaving
        ''' the vouchers cancelled.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRadioCancelados() As RadioButtonList
            Dim __ctrl As RadioButtonList = New RadioButtonList()
            Me.RadioCancelados = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "RadioCancelados"
            __ctrl.CssClass = "Labels"
            Me.__BuildControl__control10(__ctrl.Items)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Grid header style. FromArgb(0, 0, 153) is the same colour as the #000099 row background
        ''' in the table markup, because 153 is 0x99. The other two grids copy this style, so a
        ''' change here should be repeated there.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control16(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' BoundColumn binds to a field by name. Whatever data source is bound to this grid must
        ''' supply NumVale and TipoVale, or the bind fails with an error naming the missing field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control15() As BoundColumn
            Dim __ctrl As BoundColumn = New BoundColumn()
            __ctrl.DataField = "NumVale"
            __ctrl.HeaderText = "No. Vale"
            Me.__BuildControl__control16(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As BoundColumn
            Dim __ctrl As BoundColumn = New BoundColumn()
            __ctrl.DataField = "TipoVale"
            __ctrl.HeaderText = "Tipo Vale"
            Me.__BuildControl__control18(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Columns are added in order, so No. Vale is column 0 and Tipo Vale is column 1.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control14(ByVal __ctrl As DataGridColumnCollection)
            Dim __ctrl1 As BoundColumn = Me.__BuildControl__control15()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As BoundColumn = Me.__BuildControl__control17()
            __ctrl.Add(__ctrl2)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control19(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        ''' <summary>
        ''' Grid for sold vouchers. PageSize 5 and the numeric pager take effect only if AllowPaging
        ''' is turned on, which this builder does not do. With paging on, 12 rows would give pages
        ''' of 5, 5 and 2. AutoGenerateColumns False limits the grid to the two bound columns.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDatosVendidos() As DataGrid
            Dim __ctrl As DataGrid = New DataGrid()
            Me.DatosVendidos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "DatosVendidos"
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Width = New Unit(95.0R, UnitType.Percentage)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.PageSize = 5
            __ctrl.AutoGenerateColumns = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            Me.__BuildControl__control13(__ctrl.HeaderStyle)
            Me.__BuildControl__control14(__ctrl.Columns)
            Me.__BuildControl__control19(__ctrl.PagerStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control22() As BoundColumn
            Dim __ctrl As BoundColumn = New BoundColumn()
            __ctrl.DataField = "NumVale"
            __ctrl.HeaderText = "No. Vale"
            Me.__BuildControl__control23(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control24() As BoundColumn
            Dim __ctrl As BoundColumn = New BoundColumn()
            __ctrl.DataField = "TipoVale"
            __ctrl.HeaderText = "Tipo Vale"
            Me.__BuildControl__control25(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control21(ByVal __ctrl As DataGridColumnCollection)
            Dim __ctrl1 As BoundColumn = Me.__BuildControl__control22()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As BoundColumn = Me.__BuildControl__control24()
            __ctrl.Add(__ctrl2)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control26(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        ''' <summary>
        ''' Grid for received vouchers, built identically to DatosVendidos through its own copies of
        ''' the style and column helpers.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDatosRecibidos() As DataGrid
            Dim __ctrl As DataGrid = New DataGrid()
            Me.DatosRecibidos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "DatosRecibidos"
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Width = New Unit(95.0R, UnitType.Percentage)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.PageSize = 5
            __ctrl.AutoGenerateColumns = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            Me.__BuildControl__control20(__ctrl.HeaderStyle)
            Me.__BuildControl__control21(__ctrl.Columns)
            Me.__BuildControl__control26(__ctrl.PagerStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control27(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control30(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control29() As BoundColumn
            Dim __ctrl As BoundColumn = New BoundColumn()
            __ctrl.DataField = "NumVale"
            __ctrl.HeaderText = "No. Vale"
            Me.__BuildControl__control30(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control32(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control31() As BoundColumn
            Dim __ctrl As BoundColumn = New BoundColumn()
            __ctrl.DataField = "TipoVale"
            __ctrl.HeaderText = "Tipo Vale"
            Me.__BuildControl__control32(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control28(ByVal __ctrl As DataGridColumnCollection)
            Dim __ctrl1 As BoundColumn = Me.__BuildControl__control29()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As BoundColumn = Me.__BuildControl__control31()
            __ctrl.Add(__ctrl2)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control33(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        ''' <summary>
        ''' Grid for cancelled vouchers, the third identical copy. All three grids sit in the last
        ''' table row, each under its radio list.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDatosCancelados() As DataGrid
            Dim __ctrl As DataGrid = New DataGrid()
            Me.DatosCancelados = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            __ctrl.ID = "DatosCancelados"
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Width = New Unit(95.0R, UnitType.Percentage)
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.PageSize = 5
            __ctrl.AutoGenerateColumns = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            Me.__BuildControl__control27(__ctrl.HeaderStyle)
            Me.__BuildControl__control28(__ctrl.Columns)
            Me.__BuildControl__control33(__ctrl.PagerStyle)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the single server form. The onsubmit attribute calls subm(), which the render
        ''' method defines as an empty script function. Children are added in markup order, so the
        ''' hidden inputs come first, then the layout table with the labels, the buttons, the radio
        ''' lists and the grids. CreateResourceBasedLiteralControl takes its markup from the page's
        ''' string resource, which is why the pointer has to be set first.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            __ctrl.Name = "forma"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim ctlIdenvalidar As HtmlInputHidden = Me.__BuildControlidenvalidar()
            __parser.AddParsedSubObject(ctlIdenvalidar)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlIdenvalidar2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            __parser.AddParsedSubObject(ctlIdenvalidar2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlAdaptador As HtmlInputHidden = Me.__BuildControladaptador()
            __parser.AddParsedSubObject(ctlAdaptador)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlOpcion As HtmlInputHidden = Me.__BuildControlopcion()
            __parser.AddParsedSubObject(ctlOpcion)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41016, 1003, True))
            ' Opens the outer TablaPrincipal table. The title label goes in its first row.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            __parser.AddParsedSubObject(ctlTitulo)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlCNumEmpresa As TextBox = Me.__BuildControlCNumEmpresa()
            __parser.AddParsedSubObject(ctlCNumEmpresa)
            Dim ctlCNumFactura As TextBox = Me.__BuildControlCNumFactura()
            __parser.AddParsedSubObject(ctlCNumFactura)
            Dim ctlCNumSerie As TextBox = Me.__BuildControlCNumSerie()
            __parser.AddParsedSubObject(ctlCNumSerie)
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            __parser.AddParsedSubObject(ctlCNumUsuario)
            Dim ctlCPasarPago As TextBox = Me.__BuildControlCPasarPago()
            __parser.AddParsedSubObject(ctlCPasarPago)
            ' Only whitespace, placed between CPasarPago and CFacturaElectronica so that the
            ' markup layout keeps its line break.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim ctlCFacturaElectronica As TextBox = Me.__BuildControlCFacturaElectronica()
            __parser.AddParsedSubObject(ctlCFacturaElectronica)
            ' Starts the blue section table. Its header row reads Datos de Empresa and Usuario:,
            ' and LUsuario follows inside that cell.
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos de Empresa</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(ctlLUsuario)
            ' Opens the nested company table Table1, with the Razon Social caption before its
            ' value label.
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table id=""Table1"" class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Razon Social</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLRazonSocial As Label = Me.__BuildControlLRazonSocial()
            __parser.AddParsedSubObject(ctlLRazonSocial)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>RFC</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLRFC As Label = Me.__BuildControlLRFC()
            __parser.AddParsedSubObject(ctlLRFC)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Direccion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">"))
            Dim ctlLDireccion As Label = Me.__BuildControlLDireccion()
            __parser.AddParsedSubObject(ctlLDireccion)
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            Dim ctlLCiudad As Label = Me.__BuildControlLCiudad()
            __parser.AddParsedSubObject(ctlLCiudad)
            ' Stored markup is placed between the city label and the invoice label.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42019, 478, True))
            Dim ctlLFactura As Label = Me.__BuildControlLFactura()
            __parser.AddParsedSubObject(ctlLFactura)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Comentarios</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLInfoAdicional As Label = Me.__BuildControlLInfoAdicional()
            __parser.AddParsedSubObject(ctlLInfoAdicional)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Concepto</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">"))
            Dim ctlLConcepto As Label = Me.__BuildControlLConcepto()
            __parser.AddParsedSubObject(ctlLConcepto)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Monto</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLMonto As Label = Me.__BuildControlLMonto()
            __parser.AddParsedSubObject(ctlLMonto)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Tipo Factura</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLTipoFactura As Label = Me.__BuildControlLTipoFactura()
            __parser.AddParsedSubObject(ctlLTipoFactura)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Fecha Emision</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLFechaEmision As Label = Me.__BuildControlLFecha_Emision()
            __parser.AddParsedSubObject(ctlLFechaEmision)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Adeudo</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim ctlLAdeudo As Label = Me.__BuildControlLAdeudo()
            __parser.AddParsedSubObject(ctlLAdeudo)
            ' Stored markup is placed between the debt label and the cancel button.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42497, 326, True))
            Dim ctlBtnCancela As BtnVELLARO.BotonEnviar = Me.__BuildControlBtnCancela()
            __parser.AddParsedSubObject(ctlBtnCancela)
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim ctlBtnSalir As Button = Me.__BuildControlBtnSalir()
            __parser.AddParsedSubObject(ctlBtnSalir)
            ' Stored markup is placed between the exit button and the first radio list.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42823, 287, True))
            Dim ctlRadioVendidos As RadioButtonList = Me.__BuildControlRadioVendidos()
            __parser.AddParsedSubObject(ctlRadioVendidos)
            ' Each radio list gets a cell with width 33%, so the three lists split the row roughly
            ' into thirds.
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" width=""33%"" align=""middle"">"))
            Dim ctlRadioRecibidos As RadioButtonList = Me.__BuildControlRadioRecibidos()
            __parser.AddParsedSubObject(ctlRadioRecibidos)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" width=""33%"" align=""middle"">"))
            Dim ctlRadioCancelados As RadioButtonList = Me.__BuildControlRadioCancelados()
            __parser.AddParsedSubObject(ctlRadioCancelados)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">"))
            ' The grid row mirrors the radio row above it. Sold, received and cancelled grids line
            ' up under their matching lists.
            Dim ctlDatosVendidos As DataGrid = Me.__BuildControlDatosVendidos()
            __parser.AddParsedSubObject(ctlDatosVendidos)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">"))
            Dim ctlDatosRecibidos As DataGrid = Me.__BuildControlDatosRecibidos()
            __parser.AddParsedSubObject(ctlDatosRecibidos)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">"))
            Dim ctlDatosCancelados As DataGrid = Me.__BuildControlDatosCancelados()
            __parser.AddParsedSubObject(ctlDatosCancelados)
            ' Closes every table and cell that the earlier literals opened, which ends the form's
            ' content.
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab))
            Return __ctrl
        End Function

        ''' <summary>
        ''' InitializeCulture runs first, so culture settings are in place before any control is
        ''' created. The form becomes the page's only parsed child. SetRenderMethodDelegate then
        ''' replaces the default child rendering with __Render__control1, which writes the
        ''' surrounding page and renders the form itself as Controls(0).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As facturacion_mantenimiento_facturas_cancelar_factura_vales_aspx)
            Me.InitializeCulture()
            Dim __ctrl1 As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the entire response for the page. It reads the user's authorised option codes and
        ''' several configuration values from the database, then writes the menu script. Each menu
        ''' entry is written only when the matching code was found. Last come the script for subm(),
        ''' the opening of the body, and the form. Any database error escapes after the Finally
        ''' block, so in that case no menu and no form are written.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Stored markup from the string resource opens the document.
            Me.WriteUTF8ResourceString(__w, 43110, 431, True)
            ' One Boolean per option code, named after the code whose row turns it on. A new menu
            ' gate needs its own flag, a matching Case in the loop below, and a test in the
            ' writing code.
            Dim opcion11, opcion12, opcion13, opcion14, opcion15 As Boolean
            Dim opcion21, opcion22, opcion23, opcion24, opcion25 As Boolean
            Dim opcion31, opcion32, opcion33, opcion34 As Boolean
            Dim opcion41, opcion42, opcion43, opcion44 As Boolean
            Dim opcion53, opcion57, opcion59, opcion61, opcion63, opcion65, opcion67, opcion69 As Boolean
            Dim opcion73, opcion75, opcion77, opcion79, opcion81, opcion83, opcion85, opcion87, opcion89 As Boolean
            Dim opcion91, opcion93, opcion95, opcion99, opcion101, opcion107 As Boolean
            Dim opcion111, opcion112, opcion113, opcion114 As Boolean
            Dim opcion127, opcion129, opcion130, opcion131, opcion133, opcion135, opcion137, opcion139, opcion150 As Boolean
            Dim habilitado, modoDespacho, hayCentros As Boolean
            Dim cortesPC As String
            Dim menuCentros As String
            Dim sql As String
            Dim comando As SqlCommand
            Dim conexion As SqlConnection
            ' Key for the user lookup. If the session has no idenvalidar value, CStr yields
            ' Nothing, and the query parameter below turns that into an empty string.
            Dim identificador As String = CStr(Session("idenvalidar"))
            conexion = Nothing
            comando = New SqlCommand()
            Dim lector As SqlDataReader = Nothing
            ' The connection string comes from application state, so every page that reads
            ' Application Conexion talks to the same database.
            Dim conexionBD As String = CStr(Application("Conexion"))
            sql = ""
            cortesPC = ""
            opcion11 = False
            opcion12 = False
            opcion13 = False
            opcion14 = False
            opcion15 = False
            opcion31 = False
            opcion32 = False
            opcion93 = False
            opcion33 = False
            opcion34 = False
            opcion21 = False
            opcion22 = False
            opcion23 = False
            opcion24 = False
            opcion25 = False
            opcion41 = False
            opcion42 = False
            opcion43 = False
            opcion44 = False
            opcion95 = False
            opcion53 = False
            modoDespacho = False
            habilitado = False
            opcion111 = False
            opcion112 = False
            opcion113 = False
            opcion114 = False
            opcion91 = False
            opcion101 = False
            opcion139 = False
            opcion65 = False
            opcion67 = False
            opcion107 = False
            opcion57 = False
            opcion59 = False
            opcion61 = False
            opcion63 = False
            opcion73 = False
            opcion75 = False
            opcion77 = False
            opcion79 = False
            opcion99 = False
            opcion133 = False
            opcion81 = False
            opcion83 = False
            opcion85 = False
            opcion87 = False
            opcion89 = False
            opcion130 = False
            opcion131 = False
            opcion135 = False
            opcion137 = False
            opcion69 = False
            hayCentros = False
            opcion127 = False
            opcion129 = False
            opcion150 = False
            ' The connection is created before Try, so the Finally block can always close it.
            ' Close on a connection that never opened does nothing.
            conexion = New SqlConnection(conexionBD)
            Try
            conexion.Open()
            comando.Connection = conexion
            ' The left outer join makes a user with no authorised options still return one row,
            ' with a NULL opcion. The identifier is sent as the parameter @identificador.
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
            lector = comando.ExecuteReader()
            ' Each row turns on at most one flag. Duplicate codes set the same flag twice without
            ' harm. A code not listed matches no Case and is ignored, and so is a NULL, which
            ' becomes an empty string.
            While lector.Read()
                Select Case If(IsDBNull(lector("opcion")), "", lector("opcion"))
                    Case "11"
                        opcion11 = True
                    Case "12"
                        opcion12 = True
                    Case "13"
                        opcion13 = True
                    Case "14"
                        opcion14 = True
                    Case "15"
                        opcion15 = True
                    Case "31"
                        opcion31 = True
                    Case "32"
                        opcion32 = True
                    Case "93"
                        opcion93 = True
                    Case "33"
                        opcion33 = True
                    Case "34"
                        opcion34 = True
                    Case "21"
                        opcion21 = True
                    Case "22"
                        opcion22 = True
                    Case "23"
                        opcion23 = True
                    Case "24"
                        opcion24 = True
                    Case "25"
                        opcion25 = True
                    Case "41"
                        opcion41 = True
                    Case "42"
                        opcion42 = True
                    Case "43"
                        opcion43 = True
                    Case "44"
                        opcion44 = True
                    Case "69"
                        opcion69 = True
                    Case "95"
                        opcion95 = True
                    Case "53"
                        opcion53 = True
                    Case "91"
                        opcion91 = True
                    Case "101"
                        opcion101 = True
                    Case "139"
                        opcion139 = True
                    Case "65"
                        opcion65 = True
                    Case "67"
                        opcion67 = True
                    Case "111"
                        opcion111 = True
                    Case "112"
                        opcion112 = True
                    Case "113"
                        opcion113 = True
                    Case "114"
                        opcion114 = True
                    Case "57"
                        opcion57 = True
                    Case "59"
                        opcion59 = True
                    Case "61"
                        opcion61 = True
                    Case "63"
                        opcion63 = True
                    Case "73"
                        opcion73 = True
                    Case "75"
                        opcion75 = True
                    Case "77"
                        opcion77 = True
                    Case "79"
                        opcion79 = True
                    Case "133"
                        opcion133 = True
                    Case "131"
                        opcion131 = True
                    Case "135"
                        opcion135 = True
                    Case "137"
                        opcion137 = True
                    Case "99"
                        opcion99 = True
                    Case "81"
                        opcion81 = True
                    Case "83"
                        opcion83 = True
                    Case "85"
                        opcion85 = True
                    Case "87"
                        opcion87 = True
                    Case "89"
                        opcion89 = True
                    Case "130"
                        opcion130 = True
                    Case "127"
                        opcion127 = True
                    Case "129"
                        opcion129 = True
                    Case "150"
                        opcion150 = True
                    Case "107"
                        opcion107 = True
                End Select
            End While
            ' The reader must be closed before the same command runs the next query, because the
            ' connection allows only one open reader. Clearing the parameters drops
            ' @identificador, which the later queries do not use.
            lector.Close()
            comando.Parameters.Clear()
            ' SUBSTRING in SQL Server is 1-based, so this takes the fifth character of
            ' OpcionesEstacion. For a value such as 0000100, the fifth character is 1 and cortesPC
            ' becomes 1. If there is no station row, cortesPC stays empty, Session cortesPC is
            ' left as it was, and neither opcion53 block near the end of the Operacion menu is
            ' written.
            sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                If lector("Opcion") = "1" Then
                    cortesPC = "1"
                    Session("cortesPC") = "1"
                Else
                    cortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            End While
            lector.Close()
            sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"
            sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            ' The session value is reset to 0 before the query, so a missing configuration row
            ' leaves electronic invoicing off. In that case MetodoFacturacionE is left as it was.
            Session("FacturacionElectronica") = "0"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                ' The thirteenth character of the CodigoProducto value chooses the mode. With 1,
                ' electronic invoicing is on and the method is BUZONFISCAL. With 2, it is on and
                ' the method is empty. With any other character, it is off and the method is
                ' empty.
                If lector("FE") = "1" Or lector("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If lector("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = ""
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = ""
                End If
            End While
            lector.Close()
            ' Both the variable name and its value are trimmed before comparison. A value of
            ' exactly 0 leaves modoDespacho False, and any other value turns it on. With no row,
            ' modoDespacho stays False, and the dispatcher entry of the Operacion menu is not
            ' written.
            sql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                If lector("ModoDeDespacho") = "0" Then
                    modoDespacho = False
                Else
                    modoDespacho = True
                End If
            End While
            lector.Close()
            menuCentros = ""
            ' Centres with NumCentro 0 or below, and rows described as BORRADO., are left out.
            ' Each remaining row adds one menu entry, and any row at all sets hayCentros.
            sql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                ' Each centre becomes one aI(...) entry of the menu script, in the form
                ' text=<encoded Descripcion>;url=...?NumCentro=<n>;. The string is only written inside the
                ' Reportes submenu, and only when opcion59 is set.
                menuCentros = menuCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(lector("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(lector("NumCentro")) & ";"");"
                hayCentros = True
            End While
            ' The flag is True unless the user holds both 12 and 114 while holding none of 69, 95
            ' or 53. For example, codes 12 and 114 alone give False, and adding 53 gives True
            ' again.
            habilitado = True
            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
                habilitado = False
            End If
            lector.Close()
            Finally
                ' Runs on both success and failure. Closing a reader that is already closed has no
                ' effect, so the explicit Close calls above do not conflict with this one.
                If lector IsNot Nothing Then lector.Close()
                conexion.Close()
            End Try
            Me.WriteUTF8ResourceString(__w, 43541, 2127, False)
            ' Loads the menu script and opens the top-level block. The block closes at the first
            ' brace written before the Operacion submenu starts.
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            ' Top-level entries. Consultas needs 129, while Reportes, Vales and Modulos are always
            ' written. Facturación and Facturación Empresas have different code sets: the first
            ' accepts 150, 99 and 133 but not 75 or 77, and the second accepts 75 and 77 but not
            ' 99, 133 or 150.
            If opcion129 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            ' Closes the top-level block and opens the Operacion submenu. Each later section
            ' follows the same pattern of closing the previous block and opening the next with its
            ' own margin, style and offset.
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Code 13 gates all five ticket and manual sales entries. The two centre variants also
            ' need hayCentros, which is set only when the centre query returned at least one row.
            If opcion13 Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
                If hayCentros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If hayCentros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
            End If
            If opcion87 Then
                __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If opcion85 Then
                __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            ' Some entries come from stored markup instead of literal strings. Which block is
            ' written depends only on the flag tested.
            If opcion107 Then
                Me.WriteUTF8ResourceString(__w, 45668, 384, True)
            End If
            If opcion23 Then
                Me.WriteUTF8ResourceString(__w, 46052, 350, True)
            End If
            ' When opcion53 is set, the value of cortesPC picks one of two stored blocks: 0 gives
            ' the first and 1 gives the second. When it is still empty, neither block is written.
            If opcion53 And cortesPC = "0" Then
                Me.WriteUTF8ResourceString(__w, 46402, 340, True)
            End If
            If opcion53 And cortesPC = "1" Then
                Me.WriteUTF8ResourceString(__w, 46742, 680, True)
            End If
            If opcion101 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If opcion139 Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If opcion127 Then
                Me.WriteUTF8ResourceString(__w, 47422, 333, True)
            End If
            If opcion65 Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            ' The dispatcher entry needs both code 53 and a ModoDeDespacho value other than 0.
            If opcion53 And modoDespacho Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            If opcion67 And Not opcion67 Then
                __w.Write(vbCrLf & "aI(""text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=")
                __w.Write(Session("idenvalidar"))
                __w.Write(";"");" & vbCrLf)
            End If
            ' Stored markup follows the Operacion entries and comes before the report entries.
            Me.WriteUTF8ResourceString(__w, 47755, 1038, True)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            ' The Gasolinera group writes, in order, Gasolinera, Credito y Debito, the centre
            ' entries, Personalizados and Especiales. Code 59 also adds the monthly invoice report
            ' under Facturacion.
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                __w.Write(menuCentros)
                __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If opcion61 Then
                __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
            End If
            If opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            ' Closes the report entries and opens the Facturacion submenu.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' The opcion number in the listar_empresas_factura.aspx links is a separate scheme
            ' from the permission codes. Rapida uses 4, Tickets 5 and PV 8, and the Facturacion
            ' Empresas and Vales menus use 2, 7, 1 and 9.
            If opcion79 Then
                __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If opcion99 Then
                __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If opcion150 Then
                __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If opcion83 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If opcion87 Then
                __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            ' A stored block is written when any of ten invoicing codes is present. This set
            ' differs from the one that shows the top-level Facturación entry, so the two can
            ' disagree.
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                Me.WriteUTF8ResourceString(__w, 48793, 456, True)
            End If
            If opcion81 Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            ' Opens the Facturacion Empresas submenu. Its entries depend on codes 77, 75 and 73,
            ' and automatic invoicing needs 73 or 77.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion77 Then
                Me.WriteUTF8ResourceString(__w, 49249, 289, True)
            End If
            If opcion75 Then
                __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If opcion73 Then
                __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            If opcion73 Or opcion77 Then
                __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            ' Opens the Vales submenu. Consultar Vales needs any one of 131, 133, 135 or 137.
            ' Create and print need 131, voucher invoices need 133, state changes need 135, and
            ' expiry and inventory need 137.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion131 Or opcion133 Or opcion135 Or opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion131 Then
                __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
            End If
            If opcion131 Then
                __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
            End If
            If opcion133 Then
                __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
            End If
            If opcion135 Then
                __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                ' The inventory link opens abrir_pagina.htm and passes the report address, with
                ' its own query string, as the liga parameter, plus loca and nomb.
                __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            ' Closes the Vales block and the menu script element.
            __w.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(__w, 49538, 1305, False)
            ' Defines subm(), the function the form's onsubmit calls. Its body is empty, so
            ' submission goes ahead unchanged. The string then closes head and opens body, which
            ' places all of the earlier output in the document head.
            __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/privivan/js/Calendar.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            ' UCase makes the check case-insensitive. When the configured database is not SELVOTO,
            ' its name is shown at the top of the page.
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            ' Closes the font element opened before the database name check.
            __w.Write("</font>" & vbCrLf)
            __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
            ' Renders the form at this point in the body. Controls(0) is the form only because
            ' __BuildControlTree adds it as the page's single parsed child.
            parameterContainer.Controls(0).RenderControl(__w)
            ' Closes body and html, ending the response markup.
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' The order matters. The string resource pointer must be set before __BuildControlTree,
        ''' whose literals read from it. Dependencies are attached once the tree exists.
        ''' ValidateInput makes later reads of form, query string and cookie values check for
        ''' markup-like input and throw on a match.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Constant identifying this page type. ASP.NET uses it to tie view state to the page, so
        ''' posted view state is checked against this value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -837930976
        End Function

        ''' <summary>
        ''' Hands the request to the page's asynchronous processing, so the page runs as an
        ''' asynchronous handler. EndProcessRequest completes the call.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        ''' <summary>
        ''' Completes the asynchronous request begun in BeginProcessRequest, using the same
        ''' IAsyncResult.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        ''' <summary>
        ''' Synchronous entry point. It passes straight to the base page's processing, which runs
        ''' FrameworkInitialize and the rest of the lifecycle.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
