Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Builds the control tree for the Nota_Credito page at the start of each request. The tree is a
''' bare html and body shell around one server form, which holds four hidden inputs,
''' lblNumNotaCredito, txtTasaIVA, lblNumEmpresa, chkDesglosarIEPS and the dgDatosFactura grid. The
''' grid has ten template columns, and each column's row template holds one label that copies the
''' same-named field of the row's data item when the grid is data bound; six of those labels are
''' hidden with CSS but still rendered. FrameworkInitialize calls __BuildControlTree, which calls
''' the form builder, which in turn calls each control builder, and the named builders store their
''' control in a page field before returning it. Shared fields carry the file dependency list from
''' the first instance to every later one, and request input validation is switched on after the
''' tree is complete.
''' </summary>
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
Public Class facturacion_mantenimiento_facturas_nota_credito_aspx
    Inherits Global.facturacion_mantenimiento_facturas_Nota_Credito

    ''' <summary>
    ''' These shared fields are filled once per application domain, by the first instance built.
    ''' Later instances reuse the same resource and dependency objects.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Holds the wrapped form of the three dependency paths built in the constructor;
    ''' FrameworkInitialize hands this same object to AddWrappedFileDependencies on every request.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        ' The base page constructor runs before this page sets its own path and script timeout.
        MyBase.New()
        ' Set on every instance, not only the first, because it is per-object state; ~ paths and
        ' relative references on this page resolve against it.
        Me.AppRelativeVirtualPath = "~/facturacion/mantenimiento_facturas/Nota_Credito.aspx"
        ' Only the first instance in the application domain enters this block; later instances go
        ' straight to the timeout setting below.
        If Not __initialized Then
            __stringResource = Nothing
            ' Upper bound 2 gives three elements, one per watched file.
            Dim dependencies(2) As String
            ' The paths use the app-relative ~ form, the same form as AppRelativeVirtualPath
            ' above.
            dependencies(0) = "~/facturacion/mantenimiento_facturas/Nota_Credito.aspx"
            dependencies(1) = "~/facturacion/mantenimiento_facturas/Nota_Credito.aspx.vb"
            dependencies(2) = "~/comunes/idents.asp"
            ' A change to any of these three files, including the included idents.asp, causes the
            ' page to be rebuilt.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set last, after __fileDependencies is filled, so any instance that sees True finds
            ' the dependency list already in place.
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30000000 / 86400) before
        ' the request is cut off. This runs on every construction, not only the first.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' False means handlers such as Page_Load are not wired up by name. Every page event handler
    ''' must be attached explicitly with Handles or AddHandler.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the idenvalidar hidden input and stores it in the page field first, so page code can
    ''' read its posted Value; __BuildControlforma then adds it to the form as the first control.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.idenvalidar = __ctrl
        ' The type is forced to hidden, and Name is set equal to ID so the posted form key matches
        ' the control ID.
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar"
        __ctrl.Name = "idenvalidar"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same steps as for idenvalidar, for the second hidden input; its posted value arrives under
    ''' the form key idenvalidar2.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.idenvalidar2 = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar2"
        __ctrl.Name = "idenvalidar2"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the adaptador hidden input, the third of the four hidden fields written at the top of
    ''' the form.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.adaptador = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "adaptador"
        __ctrl.Name = "adaptador"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the opcion hidden input, the last hidden field before the block of static markup
    ''' taken from the string resource.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.opcion = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "opcion"
        __ctrl.Name = "opcion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds lblNumNotaCredito with only a skin and an ID; any text it shows must be assigned by
    ''' page code before rendering, and with view state enabled that text is kept across postbacks.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblNumNotaCredito() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        Me.lblNumNotaCredito = __ctrl
        ' The theme skin is applied before any explicit property is set. Values assigned after
        ' this line override the skin; values assigned before it would be overwritten.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblNumNotaCredito"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds txtTasaIVA as a text box with no preset value; on postback the browser's entry is
    ''' loaded back into Text before the page's Load handlers run.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtTasaIVA() As TextBox
        Dim __ctrl As TextBox
        __ctrl = New TextBox()
        Me.txtTasaIVA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtTasaIVA"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds lblNumEmpresa, which, like lblNumNotaCredito, gets only a skin and an ID here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblNumEmpresa() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        Me.lblNumEmpresa = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblNumEmpresa"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds chkDesglosarIEPS with AutoPostBack left at its default of False, so ticking it sends
    ''' nothing to the server until the form is posted some other way.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkDesglosarIEPS() As CheckBox
        Dim __ctrl As CheckBox
        __ctrl = New CheckBox()
        Me.chkDesglosarIEPS = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkDesglosarIEPS"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Footer style for the grid. FromArgb with three values sets full opacity, so 0,51,153 is the
    ''' web color #003399 and 153,204,204 is #99CCCC.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
        __ctrl.BackColor = Color.FromArgb(153, 204, 204)
        __ctrl.ForeColor = Color.FromArgb(0, 51, 153)
    End Sub

    ''' <summary>
    ''' Selected item style; it only shows on a row once the grid's SelectedIndex points at that
    ''' row, and this builder sets no SelectedIndex.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
        __ctrl.BackColor = Color.FromArgb(0, 153, 153)
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = Color.FromArgb(204, 255, 153)
    End Sub

    ''' <summary>
    ''' Pager style with numbered page links aligned left; the pager row is drawn only if paging is
    ''' turned on for the grid, and the grid builder does not set AllowPaging.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control4(ByVal __ctrl As DataGridPagerStyle)
        __ctrl.BackColor = Color.FromArgb(153, 204, 204)
        __ctrl.ForeColor = Color.FromArgb(0, 51, 153)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' Default style for data rows. Wrap False renders the cells without wrapping, so a long value
    ''' widens its column instead of breaking onto a new line.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control5(ByVal __ctrl As TableItemStyle)
        __ctrl.BackColor = Color.White
        __ctrl.ForeColor = Color.FromArgb(0, 51, 153)
        __ctrl.Wrap = False
    End Sub

    ''' <summary>
    ''' Header style with bold, centered, non-wrapping Verdana text in 204,204,255 on a 0,51,153
    ''' back color.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
        __ctrl.BackColor = Color.FromArgb(0, 51, 153)
        __ctrl.Font.Bold = True
        ' Font.Names takes an array of fallback names, so a single font still needs a one-element
        ' array.
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        __ctrl.Font.Names = fontNames
        __ctrl.ForeColor = Color.FromArgb(204, 204, 255)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.Wrap = False
    End Sub

    ''' <summary>
    ''' Builds the column 0 label; the row template calls this once per data row, so every row gets
    ''' a fresh label with the same settings.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control10() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        ' The same ID appears in every row. It is found with FindControl on the row item, not on
        ' the page.
        __ctrl.ID = "lblTotalIVA"
        __ctrl.Font.Bold = True
        ' The value is hidden with CSS rather than Visible = False, so the label is still rendered
        ' into the HTML and client script can read it. The table cell around it is still emitted,
        ' which leaves an empty column.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
        ' The handler is attached here, not in page code, so each row's label fills itself when
        ' the grid's DataBind reaches that row.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control10
        Return __ctrl
    End Function

    ''' <summary>
    ''' Runs for each row while the grid is data bound. Sender is that row's label and item.DataItem
    ''' is that row's record, which only exists during binding; on a postback without rebinding,
    ''' this handler does not run and the text is restored from view state.
    ''' </summary>
    Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        ' The cast only holds while the label sits inside a DataGrid item template. Used anywhere
        ' else, BindingContainer is not a DataGridItem and the cast throws.
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        ' The value is formatted with the current culture, so a decimal such as 1234.5 prints with
        ' that culture's separator. Client script that parses this text must use the same
        ' convention. A DBNull or Nothing value becomes an empty string.
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "TotalIVA"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills one column 0 cell for a single row with a whitespace literal, the label and a
    ''' whitespace literal, in that order. The label is therefore at Controls(1) of the cell, and
    ''' the literals only reproduce the markup's line breaks and indentation.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control10()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the column 0 cells, which hold only the hidden TotalIVA label.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Assembles column 0 from the row template and its right-aligned item style.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control8() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        ' The template builder runs once per data row. Each row gets its own label instance, and
        ' the shared ID stays unique because each DataGridItem is a separate naming container.
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
        ' An empty header text leaves a blank header cell above the hidden values.
        __ctrl.HeaderText = ""
        Me.__BuildControl__control11(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Cantidad label for column 1. It is one of the four labels with no display:none
    ''' style, alongside Descripcion, Precio and Importe.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control14() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblCantidad"
        __ctrl.Font.Bold = True
        ' Binding sets Text each time the row is bound, so any Text given to this label in code
        ' before DataBind is replaced.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
        Return __ctrl
    End Function

    ''' <summary>
    ''' An integer 3 is written as "3". A decimal 2.50 keeps its stored scale, so in a culture that
    ''' uses a point it is written as "2.50".
    ''' </summary>
    Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        ' DataBinder.Eval throws if the bound data has no field with this exact name. The field
        ' name must match the data source column.
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "Cantidad"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 1, with the Cantidad label again at Controls(1) of the cell, between
    ''' two whitespace literals.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control14()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Centers the Cantidad cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Column 1, headed Cantidad. Its header cell takes the grid's HeaderStyle, while the cells
    ''' below it are centered.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control12() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        __ctrl.HeaderText = "Cantidad"
        Me.__BuildControl__control15(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the IEPS label for column 2. Like the TotalIVA label, it is hidden with display:none.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control18() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblIEPS"
        __ctrl.Font.Bold = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control18
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills the hidden IEPS label for one row; because of the CSS the user never sees this text,
    ''' but it is present in the page HTML.
    ''' </summary>
    Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "IEPS"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 2, with the IEPS label as the cell's middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control17(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control18()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control19(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 2 has no header text and right-aligned cells holding the hidden IEPS values.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control16() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control17))
        __ctrl.HeaderText = ""
        Me.__BuildControl__control19(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the visible Descripcion label for column 3.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control22() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblDescripcion"
        __ctrl.Font.Bold = True
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control22
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label writes Text into the HTML without encoding, so characters such as &lt; or &amp; in
    ''' Descripcion reach the browser unchanged.
    ''' </summary>
    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "Descripcion"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 3, with the Descripcion label between whitespace literals.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control21(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control22()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Centers the description text. This is the same ItemStyle that received the 100-pixel width,
    ''' so both settings apply to the column's cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Column 3, headed Descripcion, the only column with a fixed cell width.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control20() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control21))
        __ctrl.HeaderText = "Descripcion"
        ' The 100-pixel width applies to the description cells. The grid itself is 100 percent
        ' wide, so the other columns share the remaining space.
        __ctrl.ItemStyle.Width = New Unit(100.0R, UnitType.Pixel)
        Me.__BuildControl__control23(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the hidden TotalIEPS label for column 4.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control26() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblTotalIEPS"
        __ctrl.Font.Bold = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        Return __ctrl
    End Function

    ''' <summary>
    ''' Each row's label gets its own rendered ID, with the grid and row naming-container prefixes,
    ''' so client script must find it by that full ID and not by the plain ID lblTotalIEPS.
    ''' </summary>
    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "TotalIEPS"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 4, with the TotalIEPS label as the middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control25(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control26()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the column 4 cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control27(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 4 has a blank header and holds the hidden TotalIEPS values.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control24() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control25))
        __ctrl.HeaderText = ""
        Me.__BuildControl__control27(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the visible Precio label for column 5.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control30() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblPrecio"
        __ctrl.Font.Bold = True
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control30
        Return __ctrl
    End Function

    ''' <summary>
    ''' Formats Precio for each row with the current culture; in a culture that uses a comma as its
    ''' decimal separator, 12.5 is shown as 12,5.
    ''' </summary>
    Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "Precio"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 5, with the Precio label as the middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control29(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control30()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the Precio cells, so amounts line up at the right edge.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control31(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 5, headed Precio.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control28() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control29))
        __ctrl.HeaderText = "Precio"
        Me.__BuildControl__control31(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the hidden PrecioReal label for column 6, which sits right after the visible Precio
    ''' column.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control34() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblPrecioReal"
        __ctrl.Font.Bold = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control34
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills PrecioReal for one row; the text appears only in the page HTML and the row's view
    ''' state, never on screen.
    ''' </summary>
    Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "PrecioReal"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 6, with the PrecioReal label as the middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control33(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control34()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the column 6 cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control35(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 6 has a blank header and holds the hidden PrecioReal values.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control32() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control33))
        __ctrl.HeaderText = ""
        Me.__BuildControl__control35(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the hidden ImporteSR label for column 7.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control38() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblImporteSR"
        __ctrl.Font.Bold = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control38
        Return __ctrl
    End Function

    ''' <summary>
    ''' If a row's data item has no ImporteSR field, the exception from DataBinder.Eval stops the
    ''' whole grid's DataBind, not just this cell.
    ''' </summary>
    Public Sub __DataBinding__control38(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "ImporteSR"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 7, with the ImporteSR label as the middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control37(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control38()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the column 7 cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control39(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 7 has a blank header and holds the hidden ImporteSR values.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control36() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control37))
        __ctrl.HeaderText = ""
        Me.__BuildControl__control39(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the visible Importe label for column 8.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control42() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblImporte"
        __ctrl.Font.Bold = True
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control42
        Return __ctrl
    End Function

    ''' <summary>
    ''' Nothing here is computed from the other columns; each label shows only the value of its own
    ''' field in the data item.
    ''' </summary>
    Public Sub __DataBinding__control42(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "Importe"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 8, with the Importe label as the middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control41(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control42()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the Importe cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control43(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 8, headed Importe, is the last visible column.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control40() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control41))
        __ctrl.HeaderText = "Importe"
        Me.__BuildControl__control43(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the hidden ImporteReal label for column 9, the last column.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control46() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblImporteReal"
        __ctrl.Font.Bold = True
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display:none")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control46
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills ImporteReal for one row; after a postback without rebinding, this hidden label still
    ''' holds the value it had when the page was sent.
    ''' </summary>
    Public Sub __DataBinding__control46(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        Dim item As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = Convert.ToString(DataBinder.Eval(item.DataItem, "ImporteReal"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row template for column 9, with the ImporteReal label as the middle child.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control45(ByVal __ctrl As Control)
        Dim label As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        label = Me.__BuildControl__control46()
        __parser.AddParsedSubObject(label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Right-aligns the column 9 cells.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control47(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    ''' <summary>
    ''' Column 9 closes the list; a column appended after it would take index 10 and leave every
    ''' earlier index unchanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control44() As TemplateColumn
        Dim __ctrl As TemplateColumn
        __ctrl = New TemplateColumn()
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control45))
        __ctrl.HeaderText = ""
        Me.__BuildControl__control47(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Columns are added in a fixed order, and code reading cells by position depends on it.
    ''' Cells(0) is TotalIVA (hidden), 1 Cantidad, 2 IEPS (hidden), 3 Descripcion, 4 TotalIEPS
    ''' (hidden), 5 Precio, 6 PrecioReal (hidden), 7 ImporteSR (hidden), 8 Importe and 9 ImporteReal
    ''' (hidden). Inserting, removing or reordering a column shifts every later index.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control7(ByVal __ctrl As DataGridColumnCollection)
        ' Column 0 is added first, so the hidden TotalIVA cell is the leftmost cell of each row.
        Dim column1 As TemplateColumn = Me.__BuildControl__control8()
        __ctrl.Add(column1)
        ' column10 is declared here but assigned only at the end; the order of the Add calls, not
        ' of the declarations, sets each column's position.
        Dim column10 As TemplateColumn
        Dim column2 As TemplateColumn = Me.__BuildControl__control12()
        __ctrl.Add(column2)
        Dim column3 As TemplateColumn = Me.__BuildControl__control16()
        __ctrl.Add(column3)
        Dim column4 As TemplateColumn = Me.__BuildControl__control20()
        __ctrl.Add(column4)
        Dim column5 As TemplateColumn = Me.__BuildControl__control24()
        __ctrl.Add(column5)
        Dim column6 As TemplateColumn = Me.__BuildControl__control28()
        __ctrl.Add(column6)
        Dim column7 As TemplateColumn = Me.__BuildControl__control32()
        __ctrl.Add(column7)
        Dim column8 As TemplateColumn = Me.__BuildControl__control36()
        __ctrl.Add(column8)
        Dim column9 As TemplateColumn = Me.__BuildControl__control40()
        __ctrl.Add(column9)
        column10 = Me.__BuildControl__control44()
        __ctrl.Add(column10)
    End Sub

    ''' <summary>
    ''' Builds the dgDatosFactura grid. It binds nothing on its own, so rows appear only after page
    ''' code sets a data source and calls DataBind.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControldgDatosFactura() As DataGrid
        Dim __ctrl As DataGrid
        __ctrl = New DataGrid()
        Me.dgDatosFactura = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "dgDatosFactura"
        ' Columns come only from the template list below. Fields in the data source that are not
        ' named in a template are not shown.
        __ctrl.AutoGenerateColumns = False
        __ctrl.BackColor = Color.White
        __ctrl.BorderColor = Color.FromArgb(51, 102, 204)
        ' With BorderStyle None, the 1-pixel width and the color set next draw no border around
        ' the table unless the style is changed.
        __ctrl.BorderStyle = BorderStyle.None
        __ctrl.BorderWidth = New Unit(1.0R, UnitType.Pixel)
        ' Puts 4 pixels between each cell's edge and its content.
        __ctrl.CellPadding = 4
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        __ctrl.Font.Names = fontNames
        __ctrl.Font.Size = FontUnit.XSmall
        ' Centers the grid table as a whole; alignment inside the cells comes from the column item
        ' styles.
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        ' The footer row is rendered even with no data rows, and it takes the FooterStyle set
        ' below.
        __ctrl.ShowFooter = True
        __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        ' ShowFooter is on and the footer is styled, but no column sets FooterText, so the footer
        ' row carries only its style.
        Me.__BuildControl__control2(__ctrl.FooterStyle)
        Me.__BuildControl__control3(__ctrl.SelectedItemStyle)
        Me.__BuildControl__control4(__ctrl.PagerStyle)
        Me.__BuildControl__control5(__ctrl.ItemStyle)
        Me.__BuildControl__control6(__ctrl.HeaderStyle)
        ' Styles are applied before the columns are built. Column item styles such as alignment
        ' override the grid-wide item style for their own cells.
        Me.__BuildControl__control7(__ctrl.Columns)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the single server form. Every input on the page sits inside it, so all their values
    ''' are posted back to this page together.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As HtmlForm
        __ctrl = New HtmlForm()
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        __ctrl.Name = "forma"
        ' Controls are added to the form in this order, which is also their order in the rendered
        ' HTML.
        Dim hidden1, hidden2, hidden3, hidden4 As HtmlInputHidden
        Dim label1 As Label
        Dim textBox1 As TextBox
        Dim label2 As Label
        Dim checkBox1 As CheckBox
        Dim grid1 As DataGrid
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The whitespace literals only reproduce the line breaks and tabs of the page markup
        ' between controls.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        hidden1 = Me.__BuildControlidenvalidar()
        __parser.AddParsedSubObject(hidden1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hidden2 = Me.__BuildControlidenvalidar2()
        __parser.AddParsedSubObject(hidden2)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hidden3 = Me.__BuildControladaptador()
        __parser.AddParsedSubObject(hidden3)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hidden4 = Me.__BuildControlopcion()
        __parser.AddParsedSubObject(hidden4)
        ' A block of 1003 characters of static markup, starting at offset 0 of the page's string
        ' resource, is inserted here between the hidden fields and the note number label. Editing
        ' the markup changes both the offset and the length.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
        label1 = Me.__BuildControllblNumNotaCredito()
        __parser.AddParsedSubObject(label1)
        ' The <br /> literal puts txtTasaIVA on the line after lblNumNotaCredito.
        __parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab))
        textBox1 = Me.__BuildControltxtTasaIVA()
        __parser.AddParsedSubObject(textBox1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        label2 = Me.__BuildControllblNumEmpresa()
        __parser.AddParsedSubObject(label2)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        checkBox1 = Me.__BuildControlchkDesglosarIEPS()
        __parser.AddParsedSubObject(checkBox1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    "))
        grid1 = Me.__BuildControldgDatosFactura()
        ' The grid is the last control in the form; only whitespace follows it before the form
        ' closes.
        __parser.AddParsedSubObject(grid1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Adds three children to the page in order: the opening html and body literal, the form, and
    ''' the closing literal. The form's place between the two literals decides where it renders.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As facturacion_mantenimiento_facturas_nota_credito_aspx)
        ' The culture is set before any control exists, so later binding formats numbers and text
        ' with it.
        Me.InitializeCulture()
        Dim form1 As HtmlForm
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The page has no head element. Everything rendered sits inside body, within the single
        ' server form.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<html>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab))
        form1 = Me.__BuildControlforma()
        __parser.AddParsedSubObject(form1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs when the request starts, before the Init stage, so every control in the tree exists
    ''' before any Init or Load handler of the page runs.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        ' The base call comes first, so the base page's own setup is done before the tree is
        ' added.
        MyBase.FrameworkInitialize()
        ' Comes before the tree is built, because the resource-based literal in the form is
        ' created from this pointer.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' The page passes itself as the root, so all literal markup and the form become its direct
        ' children.
        Me.__BuildControlTree(Me)
        ' Adds the three watched files from the constructor to this request's page dependencies.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Once validation is on, reading form, query string or cookie values that look like markup
        ' throws HttpRequestValidationException. It does not wait for the page's own code to run.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns the same fixed value for every instance and request; the framework reads it as an
    ''' identifier of this page type's control layout.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 882250627
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Request handling is left entirely to the base page.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
