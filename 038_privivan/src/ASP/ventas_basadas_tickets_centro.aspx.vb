Option Strict On

Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing

Namespace Global.ASP
''' <summary>
''' Page class for this .aspx. It builds the whole control tree in code. Each builder stores its
''' control in the matching base-class member before setting any properties, so base-class code sees
''' the same instance that gets rendered.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_operacion_ventascombustibles_ventas_basadas_tickets_centro_aspx
    Inherits ventas_basadas_tickets_centro
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' These three are shared by every instance in the application domain. The first page
    ''' constructed reads the string resource and the dependency list, and later instances reuse
    ''' both.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Passed to SetStringResourcePointer in FrameworkInitialize before any resource-based literal
    ''' is built. The only assignment in this class is the Nothing set during one-time setup, and
    ''' every instance receives the same shared value.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Typed Object because this class never looks inside it. GetWrappedFileDependencies produces
    ''' it on the first construction, and each FrameworkInitialize passes the same object,
    ''' unchanged, to AddWrappedFileDependencies.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' A new page instance is constructed for each request, so this runs every time. The
    ''' __initialized check is not synchronized. Two first requests at the same moment can both
    ''' enter the block. Each builds the same five-entry list, and the later write of
    ''' __fileDependencies is the one kept.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Sub New()
        ' The base constructor runs first, so the base page is fully set up before this
        ' constructor sets the path or reaches Server.
        MyBase.new()
        ' Set on every instance, not only the first. The same app-relative path is
        ' dependencies(0), and the Regresa target in the IP link column repeats it with a
        ' /privivan prefix. If the page moves, all three strings must change together.
        Me.AppRelativeVirtualPath = "~/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx"
        If Not __initialized Then
            ' Only reached on the first construction, so later instances keep whatever the shared
            ' field already holds.
            __stringResource = Nothing
            ' Dim dependencies(4) gives an upper bound of 4, so there are five slots, indices 0 to
            ' 4. Adding a sixth file means raising the bound, or the next assignment throws
            ' IndexOutOfRangeException.
            Dim dependencies(4) As String
            ' Slot 0 is this page. The other four are further files whose edits also count as
            ' changes to this page.
            dependencies(0) = "~/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx"
            dependencies(1) = "~/comunes/sql.aspx"
            dependencies(2) = "~/comunes/sql.aspx.vb"
            dependencies(3) = "~/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx.vb"
            dependencies(4) = "~/comunes/idents.asp"
            ' An edit to any of the listed files marks this page as out of date.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set only after the wrapped list is stored. If GetWrappedFileDependencies throws, the
            ' flag stays False, and the next constructed page repeats the whole setup.
            __initialized = True
        End If
        ' ScriptTimeout is in seconds. It sits outside the one-time block, so it is set again on
        ' every instance.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' This override answers for every instance of the page. The value is fixed, so no request can
    ''' switch name-based event wiring back on.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get

            ' False means handlers such as Page_Load are not hooked up by name. The base class
            ' must attach its handlers explicitly, or they never run.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Every builder below follows the same steps. It creates the control, stores it in the
    ''' base-class member, applies the stylesheet-theme skin, and then sets ID and properties.
    ''' Because the skin is applied first, any property the builder sets afterwards wins over the
    ''' value the skin supplied.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim __ctrl As New BunnyBear.msgBox()
        Me.Mensaje = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Mensaje"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the first of four hidden inputs placed at the top of forma, before any layout markup.
    ''' A hidden input is rendered, so its value is sent to the browser and read back into Value
    ''' from the posted form on each postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.idenvalidar = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' ID and Name are kept equal so the key posted by the browser matches the server ID. The
        ' other hidden inputs below follow the same rule.
        __ctrl.ID = "idenvalidar"
        __ctrl.Name = "idenvalidar"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.idenvalidar2 = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar2"
        __ctrl.Name = "idenvalidar2"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.adaptador = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "adaptador"
        __ctrl.Name = "adaptador"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.opcion = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "opcion"
        __ctrl.Name = "opcion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' A Label that receives one parsed literal, and has no child controls, stores that literal as
    ''' its Text. This caption, leading space included, is therefore just the initial Text, and any
    ''' assignment to Titulo.Text replaces it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim __ctrl As New Label()
        Me.Titulo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        ' FontUnit.Medium is a named relative size, so the rendered size depends on the browser's
        ' base font, not a fixed point value.
        __ctrl.Font.Size = FontUnit.Medium
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(" Iniciar Venta Manual en Selvoto Local"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Bold and extra-small, with no text at build time. What it shows comes only from code that
    ''' assigns its Text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLEstacion() As Label
        Dim __ctrl As New Label()
        Me.LEstacion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LEstacion"
        __ctrl.Font.Size = FontUnit.XSmall
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumUsuario"
        ' An invisible TextBox is not rendered. Its Text is carried between postbacks in view
        ' state, not in the posted form, so the browser can neither see nor change it. The other
        ' hidden TextBoxes on this page work the same way.
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    ''' <summary>
    ''' Avance sits right after the invisible CNumUsuario. Unlike that TextBox, it is rendered, so
    ''' its value reaches the browser and returns in the posted form, where the client can change
    ''' it. The ID is set before the type attribute here, which makes no difference to the output.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlAvance() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.Avance = __ctrl
        __ctrl.ID = "Avance"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Name = "Avance"
        Return __ctrl
    End Function

    ''' <summary>
    ''' NumDepto, NumConductor and NumVehiculo are invisible TextBoxes. The DropDownLists CNumDepto,
    ''' CNumConductor and CNumVehiculo in PanelMovimiento are separate controls with separate IDs.
    ''' Nothing in this class copies values between the two sets.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlNumDepto() As TextBox
        Dim __ctrl As New TextBox()
        Me.NumDepto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "NumDepto"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlNumConductor() As TextBox
        Dim __ctrl As New TextBox()
        Me.NumConductor = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "NumConductor"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlNumVehiculo() As TextBox
        Dim __ctrl As New TextBox()
        Me.NumVehiculo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "NumVehiculo"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    ''' <summary>
    ''' submi is the only hidden input on the page given a starting value. The other four start
    ''' empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlsubmi() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.submi = __ctrl
        __ctrl.ID = "submi"
        ' The hidden input starts at "1" on every fresh build. On postback, the value the browser
        ' sends replaces it.
        __ctrl.Value = "1"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Name = "submi"
        Return __ctrl
    End Function

    ''' <summary>
    ''' CNumEs and the five TextBoxes built after it share one shape: skinned, invisible and one
    ''' column wide. Columns only affects output if code later makes a box visible.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumEs() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEs"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumCentro() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumCentro = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumCentro"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumPosCarga() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumPosCarga = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumPosCarga"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPrecio() As TextBox
        Dim __ctrl As New TextBox()
        Me.CPrecio = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPrecio"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCIPClientes() As TextBox
        Dim __ctrl As New TextBox()
        Me.CIPClientes = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CIPClientes"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    ''' <summary>
    ''' While the TextBox is invisible, the inline style stays in its attribute collection. It is
    ''' written into the markup only if code shows the box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCodigo() As TextBox
        Dim __ctrl As New TextBox()
        Me.CCodigo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        __ctrl.ID = "CCodigo"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim __ctrl As New Label()
        Me.LUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        __ctrl.CssClass = "Labels"
        Return __ctrl
    End Function

    ''' <summary>
    ''' TabIndex 1 and 2 make the search box and Buscar the first two stops in keyboard order.
    ''' Browsers visit positive tab indexes before elements left at 0, and every other control on
    ''' this page is left at 0.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCBusqueda() As TextBox
        Dim __ctrl As New TextBox()
        Me.CBusqueda = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CBusqueda"
        __ctrl.TabIndex = CShort(1)
        ' Columns 30 sets the visible width in characters. It does not limit how much can be
        ' typed.
        __ctrl.Columns = 30
        ' MaxLength only becomes a browser attribute. The server does not cut posted text down to
        ' 60 characters.
        __ctrl.MaxLength = 60
        Return __ctrl
    End Function

    ''' <summary>
    ''' Buscar renders as a submit button. Its name and text are posted with the form when it is
    ''' clicked, and that is how the page tells which button caused the postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnBuscar() As Button
        Dim __ctrl As New Button()
        Me.BtnBuscar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnBuscar"
        __ctrl.TabIndex = CShort(2)
        ' The search runs without validation. A half-filled ticket or sale form therefore does not
        ' block a new centre search.
        __ctrl.CausesValidation = False
        __ctrl.Text = "Buscar"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The only one of the four panels left visible at build time. A fresh request therefore shows
    ''' just the search table, while PanelEmpresas, PanelEmpresa and PanelMovimiento start hidden.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelBusqueda() As Panel
        Dim __ctrl As New Panel()
        Me.PanelBusqueda = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "PanelBusqueda"
        Dim __ctrl1 As Label
        Dim __ctrl2 As TextBox
        Dim __ctrl3 As Button
        Dim __parser As IParserAccessor = __ctrl
        ' The markup is split into literals around the controls. The outer table opened in this
        ' literal is only closed in the last one, after the Salir button. Inserting a control
        ' means cutting a literal at the right spot, and the tags must still balance across the
        ' pieces.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecVerde"" width=""100%"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(9, vbTab) & "<td>Indique el Centro Selvoto a el que se le cargara la venta</td>" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab)))
        __ctrl1 = Me.__BuildControlLUsuario()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Siglas</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl2 = Me.__BuildControlCBusqueda()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl3 = Me.__BuildControlBtnBuscar()
        __parser.AddParsedSubObject(__ctrl3)
        ' Salir is a plain HTML button that calls the client function abrir. It leaves the page
        ' without a postback, so no server event fires.
        __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab) & "<input onclick=""abrir('/privivan/selvoto_operacion.aspx','operacion')"" value=""Salir"" type=""button""></td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Applied to DatosEmpresa.HeaderStyle, so every header cell gets Verdana, bold, centred, white
    ''' on navy, with no wrapping. A column's own HeaderStyle overrides only the properties it sets,
    ''' and those here set width only.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
        ' Font.Names takes an array. This one-element array gives the single family Verdana.
        Dim __fontNames(0) As String
        __fontNames(0) = "Verdana"
        __ctrl.Font.Names = __fontNames
        __ctrl.Font.Bold = True
        ' Wrap False keeps each header on one line, so a long header can make its column wider
        ' than the width its style asks for.
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = Color.White
        ' Navy header with white bold text. Every column header without its own style inherits
        ' this.
        __ctrl.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    ''' <summary>
    ''' A hidden BoundColumn still gets a cell in every row, filled from NumEmpresa when the grid
    ''' binds. The cell is just not rendered, so code can read the value by cell index from a chosen
    ''' row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.Visible = False
        __ctrl.DataField = "NumEmpresa"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.Visible = False
        __ctrl.DataField = "EstadoOper"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Siglas column. Its header width comes from __control7 and its bold, centred cells from
    ''' __control8. The header and item styles are filled by separate helpers, and each helper is
    ''' handed the column's own style object.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.DataField = "Siglas"
        __ctrl.HeaderText = "Siglas"
        Me.__BuildControl__control7(__ctrl.HeaderStyle)
        Me.__BuildControl__control8(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Descripcion's header takes 55% of the grid width. Siglas, Conn and Aceptar take 10% each, so
    ''' the sized columns add up to 85%. The remaining 15% is left to the IP link column, which sets
    ''' no width of its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(55R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.DataField = "Descripcion"
        __ctrl.HeaderText = "Descripcion"
        Me.__BuildControl__control10(__ctrl.HeaderStyle)
        Me.__BuildControl__control11(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' The link text comes from IPClientes and the target from NumCentro. The address a user sees
    ''' and the centre the link opens are therefore two different fields of the same row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As HyperLinkColumn
        Dim __ctrl As New HyperLinkColumn()
        __ctrl.DataNavigateUrlField = "NumCentro"
        ' {0} is replaced by the row's NumCentro. For NumCentro 12 the link ends in
        ' ?NumCentro=12&Regresa=... Regresa points back to this page so the IP screen can return
        ' here.
        __ctrl.DataNavigateUrlFormatString = "/privivan/gasolinera/administracion/estaciones/actualizar_ip_estacion.aspx?NumCentro={0}&Regresa=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro.aspx"
        __ctrl.DataTextField = "IPClientes"
        __ctrl.HeaderText = "Direccion IP"
        Me.__BuildControl__control13(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Size = FontUnit.Larger
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = Color.White
        ' ForeColor and BackColor are both white. Any text put in this column stays invisible
        ' unless one of the colours is changed at run time.
        __ctrl.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Conn has no DataField, so binding leaves its cells empty. Any text there comes only from
    ''' code that writes into cell 5 directly. Its header still shows white bold on navy from the
    ''' grid header style, because __control15 only sets the width.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.HeaderText = "Conn"
        Me.__BuildControl__control15(__ctrl.HeaderStyle)
        Me.__BuildControl__control16(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' PushButton renders a real submit button in each row instead of a link. Its postback carries
    ''' the row, and the grid uses that row for SelectedIndex. Text Elegir labels the buttons and
    ''' HeaderText Aceptar labels the column.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As ButtonColumn
        Dim __ctrl As New ButtonColumn()
        __ctrl.Text = "Elegir"
        __ctrl.ButtonType = ButtonColumnType.PushButton
        __ctrl.HeaderText = "Aceptar"
        ' DataGrid treats the command name "Select" specially. Besides ItemCommand, it sets
        ' SelectedIndex and raises SelectedIndexChanged.
        __ctrl.CommandName = "Select"
        Me.__BuildControl__control18(__ctrl.HeaderStyle)
        Me.__BuildControl__control19(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.Visible = False
        __ctrl.DataField = "EstadoOperEmp"
        Return __ctrl
    End Function

    ''' <summary>
    ''' NumCentro appears twice in each row: as the hidden cell 8 and inside the query string of the
    ''' IP link in cell 4.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.Visible = False
        __ctrl.DataField = "NumCentro"
        Return __ctrl
    End Function

    ''' <summary>
    ''' IPClientes likewise appears twice: hidden as cell 9 and visible as the link text in cell 4.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As BoundColumn
        Dim __ctrl As New BoundColumn()
        __ctrl.Visible = False
        __ctrl.DataField = "IPClientes"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The Add order fixes each column's index in Item.Cells, hidden ones included: 0 NumEmpresa, 1
    ''' EstadoOper, 2 Siglas, 3 Descripcion, 4 IP link, 5 Conn, 6 Elegir, 7 EstadoOperEmp, 8
    ''' NumCentro, 9 IPClientes. Code that reads cells by number gets the wrong field if a column is
    ''' inserted, removed or moved here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As DataGridColumnCollection)
        Dim __column1 As BoundColumn = Me.__BuildControl__control4()
        __ctrl.Add(__column1)
        Dim __column2 As BoundColumn = Me.__BuildControl__control5()
        __ctrl.Add(__column2)
        Dim __column3 As BoundColumn = Me.__BuildControl__control6()
        __ctrl.Add(__column3)
        Dim __column4 As BoundColumn = Me.__BuildControl__control9()
        __ctrl.Add(__column4)
        Dim __column5 As HyperLinkColumn = Me.__BuildControl__control12()
        __ctrl.Add(__column5)
        Dim __column6 As BoundColumn = Me.__BuildControl__control14()
        __ctrl.Add(__column6)
        Dim __column7 As ButtonColumn = Me.__BuildControl__control17()
        __ctrl.Add(__column7)
        Dim __column8 As BoundColumn = Me.__BuildControl__control20()
        __ctrl.Add(__column8)
        Dim __column9 As BoundColumn = Me.__BuildControl__control21()
        __ctrl.Add(__column9)
        Dim __column10 As BoundColumn = Me.__BuildControl__control22()
        __ctrl.Add(__column10)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control23(ByVal __ctrl As DataGridPagerStyle)
        ' NumericPages shows page numbers rather than next and previous links.
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' The grid's own font, Verdana extra-small, applies to every row. Header rows also take
    ''' __control2's bold white on navy. ShowFooter adds a footer row, and since no column sets
    ''' FooterText, that row's cells are empty. The grid is centred at 95% of its container's width.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDatosEmpresa() As DataGrid
        Dim __ctrl As New DataGrid()
        Me.DatosEmpresa = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "DatosEmpresa"
        __ctrl.Font.Size = FontUnit.XSmall
        __ctrl.Height = New Unit(90R, UnitType.Pixel)
        Dim __fontNames(0) As String
        __fontNames(0) = "Verdana"
        __ctrl.Font.Names = __fontNames
        ' Only the columns listed here appear. Extra fields in the data source are ignored.
        __ctrl.AutoGenerateColumns = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.Width = New Unit(95R, UnitType.Percentage)
        __ctrl.ShowFooter = True
        ' PageSize and the numeric pager take effect only when AllowPaging is true, and it is not
        ' set here.
        __ctrl.PageSize = 3
        Me.__BuildControl__control2(__ctrl.HeaderStyle)
        Me.__BuildControl__control3(__ctrl.Columns)
        Me.__BuildControl__control23(__ctrl.PagerStyle)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelEmpresas() As Panel
        Dim __ctrl As New Panel()
        Me.PanelEmpresas = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "PanelEmpresas"
        ' While a panel is hidden, its children are not rendered. Validators inside it also report
        ' valid, so they cannot block a postback.
        __ctrl.Visible = False
        Dim __ctrl1 As DataGrid
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab)))
        ' The grid is the panel's only control, so hiding PanelEmpresas hides the whole grid,
        ' headers included.
        __ctrl1 = Me.__BuildControlDatosEmpresa()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        Return __ctrl
    End Function

    ''' <summary>
    ''' LRazonSocial, LSiglas and LEstadoOperEmp only display values. They post nothing back, and
    ''' text assigned to them is carried across postbacks in view state.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLRazonSocial() As Label
        Dim __ctrl As New Label()
        Me.LRazonSocial = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LRazonSocial"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLSiglas() As Label
        Dim __ctrl As New Label()
        Me.LSiglas = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LSiglas"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLEstadoOperEmp() As Label
        Dim __ctrl As New Label()
        Me.LEstadoOperEmp = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LEstadoOperEmp"
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = Color.Black
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumEmpresa() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumEmpresa = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEmpresa"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' CFolio is the only free-entry box in PanelEmpresa. It is checked twice: VPrecioProductoB
    ''' requires a value, and REPrecioProductoB requires a whole number from 0 to 23372036.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCFolio() As TextBox
        Dim __ctrl As New TextBox()
        Me.CFolio = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.ID = "CFolio"
        ' Columns 6 shows about six characters, while the range allows up to eight digits, as in
        ' 23372036.
        __ctrl.Columns = 6
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVPrecioProductoB() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator()
        Me.VPrecioProductoB = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VPrecioProductoB"
        __ctrl.Font.Size = FontUnit.XXSmall
        __ctrl.CssClass = "Labels"
        ' The required check covers an empty value. The range check below treats empty text as
        ' valid, so it needs this validator beside it.
        __ctrl.ControlToValidate = "CFolio"
        ' Only an asterisk is shown. No ValidationSummary is built on this page, so no fuller
        ' message appears anywhere.
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnBuscarFolio() As Button
        Dim __ctrl As New Button()
        Me.BtnBuscarFolio = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        ' CausesValidation keeps its default of True, and no ValidationGroup is set. A click
        ' therefore runs every visible validator on the page, including the date, time and
        ' description checks once PanelMovimiento is shown.
        __ctrl.ID = "BtnBuscarFolio"
        __ctrl.Text = "->"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Both CFolio validators sit beside the search button in one cell. With the default static
    ''' display, each keeps its space in the layout even while valid.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREPrecioProductoB() As RangeValidator
        Dim __ctrl As New RangeValidator()
        Me.REPrecioProductoB = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REPrecioProductoB"
        __ctrl.Font.Size = FontUnit.XSmall
        __ctrl.CssClass = "Labels"
        __ctrl.ControlToValidate = "CFolio"
        __ctrl.ErrorMessage = "71280"
        ' Values are parsed as Integer, so the bounds compare numerically. 100 counts as above 99,
        ' even though "100" sorts before "99" as text.
        __ctrl.MinimumValue = "0"
        ' Inclusive integer range. 0 and 23372036 pass. -1, 23372037 and 12.5 fail.
        __ctrl.MaximumValue = "23372036"
        __ctrl.Type = ValidationDataType.[Integer]
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLFecha() As Label
        Dim __ctrl As New Label()
        Me.LFecha = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LFecha"
        __ctrl.Font.Bold = True
        Dim __parser As IParserAccessor = __ctrl
        ' "No Encontrado" is only the initial text. It stays until something else sets the label,
        ' as do the volume and product labels.
        __parser.AddParsedSubObject(New LiteralControl("No Encontrado"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' None of the validators built in this class target CMonto, so whatever text is entered
    ''' reaches the server without a check from this page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCMonto() As TextBox
        Dim __ctrl As New TextBox()
        Me.CMonto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.ID = "CMonto"
        ' Same six-character width and right alignment as CFolio, so the two figures line up in
        ' the detail table.
        __ctrl.Columns = 6
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLVolumen() As Label
        Dim __ctrl As New Label()
        Me.LVolumen = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LVolumen"
        __ctrl.Font.Bold = True
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("No Encontrado"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCProducto() As TextBox
        Dim __ctrl As New TextBox()
        Me.CProducto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CProducto"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLProducto() As Label
        Dim __ctrl As New Label()
        Me.LProducto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LProducto"
        __ctrl.Font.Bold = True
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("No Encontrado"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Detail block: display labels filled by code, CFolio with its search button and two
    ''' validators, CMonto, and the invisible CNumEmpresa and CProducto. The locals are numbered by
    ''' type, not by position. Only the order of the AddParsedSubObject calls decides the layout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelEmpresa() As Panel
        Dim __ctrl As New Panel()
        Me.PanelEmpresa = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "PanelEmpresa"
        __ctrl.Visible = False
        Dim __ctrl1 As Label
        Dim __ctrl2 As TextBox
        Dim __ctrl3 As Label
        Dim __ctrl4 As TextBox
        Dim __ctrl5, __ctrl6, __ctrl7 As Label
        Dim __ctrl8, __ctrl9 As TextBox
        Dim __ctrl10 As RequiredFieldValidator
        Dim __ctrl11 As Button
        Dim __ctrl12 As RangeValidator
        Dim __ctrl13 As Label
        Dim __parser As IParserAccessor = __ctrl
        ' Each offset and length pair selects a block of markup from the page's string resource.
        ' The pair only stays correct while that resource is unchanged.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8736, 265, True))
        __ctrl1 = Me.__BuildControlLRazonSocial()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Nombre Corto:" & vbCrLf & StrDup(13, vbTab)))
        __ctrl6 = Me.__BuildControlLSiglas()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Estado De Operacion:" & vbCrLf & StrDup(13, vbTab)))
        __ctrl7 = Me.__BuildControlLEstadoOperEmp()
        __parser.AddParsedSubObject(__ctrl7)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl8 = Me.__BuildControlCNumEmpresa()
        __parser.AddParsedSubObject(__ctrl8)
        ' The resource slices follow one another. 8736 + 265 is 9001, where this slice starts, and
        ' 9001 + 377 is 9378, where PanelMovimiento's slice starts. The later slices continue the
        ' same chain.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9001, 377, True))
        __ctrl9 = Me.__BuildControlCFolio()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl10 = Me.__BuildControlVPrecioProductoB()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl11 = Me.__BuildControlBtnBuscarFolio()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl12 = Me.__BuildControlREPrecioProductoB()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Fecha</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl13 = Me.__BuildControlLFecha()
        __parser.AddParsedSubObject(__ctrl13)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Monto</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl2 = Me.__BuildControlCMonto()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Volumen</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl3 = Me.__BuildControlLVolumen()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td></td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl4 = Me.__BuildControlCProducto()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Producto</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl5 = Me.__BuildControlLProducto()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return __ctrl
    End Function

    ''' <summary>
    ''' CFecha is a plain HTML input, not a TextBox. It takes no skin and posts its value under its
    ''' Name. Validators can still point at it, because HtmlInputText exposes Value for validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCFecha() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.CFecha = __ctrl
        __ctrl.ID = "CFecha"
        ' The title asks for DD-MM-YYYY. The Date comparisons below read the text in the current
        ' culture's day, month and year order, so that format validates only under a day-first
        ' culture. displayCalendar is a client function that must be present in the page markup.
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ' Size 10 fits exactly ten characters, the length of the DD-MM-YYYY pattern in the title.
        __ctrl.Size = 10
        __ctrl.Name = "CFecha"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Columns 1 draws a very narrow box, even though up to four characters are accepted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCHora() As TextBox
        Dim __ctrl As New TextBox()
        Me.CHora = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CHora"
        __ctrl.Columns = 1
        ' A time like 14:30 is entered as four digits, 1430.
        __ctrl.MaxLength = 4
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREHora() As RangeValidator
        Dim __ctrl As New RangeValidator()
        Me.REHora = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REHora"
        __ctrl.ControlToValidate = "CHora"
        __ctrl.ErrorMessage = "*"
        ' The comparison is between integers, not clock times. Leading zeros are dropped, so "30"
        ' and "0030" are both 30, and "0000" is 0 and fails. Empty text passes this check; the
        ' required validator after it catches that case.
        __ctrl.MinimumValue = "0001"
        __ctrl.MaximumValue = "2359"
        __ctrl.Type = ValidationDataType.[Integer]
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required check for CHora. Where each validator sits in the cell only decides where its
    ''' asterisk appears. Every visible validator runs on a validating postback, whatever its
    ''' position.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVHoraDeEjecucion() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator()
        Me.VHoraDeEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VHoraDeEjecucion"
        __ctrl.ControlToValidate = "CHora"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVFechaCaducidad() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator()
        Me.VFechaCaducidad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VFechaCaducidad"
        ' The two date comparisons treat an empty field as valid. Only this validator stops a
        ' missing date.
        __ctrl.ControlToValidate = "CFecha"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDescripcion() As TextBox
        Dim __ctrl As New TextBox()
        Me.CDescripcion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CDescripcion"
        __ctrl.MaxLength = 30
        ' "Venta Ticket" is prefilled and meets both the required check and the pattern, so the
        ' field can be left as is. MaxLength 30 is a browser attribute only.
        __ctrl.Text = "Venta Ticket"
        Return __ctrl
    End Function

    ''' <summary>
    ''' RRazonSocial and VRazonSocial both target CDescripcion. A regular expression validator
    ''' passes empty text, so this required check is what rejects a cleared description.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRRazonSocial() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator()
        Me.RRazonSocial = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RRazonSocial"
        __ctrl.ControlToValidate = "CDescripcion"
        __ctrl.ErrorMessage = "*"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRazonSocial() As RegularExpressionValidator
        Dim __ctrl As New RegularExpressionValidator()
        Me.VRazonSocial = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VRazonSocial"
        __ctrl.ControlToValidate = "CDescripcion"
        __ctrl.ErrorMessage = "Error"
        ' Regular expression validators require the whole text to match. Allowed characters are
        ' ASCII letters, accented vowels, ñ/Ñ, digits, whitespace, and the characters _ . - # @ +
        ' [. Any other character fails, for example a comma or a slash.
        __ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        Return __ctrl
    End Function

    ''' <summary>
    ''' SelectedIndexChanged only fires when the posted selection differs from the one before.
    ''' Keeping the current item causes no postback, even with AutoPostBack on.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumDepto() As DropDownList
        Dim __ctrl As New DropDownList()
        Me.CNumDepto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumDepto"
        ' Changing the department posts back at once. A DropDownList does not validate by default,
        ' so this postback ignores the other validators.
        __ctrl.AutoPostBack = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumConductor() As DropDownList
        Dim __ctrl As New DropDownList()
        Me.CNumConductor = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumConductor"
        ' Not rendered while hidden. Its selection only survives through view state until it is
        ' shown.
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumVehiculo() As DropDownList
        Dim __ctrl As New DropDownList()
        Me.CNumVehiculo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumVehiculo"
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREFechaCaducidadMayor() As CompareValidator
        Dim __ctrl As New CompareValidator()
        Me.REFechaCaducidadMayor = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REFechaCaducidadMayor"
        __ctrl.ControlToValidate = "CFecha"
        __ctrl.ErrorMessage = "La Fecha Facturacion debe ser Menor que la Fecha Actual"
        ' No ValueToCompare or ControlToCompare is set here. The bound must be supplied before
        ' validation; with an empty or unparsable bound the comparison passes. LessThanEqual means
        ' a date equal to the bound is accepted.
        __ctrl.Type = ValidationDataType.[Date]
        __ctrl.Operator = ValidationCompareOperator.LessThanEqual
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREFechaCaducidadMenor() As CompareValidator
        Dim __ctrl As New CompareValidator()
        Me.REFechaCaducidadMenor = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REFechaCaducidadMenor"
        __ctrl.ControlToValidate = "CFecha"
        __ctrl.ErrorMessage = "La Fecha Facturacion no debe ser Posterior a un Mes"
        __ctrl.Type = ValidationDataType.[Date]
        ' GreaterThan is strict: a date equal to this bound fails. Together with the check above,
        ' the accepted dates lie in the window (lower bound, upper bound].
        __ctrl.Operator = ValidationCompareOperator.GreaterThan
        Return __ctrl
    End Function

    ''' <summary>
    ''' Aceptar keeps CausesValidation at True. While any visible validator fails, the browser
    ''' script blocks the submit. On the server, Page.Validate runs before the click event, but the
    ''' event still fires, so the handler must check Page.IsValid itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnAceptar() As Button
        Dim __ctrl As New Button()
        Me.BtnAceptar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnAceptar"
        __ctrl.Text = "Aceptar"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnCancelar() As Button
        Dim __ctrl As New Button()
        Me.BtnCancelar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnCancelar"
        ' Cancel posts back without validation, so an invalid form can still be abandoned.
        __ctrl.CausesValidation = False
        __ctrl.Text = "Cancelar"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Built hidden, like PanelEmpresa. It holds the date and time, the description, the department
    ''' list, the two hidden lists, the date-window validators and the Aceptar and Cancelar buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelMovimiento() As Panel
        Dim __ctrl As New Panel()
        Me.PanelMovimiento = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "PanelMovimiento"
        ' Hidden at first. Its required and range validators do not apply until it is shown.
        __ctrl.Visible = False
        Dim __ctrl1 As HtmlInputText
        Dim __ctrl2, __ctrl3 As DropDownList
        Dim __ctrl4, __ctrl5 As CompareValidator
        Dim __ctrl6, __ctrl7 As Button
        Dim __ctrl8 As TextBox
        Dim __ctrl9 As RangeValidator
        Dim __ctrl10, __ctrl11 As RequiredFieldValidator
        Dim __ctrl12 As TextBox
        Dim __ctrl13 As RequiredFieldValidator
        Dim __ctrl14 As RegularExpressionValidator
        Dim __ctrl15 As DropDownList
        Dim __parser As IParserAccessor = __ctrl
        ' 9378 + 271 is 9649, where the slice placed in forma begins.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9378, 271, True))
        __ctrl1 = Me.__BuildControlCFecha()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        __ctrl8 = Me.__BuildControlCHora()
        __parser.AddParsedSubObject(__ctrl8)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl9 = Me.__BuildControlREHora()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl10 = Me.__BuildControlVHoraDeEjecucion()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl11 = Me.__BuildControlVFechaCaducidad()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl12 = Me.__BuildControlCDescripcion()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl13 = Me.__BuildControlRRazonSocial()
        __parser.AddParsedSubObject(__ctrl13)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl14 = Me.__BuildControlVRazonSocial()
        __parser.AddParsedSubObject(__ctrl14)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(13, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td width=""15%"">Departamento</td>" & vbCrLf & StrDup(15, vbTab) & "<td width=""18%"">" & vbCrLf & StrDup(16, vbTab)))
        ' The department list is the only visible list in this inner table. The cells for the two
        ' hidden lists are still written out, and they stay empty until code shows the lists.
        __ctrl15 = Me.__BuildControlCNumDepto()
        __parser.AddParsedSubObject(__ctrl15)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td width=""15%""></td>" & vbCrLf & StrDup(15, vbTab) & "<td width=""18%"">" & vbCrLf & StrDup(16, vbTab)))
        __ctrl2 = Me.__BuildControlCNumConductor()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td width=""15%""></td>" & vbCrLf & StrDup(15, vbTab) & "<td width=""18%"">" & vbCrLf & StrDup(16, vbTab)))
        __ctrl3 = Me.__BuildControlCNumVehiculo()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "</table>" & vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(13, vbTab)))
        ' Both date-window validators share one full-width cell above the rule. Their long
        ' messages therefore appear there, not beside CFecha.
        __ctrl4 = Me.__BuildControlREFechaCaducidadMayor()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        __ctrl5 = Me.__BuildControlREFechaCaducidadMenor()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab) & "<HR>" & vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""2""></td>" & vbCrLf & StrDup(12, vbTab) & "<td></td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        __ctrl6 = Me.__BuildControlBtnAceptar()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        __ctrl7 = Me.__BuildControlBtnCancelar()
        __parser.AddParsedSubObject(__ctrl7)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Extra-extra-small label below all panels. It is empty until code sets it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUltimoMovimiento() As Label
        Dim __ctrl As New Label()
        Me.LUltimoMovimiento = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUltimoMovimiento"
        __ctrl.Font.Size = FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Red bold message area under LUltimoMovimiento and outside every panel. It shows no matter
    ''' which panels are hidden.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLMensaje() As Label
        Dim __ctrl As New Label()
        Me.LMensaje = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LMensaje"
        __ctrl.CssClass = "Labels"
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = Color.Red
        Return __ctrl
    End Function

    ''' <summary>
    ''' The page's only server form. Every posting control sits inside it, while Mensaje is placed
    ''' before it in Cuerpo.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As New HtmlForm()
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        ' subm is a client function that runs before each submit. It must exist in the page
        ' markup, or the browser reports a script error on submit.
        CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        __ctrl.Name = "forma"
        Dim __ctrl1 As HtmlInputHidden
        Dim __ctrl2, __ctrl3 As TextBox
        Dim __ctrl4 As HtmlInputHidden
        Dim __ctrl5, __ctrl6, __ctrl7, __ctrl8, __ctrl9, __ctrl10 As TextBox
        Dim __ctrl11 As Panel
        Dim __ctrl12 As HtmlInputHidden
        Dim __ctrl13, __ctrl14, __ctrl15 As Panel
        Dim __ctrl16, __ctrl17 As Label
        Dim __ctrl18, __ctrl19 As HtmlInputHidden
        Dim __ctrl20, __ctrl21 As Label
        Dim __ctrl22 As TextBox
        Dim __ctrl23 As HtmlInputHidden
        Dim __ctrl24 As TextBox
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        __ctrl1 = Me.__BuildControlidenvalidar()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __ctrl12 = Me.__BuildControlidenvalidar2()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __ctrl18 = Me.__BuildControladaptador()
        __parser.AddParsedSubObject(__ctrl18)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __ctrl19 = Me.__BuildControlopcion()
        __parser.AddParsedSubObject(__ctrl19)
        ' This block of markup comes from the string resource, just like the panel fragments.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9649, 1003, True))
        ' Fixed header row with the logo image, the Titulo caption and LEstacion. It is the
        ' three-column row that later rows span with colSpan 3.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td><IMG src=""/privivan/design//SelvotoFlotillas.png"" width=""114"" height=""47""></td>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
        __ctrl20 = Me.__BuildControlTitulo()
        __parser.AddParsedSubObject(__ctrl20)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(5, vbTab) & "<td vAlign=""baseline"" align=""right"">"))
        __ctrl21 = Me.__BuildControlLEstacion()
        __parser.AddParsedSubObject(__ctrl21)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td colSpan=""3"">" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
        ' CNumUsuario, Avance and the controls after it go into the cell under the header rule.
        ' The invisible TextBoxes add no markup, so of this group only Avance and submi are
        ' actually rendered.
        __ctrl22 = Me.__BuildControlCNumUsuario()
        __parser.AddParsedSubObject(__ctrl22)
        __ctrl23 = Me.__BuildControlAvance()
        __parser.AddParsedSubObject(__ctrl23)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        __ctrl24 = Me.__BuildControlNumDepto()
        __parser.AddParsedSubObject(__ctrl24)
        __ctrl2 = Me.__BuildControlNumConductor()
        __parser.AddParsedSubObject(__ctrl2)
        __ctrl3 = Me.__BuildControlNumVehiculo()
        __parser.AddParsedSubObject(__ctrl3)
        __ctrl4 = Me.__BuildControlsubmi()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        ' These six invisible TextBoxes render nothing. Their values reach later requests only
        ' through view state, so reading them back needs view state enabled.
        __ctrl5 = Me.__BuildControlCNumEs()
        __parser.AddParsedSubObject(__ctrl5)
        __ctrl6 = Me.__BuildControlCNumCentro()
        __parser.AddParsedSubObject(__ctrl6)
        __ctrl7 = Me.__BuildControlCNumPosCarga()
        __parser.AddParsedSubObject(__ctrl7)
        __ctrl8 = Me.__BuildControlCPrecio()
        __parser.AddParsedSubObject(__ctrl8)
        __ctrl9 = Me.__BuildControlCIPClientes()
        __parser.AddParsedSubObject(__ctrl9)
        __ctrl10 = Me.__BuildControlCCodigo()
        __parser.AddParsedSubObject(__ctrl10)
        ' Rendering order follows these AddParsedSubObject calls: search, centre list, ticket
        ' detail, then the sale entry. Moving a call moves the block on the page.
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td height=""550"" colSpan=""3"" align=""middle"">"))
        __ctrl11 = Me.__BuildControlPanelBusqueda()
        __parser.AddParsedSubObject(__ctrl11)
        __ctrl13 = Me.__BuildControlPanelEmpresas()
        __parser.AddParsedSubObject(__ctrl13)
        ' PanelBusqueda and PanelEmpresas share the tall centre cell with no break between them.
        ' Line breaks separate PanelEmpresa and PanelMovimiento.
        __parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(6, vbTab)))
        __ctrl14 = Me.__BuildControlPanelEmpresa()
        __parser.AddParsedSubObject(__ctrl14)
        __parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(6, vbTab)))
        __ctrl15 = Me.__BuildControlPanelMovimiento()
        __parser.AddParsedSubObject(__ctrl15)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td colSpan=""3"">"))
        __ctrl16 = Me.__BuildControlLUltimoMovimiento()
        __parser.AddParsedSubObject(__ctrl16)
        __parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(6, vbTab)))
        __ctrl17 = Me.__BuildControlLMensaje()
        __parser.AddParsedSubObject(__ctrl17)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the body element as a server control with ID Cuerpo, reachable through Me.Cuerpo. Its
    ''' children are Mensaje and then forma.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCuerpo() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("body")
        Me.Cuerpo = __ctrl
        __ctrl.ID = "Cuerpo"
        Dim __ctrl1 As BunnyBear.msgBox
        Dim __ctrl2 As HtmlForm
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab)))
        ' Mensaje is added before forma, so it renders outside the server form.
        __ctrl1 = Me.__BuildControlMensaje()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab)))
        __ctrl2 = Me.__BuildControlforma()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Called once from FrameworkInitialize, with the page itself as __ctrl. Children go onto the
    ''' page in this order: a resource slice, the inline scripts, the body, and the closing html
    ''' tag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_ventascombustibles_ventas_basadas_tickets_centro_aspx)
        ' Runs before any control is built, so a culture chosen there applies to the whole tree.
        ' That includes how the date validators read CFecha.
        Me.InitializeCulture()
        Dim __ctrl1 As HtmlGenericControl
        Dim __parser As IParserAccessor = __ctrl
        ' Last slice in the chain: 9649 + 1003 is 10652, where this one starts.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10652, 462, True))
        ' Calendar.js is loaded before the body, ahead of CFecha's onclick. subm has an empty
        ' body, so forma's onsubmit runs it without effect. submitbuscar cancels an Enter key
        ' press and clicks the element whose id it is given. abrir takes one parameter and assigns
        ' it to location, so the second argument passed by Salir is ignored.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/privivan/js/Calendar.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function submitbuscar(boton)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function abrir(pagina)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "location = pagina;" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf))
        __ctrl1 = Me.__BuildControlCuerpo()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' The order matters: base call, then resource pointer, then the tree, then file dependencies,
    ''' then request validation. Because the whole tree is built here, every control exists before
    ''' Init. View state and posted values can then load into them by ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must come before the tree is built, because the resource-based literal controls read
        ' their markup through this pointer.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Every instance adds the same shared object that the constructor wrapped on the first
        ' run.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for the form, the query string and cookies. Reading a value
        ' that contains markup-like content then throws HttpRequestValidationException.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Posted view state is checked against this value. If it changes, view state saved under
        ' the old value no longer loads.
        Return -2068548886
    End Function

    ''' <summary>
    ''' Only forwards to the base page, which calls FrameworkInitialize and then runs the page life
    ''' cycle for this request.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
