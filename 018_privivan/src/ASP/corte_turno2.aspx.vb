' Builds and renders a page listing despachadores in a grid. Each row has editable Cantidad,
' Descripcion and Suspender fields and an Aceptar button, and navigation and report buttons sit
' below the grid in a single form. The constructor registers the page's file dependencies once per
' process, FrameworkInitialize builds the control tree through the __BuildControl functions, and a
' render delegate writes the page by hand. That render method queries the database for the session
' user's option codes and several station settings, stores some of them in Session, then emits a
' JavaScript menu whose entries depend on those flags. After the menu it renders the page's four
' child controls by position, so their build order is fixed.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Partial Public Class gasolinera_administracion_corteturno_corte_turno2_aspx
    Inherits privivan.corte_turno2
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Shared across every instance in the application domain, so only the first page constructed
    ''' fills __fileDependencies. The check-then-set has no lock, so two first requests may both
    ''' build the list, which only repeats the same assignment.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Cleared in the first constructor run and later handed to SetStringResourcePointer in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the dependency paths, built once in the constructor and re-attached to every
    ''' instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The base constructor must run first so AppRelativeVirtualPath and the Server and
        ' AspCompatMode members below are available.
        MyBase.New()
        ' Gives the page its application-relative path, which is used when resolving relative URLs
        ' and file dependencies.
        Me.AppRelativeVirtualPath = "~/gasolinera/administracion/corteturno/corte_turno2.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            ' Declaring the upper bound as 6 makes a seven-element array, indices 0 through 6,
            ' which exactly matches the seven paths assigned below.
            Dim dependencies(6) As String
            dependencies(0) = "~/gasolinera/administracion/corteturno/corte_turno2.aspx"
            dependencies(1) = "~/comunes/sql.aspx"
            dependencies(2) = "~/comunes/sql.aspx.vb"
            dependencies(3) = "~/gasolinera/administracion/corteturno/corte_turno2.aspx.vb"
            dependencies(4) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(5) = "~/comunes/arriba.asp"
            dependencies(6) = "~/comunes/idents.asp"
            ' Changes to any of these markup, code or included files invalidate the cached page
            ' type, so editing a shared include such as sql.aspx forces this page to rebuild too.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, so a request to this page is effectively never cut off by
        ' the execution timeout.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the request on a single-threaded apartment thread, which
        ' apartment-threaded COM components used by the page require.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False means Page_Load and other handlers are not wired by name. Any page event
    ''' handling has to be hooked up explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim ctrl As New BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As New TextBox()
        Me.CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        ' Fixed heading text, rendered when the render method renders child 2 of the page.
        parser.AddParsedSubObject(New LiteralControl("Emision de Corte de Turno"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.idenvalidar = ctrl
        ' Sets the input type explicitly so the element renders as a hidden input.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        __ctrl.Font.Names = fontNames
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        ' FromArgb with three arguments builds an opaque RGB colour, matching the #000099 row
        ' colour used in the form's static table markup.
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As BoundColumn
        Dim column As New BoundColumn()
        column.Visible = False
        column.DataField = "NumDesp"
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "SobreNombre"
        column.HeaderText = "Despachador"
        Me.__BuildControl__control6(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As BoundColumn
        ' Balance column, cell index 2. The "{0:c}" format uses the current culture's currency
        ' rules; for example 1234.5 renders as $1,234.50 under en-US.
        Dim column As New BoundColumn()
        column.DataField = "Saldo"
        column.HeaderText = "Saldo"
        column.DataFormatString = "{0:c}"
        Me.__BuildControl__control8(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As TextBox
        Dim ctrl As New TextBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Cantidad"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ' Fills the box from the bound row during DataBind, so the grid must be data-bound for the
        ' value to appear.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control11
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads the Cantidad field from the row's DataItem and converts it with the current culture. A
    ''' DBNull or Nothing value converts to an empty string, and 2.5 becomes "2,5" under a
    ''' comma-decimal culture. The cast to DataGridItem assumes the box sits directly in a grid
    ''' item's template.
    ''' </summary>
    Public Sub __DataBinding__control11(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As TextBox = CType(sender, TextBox)
        Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
        target.Text = System.Convert.ToString(DataBinder.Eval(container.DataItem, "Cantidad"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ' Dynamic display takes no layout space until the validator fails, so valid rows show no
        ' gap after the box.
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ID = "VCantidad"
        ctrl.ControlToValidate = "Cantidad"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As RangeValidator
        Dim ctrl As New RangeValidator()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RECantidad"
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ControlToValidate = "Cantidad"
        ctrl.ErrorMessage = "5600.99"
        ctrl.Type = ValidationDataType.Double
        ctrl.MinimumValue = "0"
        ' Both bounds are compared as Double, so the maximum is held only to double precision;
        ' values very close to it may compare as equal.
        ctrl.MaximumValue = "922337203685477.5807"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As Control)
        Dim txtCantidad As TextBox
        Dim valCantidad As RequiredFieldValidator
        Dim rangoCantidad As RangeValidator
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        txtCantidad = Me.__BuildControl__control11()
        parser.AddParsedSubObject(txtCantidad)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        valCantidad = Me.__BuildControl__control12()
        parser.AddParsedSubObject(valCantidad)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        rangoCantidad = Me.__BuildControl__control13()
        parser.AddParsedSubObject(rangoCantidad)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As TemplateColumn
        Dim column As New TemplateColumn()
        ' CompiledTemplateBuilder calls __BuildControl__control10 for each item, giving every row
        ' its own box and validators.
        column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
        ' Cell index 3 of each grid item; the template controls are inside that cell rather than
        ' in its Text.
        column.HeaderText = "Cantidad"
        Me.__BuildControl__control14(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As TextBox
        Dim ctrl As New TextBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Descripcion"
        ctrl.MaxLength = 30
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ID = "VDescripcion"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "Descripcion"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ID = "REDescripcion"
        ctrl.ErrorMessage = "Error"
        ctrl.ControlToValidate = "Descripcion"
        ' The class accepts the listed letters and accented characters, "#" and digits, plus the
        ' character range from "." through "ñ"; \d* and \s* let digits and spaces follow each
        ' character.
        ctrl.ValidationExpression = "([[a-zA-Z_.-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim txtDescripcion As TextBox
        Dim valDescripcion As RequiredFieldValidator
        Dim exprDescripcion As RegularExpressionValidator
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        txtDescripcion = Me.__BuildControl__control17()
        parser.AddParsedSubObject(txtDescripcion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        valDescripcion = Me.__BuildControl__control18()
        parser.AddParsedSubObject(valDescripcion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        exprDescripcion = Me.__BuildControl__control19()
        parser.AddParsedSubObject(exprDescripcion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As TemplateColumn
        ' Cell index 4 of each grid item, holding the description template.
        Dim column As New TemplateColumn()
        column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16))
        column.HeaderText = "Descripcion"
        Me.__BuildControl__control20(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As CheckBox
        Dim ctrl As New CheckBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Suspender"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control22(ByVal __ctrl As Control)
        Dim chkSuspender As CheckBox
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        chkSuspender = Me.__BuildControl__control23()
        parser.AddParsedSubObject(chkSuspender)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As TemplateColumn
        ' Cell index 5 of each grid item, centred by __BuildControl__control24.
        Dim column As New TemplateColumn()
        column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control22))
        column.HeaderText = "Suspender"
        Me.__BuildControl__control24(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control26(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As ButtonColumn
        Dim column As New ButtonColumn()
        column.Text = "Aceptar"
        column.ButtonType = ButtonColumnType.PushButton
        column.HeaderText = "Aplicar"
        column.CommandName = "Select"
        Me.__BuildControl__control26(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As DataGridColumnCollection)
        Dim colNumDesp As BoundColumn = Me.__BuildControl__control4()
        __ctrl.Add(colNumDesp)
        Dim colSobreNombre As BoundColumn = Me.__BuildControl__control5()
        __ctrl.Add(colSobreNombre)
        Dim colSaldo As BoundColumn = Me.__BuildControl__control7()
        __ctrl.Add(colSaldo)
        Dim colCantidad As TemplateColumn = Me.__BuildControl__control9()
        __ctrl.Add(colCantidad)
        Dim colDescripcion As TemplateColumn = Me.__BuildControl__control15()
        __ctrl.Add(colDescripcion)
        Dim colSuspender As TemplateColumn = Me.__BuildControl__control21()
        __ctrl.Add(colSuspender)
        Dim colAplicar As ButtonColumn = Me.__BuildControl__control25()
        __ctrl.Add(colAplicar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control27(ByVal __ctrl As DataGridPagerStyle)
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDatosDespachadores() As DataGrid
        Dim ctrl As New DataGrid()
        Me.DatosDespachadores = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosDespachadores"
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        ctrl.Font.Names = fontNames
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.AutoGenerateColumns = False
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Width = New Unit(95.0R, UnitType.Percentage)
        ' ShowFooter adds a footer row to the grid even though none of the columns defines footer
        ' content.
        ctrl.ShowFooter = True
        Me.__BuildControl__control2(ctrl.HeaderStyle)
        Me.__BuildControl__control3(ctrl.Columns)
        Me.__BuildControl__control27(ctrl.PagerStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnAtras() As Button
        Dim ctrl As New Button()
        Me.BtnAtras = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnAtras"
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.Text = "Atras"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnReporteInicial() As Button
        Dim ctrl As New Button()
        Me.BtnReporteInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnReporteInicial"
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.Text = "Reporte Inicial"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnReporteFinal() As Button
        Dim ctrl As New Button()
        Me.BtnReporteFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnReporteFinal"
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.Text = "Reporte Final"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnSiguiente() As Button
        Dim ctrl As New Button()
        Me.BtnSiguiente = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnSiguiente"
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.Text = "Cancelar"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        Me.forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        ' subm() is defined in the script the render method writes before the body. Its body is
        ' empty, so submission always proceeds.
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim hidIdenvalidar As HtmlInputHidden
        Dim btnSig As Button
        Dim hidIdenvalidar2, hidAdaptador, hidOpcion As HtmlInputHidden
        Dim lblUsuario As Label
        Dim gridDespachadores As DataGrid
        Dim btnAtr, btnRepInicial, btnRepFinal As Button
        Dim parser As IParserAccessor = ctrl
        ' Each AddParsedSubObject appends a child, so the sequence of calls below is exactly the
        ' order the form renders its content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        hidIdenvalidar = Me.__BuildControlidenvalidar()
        parser.AddParsedSubObject(hidIdenvalidar)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hidIdenvalidar2 = Me.__BuildControlidenvalidar2()
        parser.AddParsedSubObject(hidIdenvalidar2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hidAdaptador = Me.__BuildControladaptador()
        parser.AddParsedSubObject(hidAdaptador)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hidOpcion = Me.__BuildControlopcion()
        parser.AddParsedSubObject(hidOpcion)
        ' Inserts a block of static markup from the page's string resource between the hidden
        ' fields and the header table.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17343, 1003, True))
        ' Opens the outer table and the header row, leaving the "Usuario:" cell open so the user
        ' label renders inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaSecAzul"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"" width=""80%""></td>" & vbCrLf & StrDup(5, vbTab) & "<td width=""20%"">Usuario:"))
        lblUsuario = Me.__BuildControlLUsuario()
        parser.AddParsedSubObject(lblUsuario)
        ' Closes the user cell and opens a nested table cell that the grid renders into.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td align=""middle"">"))
        gridDespachadores = Me.__BuildControlDatosDespachadores()
        parser.AddParsedSubObject(gridDespachadores)
        ' Closes the grid's cells and tables, then opens the right-aligned cell that holds the
        ' four buttons.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""right"" colSpan=""2"">"))
        btnAtr = Me.__BuildControlBtnAtras()
        parser.AddParsedSubObject(btnAtr)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(6, vbTab)))
        btnRepInicial = Me.__BuildControlBtnReporteInicial()
        parser.AddParsedSubObject(btnRepInicial)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(6, vbTab)))
        btnRepFinal = Me.__BuildControlBtnReporteFinal()
        parser.AddParsedSubObject(btnRepFinal)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        btnSig = Me.__BuildControlBtnSiguiente()
        parser.AddParsedSubObject(btnSig)
        ' Closes the button row, adds an empty spacer row and closes the outer table.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td colSpan=""2"">&nbsp;</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_corteturno_corte_turno2_aspx)
        ' Culture is set before any control is created, so formatting during the build and data
        ' binding use it.
        Me.InitializeCulture()
        Dim ctrlMensaje As BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim ctrlCNumUsuario As TextBox
        Dim ctrlTitulo As Label
        Dim ctrlForma As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctrlMensaje)
        ctrlCNumUsuario = Me.__BuildControlCNumUsuario()
        parser.AddParsedSubObject(ctrlCNumUsuario)
        ctrlTitulo = Me.__BuildControlTitulo()
        parser.AddParsedSubObject(ctrlTitulo)
        ctrlForma = Me.__BuildControlforma()
        parser.AddParsedSubObject(ctrlForma)
        ' Replaces the page's normal child rendering with __Render__control1, which writes the
        ' surrounding HTML itself and renders each child at a fixed spot.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the full HTML response. It first reads the user's option codes and station settings
    ''' from the database, then emits the menu script filtered by those flags, then the body with
    ''' the four page children. Database work happens during rendering, so a failed query stops the
    ''' page after the opening markup has been written.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Writes the opening block of static markup from the page's string resource before any
        ' database access.
        Me.WriteUTF8ResourceString(__w, 18346, 431, True)

        ' The user identifier comes from Session. CStr turns a missing entry into Nothing, which
        ' the query below replaces with an empty string.
        Dim idenvalidar As String = CStr(Session("idenvalidar"))
        Dim conexion As SqlConnection = Nothing
        Dim comando As New SqlCommand()
        Dim registro As SqlDataReader = Nothing
        ' The connection string is read from application state, so every request uses the same
        ' database.
        Dim conn As String = CStr(Application("Conexion"))
        Dim consulta As String = ""
        Dim cortesPC As String = ""
        Dim menuCentros As String

        ' Every permission flag starts False and becomes True only if a matching opcion row is
        ' read. A user with no matching rows therefore gets only the menu entries that need no
        ' flag.
        Dim opcion11 As Boolean = False
        Dim opcion12 As Boolean = False
        Dim opcion13 As Boolean = False
        Dim opcion14 As Boolean = False
        Dim opcion15 As Boolean = False
        Dim opcion31 As Boolean = False
        Dim opcion32 As Boolean = False
        Dim opcion93 As Boolean = False
        Dim opcion33 As Boolean = False
        Dim opcion34 As Boolean = False
        Dim opcion21 As Boolean = False
        Dim opcion22 As Boolean = False
        Dim opcion23 As Boolean = False
        Dim opcion24 As Boolean = False
        Dim opcion25 As Boolean = False
        Dim opcion41 As Boolean = False
        Dim opcion42 As Boolean = False
        Dim opcion43 As Boolean = False
        Dim opcion44 As Boolean = False
        Dim opcion95 As Boolean = False
        Dim opcion53 As Boolean = False
        Dim ModoDeDespacho As Boolean = False
        Dim permitido As Boolean = False
        Dim opcion111 As Boolean = False
        Dim opcion112 As Boolean = False
        Dim opcion113 As Boolean = False
        Dim opcion114 As Boolean = False
        Dim opcion91 As Boolean = False
        Dim opcion101 As Boolean = False
        Dim opcion139 As Boolean = False
        Dim opcion65 As Boolean = False
        Dim opcion67 As Boolean = False
        Dim opcion107 As Boolean = False
        Dim opcion57 As Boolean = False
        Dim opcion59 As Boolean = False
        Dim opcion61 As Boolean = False
        Dim opcion63 As Boolean = False
        Dim opcion73 As Boolean = False
        Dim opcion75 As Boolean = False
        Dim opcion77 As Boolean = False
        Dim opcion79 As Boolean = False
        Dim opcion99 As Boolean = False
        Dim opcion133 As Boolean = False
        Dim opcion81 As Boolean = False
        Dim opcion83 As Boolean = False
        Dim opcion85 As Boolean = False
        Dim opcion87 As Boolean = False
        Dim opcion89 As Boolean = False
        Dim opcion130 As Boolean = False
        Dim opcion131 As Boolean = False
        Dim opcion135 As Boolean = False
        Dim opcion137 As Boolean = False
        Dim opcion69 As Boolean = False
        Dim hayCentros As Boolean = False
        Dim opcion127 As Boolean = False
        Dim opcion129 As Boolean = False
        Dim opcion150 As Boolean = False

        ' No Catch is present. The Finally block releases the reader, command and connection, and
        ' any database error still propagates out of the render.
        Try
        conexion = New SqlConnection(conn)
        conexion.Open()
        comando.Connection = conexion

        ' The left outer join returns a user with no options as a single row whose opcion is null.
        ' Because the identifier is passed as a parameter, its value is never spliced into the SQL
        ' text.
        consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        comando.CommandText = consulta
        comando.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
        registro = comando.ExecuteReader()
        While registro.Read()
            ' A null opcion maps to "", which matches no Case, so it sets nothing. Duplicate rows
            ' set the same flag again harmlessly, and codes not listed are ignored.
            Select Case If(IsDBNull(registro("opcion")), "", registro("opcion"))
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
                Case "130" ' Modulo Monedero Electronico: Comprar
                    opcion130 = True
                Case "127" ' Modulo Monedero Electronico: Reportes
                    opcion127 = True
                Case "129" ' Modulo Monedero Electronico: Consultas
                    opcion129 = True
                Case "150" ' Modulo Fidelizacion
                    opcion150 = True
                Case "107"
                    opcion107 = True
            End Select
        End While
        ' The reader must be closed before the same command and connection can run the next query.
        registro.Close()
        ' Removes @identificador so the following queries, which use no parameters, run on this
        ' command without a leftover parameter.
        comando.Parameters.Clear()

        'DETERMINA SI SE VAN A CAPTURAR CORTES DESDE COMPUTADORA
        consulta = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
        ' SUBSTRING is 1-based, so this reads the fifth character of OpcionesEstacion from one
        ' station row with NumEs above zero.
        comando.CommandText = consulta
        registro = comando.ExecuteReader()
        While registro.Read()
            ' "1" turns PC cut capture on; any other character turns it off. With no matching
            ' station row, cortesPC stays "" and Session("cortesPC") is left unchanged, so neither
            ' opcion53 cut entry below is written.
            If registro("Opcion") = "1" Then
                cortesPC = "1"
                Session("cortesPC") = "1"
            Else
                cortesPC = "0"
                Session("cortesPC") = "0"
            End If
        End While
        registro.Close()

        'Administracion de Facturacion
        consulta = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"
        ' The command runs this query: it takes the 13th character of the Valor stored under
        ' CodigoProducto.
        consulta = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"

        ' Reset first so the session holds "0" even when no configuration row exists.
        ' MetodoFacturacionE is written only when a row is read, so with no row it keeps any
        ' earlier session value.
        Session("FacturacionElectronica") = "0"
        comando.CommandText = consulta
        registro = comando.ExecuteReader()
        While registro.Read()
            ' "1" gives FacturacionElectronica "1" with a fixed method name, "2" gives "1" with an
            ' empty method, and any other character gives "0" with an empty method. If several
            ' rows came back, the last one read would decide.
            If registro("FE") = "1" Or registro("FE") = "2" Then
                Session("FacturacionElectronica") = "1"
                If registro("FE") = "1" Then
                    Session("MetodoFacturacionE") = "BUZONFISCAL"
                Else
                    Session("MetodoFacturacionE") = ""
                End If
            Else
                Session("FacturacionElectronica") = "0"
                Session("MetodoFacturacionE") = ""
            End If
        End While
        registro.Close()

        'Verificar si el sistema esta en modo de despacho
        consulta = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
        ' Both the variable name and the value are trimmed, so " 0 " counts as "0". Any value
        ' other than "0" enables dispatch mode, and no row leaves ModoDeDespacho False.
        comando.CommandText = consulta
        registro = comando.ExecuteReader()
        While registro.Read()
            If registro("ModoDeDespacho") = "0" Then
                ModoDeDespacho = False
            Else
                ModoDeDespacho = True
            End If
        End While
        registro.Close()

        menuCentros = ""

        ' Centros with NumCentro of zero or below, or with Descripcion exactly "BORRADO.", are
        ' left out of the menu.
        consulta = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        comando.CommandText = consulta
        registro = comando.ExecuteReader()
        ' Builds one menu item per centro, written later only inside the Reportes block and only
        ' when opcion59 is set. hayCentros turns True as soon as one centro is read,
        ' and it gates the "a Centros" entries under Operacion.
        While registro.Read()
            ' JavaScriptStringEncode escapes quotes and backslashes in the description, so a name
            ' such as Centro "Norte" cannot end the JavaScript string early.
            menuCentros = menuCentros & "aI(""text=" &
                        System.Web.HttpUtility.JavaScriptStringEncode(Trim(CStr(registro("Descripcion")))) &
                        ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" &
                        Trim(CStr(registro("NumCentro"))) & ";"");"
            hayCentros = True
        End While
        ' permitido ends up False only when opcion12 and opcion114 are set and none of 69, 95 or
        ' 53 is. For example, codes {12, 114} give False, while {12, 114, 53} give True.
        permitido = True
        If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
            permitido = False
        End If

        Finally
            ' The reader is closed here too, covering a failure in the middle of a query; closing
            ' an already closed reader has no effect.
            If registro IsNot Nothing Then registro.Close()
            ' Disposing the command first and then closing the connection returns the connection
            ' to the pool on both success and error.
            comando.Dispose()
            If conexion IsNot Nothing Then conexion.Close()
        End Try

        ' Writes the next static block from the page's string resource, then the menu script
        ' include and the start of the top-level menu items.
        Me.WriteUTF8ResourceString(__w, 18777, 2127, False)
        ' Each aI call adds one item to the menu being defined. Top-level items use showmenu to
        ' name a submenu that a later menuname block defines.
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        If opcion129 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
        End If
        ' Reportes, Vales and Modulos are always added at the top level. Consultas, Facturacion
        ' and Facturacion Empresas depend on the user's flags.
        __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        ' The Facturacion entry appears if any listed flag is set; a user whose only code is 150
        ' still gets it.
        If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
        End If
        If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
        End If
        ' Closes the top-level list and opens the Operacion submenu, whose entries follow.
        __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Code 13 grants the ticket-based sales, manual sales and bulk payment entries. The centro
        ' variants are added only when at least one centro was read.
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
        ' Several entries come from static blocks in the string resource, each written only when
        ' its flag is set.
        If opcion107 Then
            Me.WriteUTF8ResourceString(__w, 20904, 384, True)
        End If
        If opcion23 Then
            Me.WriteUTF8ResourceString(__w, 21288, 350, True)
        End If
        ' Code 53 yields one of two cut-of-shift blocks, chosen by the station's PC cut setting.
        ' When cortesPC is "", neither block is written.
        If opcion53 And cortesPC = "0" Then
            Me.WriteUTF8ResourceString(__w, 21638, 340, True)
        End If
        If opcion53 And cortesPC = "1" Then
            Me.WriteUTF8ResourceString(__w, 21978, 680, True)
        End If
        If opcion101 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
        End If
        If opcion139 Then
            __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
        End If
        If opcion127 Then
            Me.WriteUTF8ResourceString(__w, 22658, 333, True)
        End If
        If opcion65 Then
            __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
        End If
        ' The entry for dispatchers in charge positions needs both code 53 and dispatch mode
        ' enabled in configuration.
        If opcion53 And ModoDeDespacho Then
            __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
        End If
        If opcion67 And Not opcion67 Then
            __w.Write(vbCrLf & "aI(""text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=")
            __w.Write(Session("idenvalidar"))
            __w.Write(";"");" & vbCrLf)
        End If
        ' Static block between the Operacion entries and the Reportes entries that follow.
        Me.WriteUTF8ResourceString(__w, 22991, 1038, True)
        If opcion57 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
        End If
        ' Code 59 gives the station and credit/debit reports, then the centro links built earlier,
        ' then custom and special reports, all in this order.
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
        ' Closes the previous submenu and opens the Facturacion submenu.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion79 Then
            __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
        End If
        If opcion99 Then
            __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
        End If
        If opcion150 Then
            __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
        End If
        ' Code 59 also grants the monthly invoice report, so it affects both the Reportes and
        ' Facturacion submenus.
        If opcion59 Then
            __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
        End If
        If opcion83 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
        End If
        If opcion87 Then
            __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
        End If
        ' A shared static block of invoicing entries is written when any of these codes is
        ' present.
        If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            Me.WriteUTF8ResourceString(__w, 24029, 456, True)
        End If
        If opcion81 Then
            __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
        End If
        ' Closes Facturacion and opens the Facturacion Empresas submenu.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion77 Then
            Me.WriteUTF8ResourceString(__w, 24485, 289, True)
        End If
        If opcion75 Then
            __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
        End If
        If opcion73 Then
            __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
        End If
        ' Automatic invoicing is offered to holders of either code 73 or code 77.
        If opcion73 Or opcion77 Then
            __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
        End If
        ' Closes Facturacion Empresas and opens the Vales submenu. Consulting vouchers needs any
        ' one of codes 131, 133, 135 or 137, while each other entry needs its own code.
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
            __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
        End If
        ' Closes the Vales submenu and the whole menu script.
        __w.Write(vbCrLf & "}</script>")
        ' Writes a further static block from the string resource before the page's own script and
        ' body.
        Me.WriteUTF8ResourceString(__w, 24774, 1305, False)
        ' Defines the subm function called by the form's onsubmit. Its empty body lets every
        ' submission go ahead. The same write closes the head and opens the body.
        __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & StrDup(3, vbTab) & vbCrLf & StrDup(3, vbTab) & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        ' The comparison upper-cases Application("BD"), so any casing of the fixed name hides the
        ' banner; any other database name is shown after a run of spaces.
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        ' Renders child 0, the Mensaje control, right after the optional database name.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & "<p align=""center"">")
        ' Child 1 is CNumUsuario, which is invisible and renders nothing; child 2, the title
        ' label, renders inside the centred paragraph.
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write("</p>" & vbCrLf & vbTab & vbTab)
        ' Child 3 is the server form with the grid and buttons. It must render last so it closes
        ' before the body ends.
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Re-attaches the shared dependency list to this instance so changes to the listed files
        ' invalidate the compiled page.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so reading Form, QueryString or Cookies later throws if
        ' posted values look like HTML markup.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1751452154
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        ' Completes a request started by BeginProcessRequest, rethrowing any error raised during
        ' processing.
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
