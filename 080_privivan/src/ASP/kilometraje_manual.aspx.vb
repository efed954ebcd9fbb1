' Builds and renders the page for entering a vehicle's mileage by hand: a search box for vehicles,
' a paged grid of matches, a panel showing the chosen vehicle, and an entry panel for volume,
' description, mileage, date and hour with their validators. FrameworkInitialize points the page
' at its string resource, then builds the tree top-down (body, form, panels, then the fields
' inside each panel) and assigns each new control to the inherited field of the same name.
' Rendering goes through two delegates. The outer one writes the html head, including a
' per-company label read from the database into session, and then the body. The inner one lays out
' the form's nine children by position. Only the search panel starts visible.
Imports privivan
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Page class for the mileage entry URL. It takes its fields and event handling from
''' privivan.kilometraje_manual. The interfaces give it read/write session access, which both render
''' methods need, and let it run through the asynchronous handler pipeline.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_operacion_kilometraje_kilometraje_manual_aspx
    Inherits privivan.kilometraje_manual
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Shared across all instances of the page, so the dependency list is built by the first
    ''' instance only and reused by later requests.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the page, code and include files this page depends on; every instance
    ''' registers it in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The app-relative path must match the page's real location, because file dependencies and
        ' relative URLs resolve against it.
        Me.AppRelativeVirtualPath = "~/gasolinera/operacion/kilometraje/kilometraje_manual.aspx"
        ' Only the first construction fills the shared fields. Later instances skip straight to
        ' the timeout and compatibility settings, which are set per instance.
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(9) As String
            dependencies(0) = "~/remoto/comunesremoto/arriba.asp"
            dependencies(1) = "~/remoto/comunesremoto/menu_arriba.aspx"
            dependencies(2) = "~/remoto/comunesremoto/session_remoto.asp"
            dependencies(3) = "~/gasolinera/operacion/kilometraje/kilometraje_manual.aspx.vb"
            dependencies(4) = "~/remoto/selvoto_remoto.aspx"
            dependencies(5) = "~/remoto/selvoto_remoto.aspx.vb"
            dependencies(6) = "~/gasolinera/operacion/kilometraje/kilometraje_manual.aspx"
            dependencies(7) = "~/remoto/comunesremoto/cuadro_mensaje.asp"
            dependencies(8) = "~/comunes/sql.aspx"
            dependencies(9) = "~/comunes/sql.aspx.vb"
            ' The ten entries (indexes 0 to 9, hence the array bound of 9) are wrapped once and
            ' stored so each request can add them cheaply.
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds, so this value lets a request run far longer than
        ' the default before the server aborts it.
        Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the page on a single-threaded apartment thread, so apartment-threaded
        ' COM components can be called from it.
        AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of Page_Load-style handlers by name, so any page
    ''' event handling has to be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim ctrl As New BunnyBear.msgBox()
        ' Assigning the inherited field before returning lets code in the base class reach the
        ' control by name. Every builder below does the same.
        Mensaje = ctrl
        ' The skin is applied before any property is set, so properties assigned afterwards
        ' override skin values. The same order holds in every builder that calls it.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        ' The caption is added as a child literal rather than set as Text, which gives the label
        ' this initial content.
        parser.AddParsedSubObject(New LiteralControl("Captura Manual de Kilometraje"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlAvance() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Avance = ctrl
        ctrl.ID = "Avance"
        ' HtmlInputHidden already renders type=hidden; the explicit attribute keeps the markup
        ' identical either way.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Name = "Avance"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlsubmi() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        submi = ctrl
        ctrl.ID = "submi"
        ' Starts at "1", so this hidden field posts that value with every form submission unless
        ' client script changes it.
        ctrl.Value = "1"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Name = "submi"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumEmpresa() As TextBox
        Dim ctrl As New TextBox()
        CNumEmpresa = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CNumEmpresa"
        ' An invisible TextBox is not written into the HTML at all, so the browser never posts a
        ' value for it. It is only usable from server code.
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("REMOTO"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCBusqueda() As TextBox
        Dim ctrl As New TextBox()
        CBusqueda = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CBusqueda"
        ' The tab order puts the search box first (1) and the search button second (2).
        ctrl.TabIndex = 1S
        ctrl.Columns = 60
        ctrl.MaxLength = 60
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnBuscar() As Button
        Dim ctrl As New Button()
        BtnBuscar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnBuscar"
        ctrl.TabIndex = 2S
        ' Searching posts back without running the page's validators, so empty entry fields never
        ' block a search.
        ctrl.CausesValidation = False
        ctrl.Text = "Buscar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelBusqueda() As Panel
        Dim ctrl As New Panel()
        PanelBusqueda = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelBusqueda"
        Dim usuario As Label
        Dim busqueda As TextBox
        Dim buscar As Button
        Dim parser As IParserAccessor = ctrl
        ' Opens the search table: a green header row with the title and a "Usuario:" cell, into
        ' which the user label is inserted next.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecVerde"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(9, vbTab) & "<td width=""80%"">Busqueda de Vehiculos</td>" & vbCrLf & StrDup(9, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(10, vbTab)))
        usuario = __BuildControlLUsuario()
        parser.AddParsedSubObject(usuario)
        ' Closes the header row and starts a nested table whose first cell labels the search box
        ' as description or plates.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Descripcion<br />" & vbCrLf & StrDup(13, vbTab) & "Placas</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        busqueda = __BuildControlCBusqueda()
        parser.AddParsedSubObject(busqueda)
        parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        buscar = __BuildControlBtnBuscar()
        parser.AddParsedSubObject(buscar)
        ' Closes every table opened above, so the panel's literal fragments together form balanced
        ' HTML around the three controls.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
        ' Header style for the vehicle grid: bold white Verdana on dark blue (RGB 0,0,153),
        ' centered and not wrapped.
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = Color.White
        __ctrl.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As BoundColumn
        ' Hidden column bound to NumVehiculo. It is data-bound but not displayed, so the vehicle
        ' number travels with each row without showing it.
        Dim column As New BoundColumn()
        column.Visible = False
        column.DataField = "NumVehiculo"
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As BoundColumn
        Dim column As New BoundColumn()
        column.Visible = False
        column.DataField = "EstadoOper"
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
        ' The Placas header takes 10% of the grid width. Together with Descripcion (55%) and the
        ' button column (10%), 75% is fixed and the rest is left unset.
        __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Placas"
        column.HeaderText = "Placas"
        __BuildControl__control7(column.HeaderStyle)
        __BuildControl__control8(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(55.0R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As BoundColumn
        Dim column As New BoundColumn()
        column.DataField = "Descripcion"
        column.HeaderText = "Descripcion"
        __BuildControl__control10(column.HeaderStyle)
        __BuildControl__control11(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ButtonColumn
        Dim column As New ButtonColumn()
        column.Text = "Elegir"
        column.ButtonType = ButtonColumnType.PushButton
        column.HeaderText = "Aceptar"
        ' The "Select" command name makes the DataGrid mark the clicked row as selected and raise
        ' its SelectedIndexChanged event.
        column.CommandName = "Select"
        __BuildControl__control13(column.HeaderStyle)
        __BuildControl__control14(column.ItemStyle)
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As BoundColumn
        Dim column As New BoundColumn()
        column.Visible = False
        column.DataField = "EstadoOperVehi"
        column.HeaderText = "EstadoOperVehi"
        Return column
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As DataGridColumnCollection)
        ' Columns are added in a fixed order: NumVehiculo, EstadoOper, Placas, Descripcion, the
        ' Elegir button, EstadoOperVehi, at positions 0 to 5. Code that reads row cells by
        ' position depends on this order.
        Dim numVehiculoColumn As BoundColumn = __BuildControl__control4()
        __ctrl.Add(numVehiculoColumn)
        Dim estadoOperColumn As BoundColumn = __BuildControl__control5()
        __ctrl.Add(estadoOperColumn)
        Dim placasColumn As BoundColumn = __BuildControl__control6()
        __ctrl.Add(placasColumn)
        Dim descripcionColumn As BoundColumn = __BuildControl__control9()
        __ctrl.Add(descripcionColumn)
        Dim elegirColumn As ButtonColumn = __BuildControl__control12()
        __ctrl.Add(elegirColumn)
        Dim estadoOperVehiColumn As BoundColumn = __BuildControl__control15()
        __ctrl.Add(estadoOperVehiColumn)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal __ctrl As DataGridPagerStyle)
        ' Numeric pager links, used together with the page size of 3 set on the grid.
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDatosVehiculos() As DataGrid
        Dim ctrl As New DataGrid()
        DatosVehiculos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosVehiculos"
        ctrl.Height = New Unit(90.0R, UnitType.Pixel)
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.Font.Size = FontUnit.XSmall
        ' Without this, the grid would add a column for every data field and ignore the six
        ' declared columns.
        ctrl.AutoGenerateColumns = False
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Width = New Unit(95.0R, UnitType.Percentage)
        ctrl.ShowFooter = True
        ' Shows three vehicles per page. For example, eight matches give pages of 3, 3 and 2,
        ' which the numeric pager lists as 1, 2, 3.
        ctrl.PageSize = 3
        __BuildControl__control2(ctrl.HeaderStyle)
        __BuildControl__control3(ctrl.Columns)
        __BuildControl__control16(ctrl.PagerStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelEmpresas() As Panel
        Dim ctrl As New Panel()
        PanelEmpresas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelEmpresas"
        ' The grid panel starts hidden. Hidden panels render nothing, including their children,
        ' until server code makes them visible.
        ctrl.Visible = False
        Dim grid As DataGrid
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab)))
        grid = __BuildControlDatosVehiculos()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLDescripcion() As Label
        Dim ctrl As New Label()
        LDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LDescripcion"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLPlacas() As Label
        Dim ctrl As New Label()
        LPlacas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPlacas"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLEstadoOper() As Label
        Dim ctrl As New Label()
        LEstadoOper = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LEstadoOper"
        ctrl.Font.Bold = True
        ctrl.ForeColor = Color.Black
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlNumVehiculo() As TextBox
        Dim ctrl As New TextBox()
        NumVehiculo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "NumVehiculo"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelEmpresa() As Panel
        Dim ctrl As New Panel()
        PanelEmpresa = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelEmpresa"
        ' The selected-vehicle panel starts hidden like the grid panel. It holds labels for
        ' description, plates and operating state plus the hidden vehicle number box.
        ctrl.Visible = False
        Dim descripcion, placas, estadoOper As Label
        Dim vehiculo As TextBox
        Dim parser As IParserAccessor = ctrl
        ' Opening markup for this panel comes from the page's string resource, taken at a fixed
        ' offset and length rather than from an inline literal.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15073, 276, True))
        descripcion = __BuildControlLDescripcion()
        parser.AddParsedSubObject(descripcion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Placas:" & vbCrLf & StrDup(13, vbTab)))
        placas = __BuildControlLPlacas()
        parser.AddParsedSubObject(placas)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Estado De Operacion:" & vbCrLf & StrDup(13, vbTab)))
        estadoOper = __BuildControlLEstadoOper()
        parser.AddParsedSubObject(estadoOper)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        ' The invisible NumVehiculo box sits inside the same table cell as the state label.
        ' Because it is invisible, it adds no markup.
        vehiculo = __BuildControlNumVehiculo()
        parser.AddParsedSubObject(vehiculo)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCVolumen() As TextBox
        Dim ctrl As New TextBox()
        CVolumen = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.ID = "CVolumen"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVPrecioProductoB() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VPrecioProductoB = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VPrecioProductoB"
        ctrl.CssClass = "Labels"
        ctrl.Font.Size = FontUnit.XXSmall
        ' Validators refer to their target by ID string, so renaming CVolumen's ID without
        ' updating this breaks validation at run time.
        ctrl.ControlToValidate = "CVolumen"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREPrecioProductoB() As RangeValidator
        Dim ctrl As New RangeValidator()
        REPrecioProductoB = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REPrecioProductoB"
        ctrl.CssClass = "Labels"
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.ControlToValidate = "CVolumen"
        ctrl.ErrorMessage = "7.80"
        ' Range checks compare values as Double from 0 up to the shown maximum. An empty box
        ' passes a RangeValidator, which is why a RequiredFieldValidator is paired with it. For
        ' example, "-5" fails and "12.5" passes.
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.Type = ValidationDataType.Double
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDescripcion() As TextBox
        Dim ctrl As New TextBox()
        CDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDescripcion"
        ctrl.MaxLength = 26
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRRazonSocial() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RRazonSocial"
        ' Requires some text in the description box. The pattern validator below skips empty
        ' input, so this is what rejects a blank description.
        ctrl.ControlToValidate = "CDescripcion"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRazonSocial() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        VRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VRazonSocial"
        ctrl.ControlToValidate = "CDescripcion"
        ctrl.ErrorMessage = "Error"
        ' A RegularExpressionValidator must match the entire input. Letters including accented
        ' vowels and ñ, digits, whitespace and the listed symbols are accepted, and any other
        ' character fails the whole value.
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLKilometraje() As Label
        Dim ctrl As New Label()
        LKilometraje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LKilometraje"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Kilometraje"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCKilometraje() As TextBox
        Dim ctrl As New TextBox()
        CKilometraje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ' Right-aligned like the volume box so numbers line up. The mileage box gets the same
        ' required plus 0-and-up Double range pair as volume.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0; TEXT-ALIGN: right")
        ctrl.ID = "CKilometraje"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        Requiredfieldvalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "Requiredfieldvalidator1"
        ctrl.CssClass = "Labels"
        ctrl.Font.Size = FontUnit.XXSmall
        ctrl.ControlToValidate = "CKilometraje"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRangevalidator1() As RangeValidator
        Dim ctrl As New RangeValidator()
        Rangevalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "Rangevalidator1"
        ctrl.CssClass = "Labels"
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.ControlToValidate = "CKilometraje"
        ctrl.ErrorMessage = "178580"
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.Type = ValidationDataType.Double
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCFecha() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        CFecha = ctrl
        ctrl.ID = "CFecha"
        ' The title only hints at the DD-MM-YYYY format. Here, only presence is checked, through
        ' VFechaCaducidad.
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        ' displayCalendar comes from Calendar.js, which the head script tag loads. Clicking the
        ' box calls it with the input element.
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ctrl.Size = 10
        ctrl.Name = "CFecha"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCHora() As TextBox
        Dim ctrl As New TextBox()
        CHora = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CHora"
        ctrl.Columns = 1
        ' Up to four characters, so hours are entered as HHMM digits without a separator.
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVFechaCaducidad() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VFechaCaducidad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFechaCaducidad"
        ctrl.ControlToValidate = "CFecha"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVHoraDeEjecucion() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VHoraDeEjecucion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VHoraDeEjecucion"
        ctrl.ControlToValidate = "CHora"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREHora() As RangeValidator
        Dim ctrl As New RangeValidator()
        REHora = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REHora"
        ctrl.ControlToValidate = "CHora"
        ctrl.ErrorMessage = "*"
        ' Checked as a whole number from 1 to 2359, so leading zeros do not matter. For example,
        ' "0830" reads as 830 and passes, and "0000" reads as 0 and fails.
        ctrl.MinimumValue = "0001"
        ctrl.MaximumValue = "2359"
        ctrl.Type = ValidationDataType.Integer
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnAceptar() As Button
        Dim ctrl As New Button()
        BtnAceptar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnAceptar"
        ctrl.Text = "Aceptar"
        ' Aceptar keeps the default CausesValidation, and no validation groups are set. Clicking
        ' it therefore runs every visible validator on the page.
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnCancelar() As Button
        Dim ctrl As New Button()
        BtnCancelar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnCancelar"
        ' Cancel posts back without validation, so it works even when the entry fields are empty
        ' or invalid.
        ctrl.CausesValidation = False
        ctrl.Text = "Cancelar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelMovimiento() As Panel
        Dim ctrl As New Panel()
        PanelMovimiento = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelMovimiento"
        ' The entry panel starts hidden. Validators count as invisible while their panel is hidden
        ' and are skipped during validation, so they only block a submit once the panel is shown.
        ctrl.Visible = False
        Dim volumen As TextBox
        Dim rangoKilometraje As RangeValidator
        Dim fecha As HtmlInputText
        Dim hora As TextBox
        Dim requeridoFecha, requeridoHora As RequiredFieldValidator
        Dim rangoHora As RangeValidator
        Dim aceptar, cancelar As Button
        Dim requeridoVolumen As RequiredFieldValidator
        Dim rangoVolumen As RangeValidator
        Dim descripcion As TextBox
        Dim requeridoDescripcion As RequiredFieldValidator
        Dim expresionDescripcion As RegularExpressionValidator
        Dim etiquetaKilometraje As Label
        Dim kilometraje As TextBox
        Dim requeridoKilometraje As RequiredFieldValidator
        Dim parser As IParserAccessor = ctrl
        ' Opening markup for the entry panel also comes from the string resource, at a different
        ' offset and length than the vehicle panel's.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15349, 274, True))
        volumen = __BuildControlCVolumen()
        parser.AddParsedSubObject(volumen)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        requeridoVolumen = __BuildControlVPrecioProductoB()
        parser.AddParsedSubObject(requeridoVolumen)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        rangoVolumen = __BuildControlREPrecioProductoB()
        parser.AddParsedSubObject(rangoVolumen)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        descripcion = __BuildControlCDescripcion()
        parser.AddParsedSubObject(descripcion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        requeridoDescripcion = __BuildControlRRazonSocial()
        parser.AddParsedSubObject(requeridoDescripcion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        expresionDescripcion = __BuildControlVRazonSocial()
        parser.AddParsedSubObject(expresionDescripcion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        etiquetaKilometraje = __BuildControlLKilometraje()
        parser.AddParsedSubObject(etiquetaKilometraje)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        kilometraje = __BuildControlCKilometraje()
        parser.AddParsedSubObject(kilometraje)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        requeridoKilometraje = __BuildControlRequiredfieldvalidator1()
        parser.AddParsedSubObject(requeridoKilometraje)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        rangoKilometraje = __BuildControlRangevalidator1()
        parser.AddParsedSubObject(rangoKilometraje)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Fecha</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        fecha = __BuildControlCFecha()
        parser.AddParsedSubObject(fecha)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        hora = __BuildControlCHora()
        parser.AddParsedSubObject(hora)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        requeridoFecha = __BuildControlVFechaCaducidad()
        parser.AddParsedSubObject(requeridoFecha)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        requeridoHora = __BuildControlVHoraDeEjecucion()
        parser.AddParsedSubObject(requeridoHora)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        rangoHora = __BuildControlREHora()
        parser.AddParsedSubObject(rangoHora)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""4"">" & vbCrLf & StrDup(13, vbTab) & "<HR>" & vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""2""></td>" & vbCrLf & StrDup(12, vbTab) & "<td></td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        ' Aceptar and Cancelar share the last cell of the final row, separated by a non-breaking
        ' space.
        aceptar = __BuildControlBtnAceptar()
        parser.AddParsedSubObject(aceptar)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        cancelar = __BuildControlBtnCancelar()
        parser.AddParsedSubObject(cancelar)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUltimoMovimiento() As Label
        Dim ctrl As New Label()
        LUltimoMovimiento = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUltimoMovimiento"
        ctrl.Font.Size = FontUnit.XXSmall
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        forma = ctrl
        ctrl.ID = "forma"
        ' Every form submit first runs subm(), which the head script defines as a call to espere
        ' with "Procesando".
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        ctrl.Name = "forma"
        Dim titulo As Label = __BuildControlTitulo()
        Dim avanceOculto, submiOculto As HtmlInputHidden
        Dim numEmpresa As TextBox
        Dim busqueda, empresas, empresa, movimiento As Panel
        Dim ultimoMovimiento As Label
        Dim parser As IParserAccessor = ctrl
        ' The order of these nine additions fixes the child indexes 0 to 8 that __Renderforma
        ' uses: title, Avance, submi, CNumEmpresa, search panel, grid panel, vehicle panel, entry
        ' panel, last-movement label.
        parser.AddParsedSubObject(titulo)
        avanceOculto = __BuildControlAvance()
        parser.AddParsedSubObject(avanceOculto)
        submiOculto = __BuildControlsubmi()
        parser.AddParsedSubObject(submiOculto)
        numEmpresa = __BuildControlCNumEmpresa()
        parser.AddParsedSubObject(numEmpresa)
        busqueda = __BuildControlPanelBusqueda()
        parser.AddParsedSubObject(busqueda)
        empresas = __BuildControlPanelEmpresas()
        parser.AddParsedSubObject(empresas)
        empresa = __BuildControlPanelEmpresa()
        parser.AddParsedSubObject(empresa)
        movimiento = __BuildControlPanelMovimiento()
        parser.AddParsedSubObject(movimiento)
        ultimoMovimiento = __BuildControlLUltimoMovimiento()
        parser.AddParsedSubObject(ultimoMovimiento)
        ' Replaces normal child rendering with __Renderforma, which writes extra markup around the
        ' children and places them by index.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderforma))
        Return ctrl
    End Function

    ''' <summary>
    ''' Lays out the form contents. Each parameterContainer.Controls(n) call refers to the n-th
    ''' child added in __BuildControlforma, so adding, removing or reordering children there shifts
    ''' what appears in each cell here.
    ''' </summary>
    Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & StrDup(3, vbTab))
        ' Echoes the incoming CRFC and CCodAccesoRem request values back as hidden inputs, so they
        ' are posted again with the next submit.
        __w.Write("<input type=""hidden"" name=""CRFC"" value=""")
        ' Request(...) searches query string, form, cookies and server variables in turn.
        ' HtmlAttributeEncode escapes quotes and ampersands so the value stays inside the value
        ' attribute. An absent value yields an empty attribute.
        __w.Write(HttpUtility.HtmlAttributeEncode(Request("CRFC")))
        __w.Write("""> <input type=""hidden"" name=""CCodAccesoRem"" value=""")
        __w.Write(HttpUtility.HtmlAttributeEncode(Request("CCodAccesoRem")))
        __w.Write(""">" & vbCrLf)
        ' Without a positive company number in session, a script block is written from the
        ' resource string. The session Action value is spliced into it, followed by a fixed
        ' closing fragment.
        If Session("Empresa_Remoto") <= 0 Then
            Me.WriteUTF8ResourceString(__w, 15623, 687, True)
            ' Session("Action") is written as-is between the resource text and the literal that
            ' follows, so its content lands directly inside the script.
            __w.Write(Session("Action"))
            __w.Write("&Bandera=1""" & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/privivan/comunes/salir.asp';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
        End If
        __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
        ' Index 0 is the title label, centered in the first row.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
        ' Indexes 1 to 3 are the two hidden inputs and the invisible company box, written after a
        ' horizontal rule.
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(" ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(6, vbTab))
        parameterContainer.Controls(3).RenderControl(__w)
        ' Indexes 4 to 7 are the four panels, stacked in one 550-pixel-high cell with line breaks
        ' between them. Hidden panels contribute nothing.
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td height=""550"" align=""middle"">")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & StrDup(6, vbTab))
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & StrDup(6, vbTab))
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & StrDup(6, vbTab))
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>")
        ' Index 8 is the last-movement label, in its own row below the panels.
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCuerpo() As HtmlGenericControl
        ' The body is a generic server control so the page can reach it through Cuerpo. Its
        ' children are the logo div, the message control and the form, in that order.
        Dim ctrl As New HtmlGenericControl("body")
        Cuerpo = ctrl
        ctrl.ID = "Cuerpo"
        Dim mensajeCtrl As BunnyBear.msgBox
        Dim formaCtrl As HtmlForm
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        parser.AddParsedSubObject(New LiteralControl("<div id=""Div1"" style=""LEFT: 130px; POSITION: absolute; TOP: 1px""><img src=""/privivan/design/selvoto2.gif""></div>"))
        mensajeCtrl = __BuildControlMensaje()
        parser.AddParsedSubObject(mensajeCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        formaCtrl = __BuildControlforma()
        parser.AddParsedSubObject(formaCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_kilometraje_kilometraje_manual_aspx)
        ' Culture is initialized before any control is built, so culture-dependent settings are in
        ' place during construction.
        InitializeCulture()
        Dim body As HtmlGenericControl = __BuildControlCuerpo()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(body)
        ' The page's own output comes from __Render__control1, which writes the html and head
        ' itself and then renders the single body child.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the document shell. Before the head's resource text is written, it refreshes
    ''' Session("Kilometraje") from the company record, so the head shows the current label.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""/privivan/js/Calendar.js""></script>" & vbCrLf & vbTab & vbTab & "<LINK rel=""stylesheet"" href=""/privivan/css/Estilo1.css""></LINK>" & vbCrLf & vbTab & vbTab)
        ' IsNumeric is checked first, and AndAlso short-circuits, so the numeric comparison only
        ' runs on values that can be read as numbers. Zero or negative company numbers skip the
        ' query.
        If IsNumeric(Session("Empresa_Remoto")) AndAlso Session("Empresa_Remoto") > 0 Then
            Dim cmd As SqlCommand
            Dim conn As SqlConnection = Nothing
            cmd = New SqlCommand()
            Dim reader As SqlDataReader = Nothing
            Dim sql As String
            ' The connection string is read from application state under "Conexion". CStr turns a
            ' missing entry into Nothing, and the Open call below would then fail.
            Dim connectionString As String = CStr(Application("Conexion"))
            sql = ""
            conn = New SqlConnection(connectionString)
            Try
            conn.Open()
            cmd.Connection = conn
            ' isnull gives each company its own label for mileage, or "Kilometraje" when
            ' Definible1 is null.
            sql = "Select Definible1 = isnull(Definible1, 'Kilometraje') from TEmpresas Where NumEmpresa = @NumEmpresa"
            ' The company number is passed as a parameter, not concatenated into the SQL text.
            cmd.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
            cmd.CommandText = sql
            reader = cmd.ExecuteReader()
            ' If no company row matches, Session("Kilometraje") keeps whatever it held before,
            ' possibly nothing.
            If reader.Read() Then
                Session("Kilometraje") = reader("Definible1")
            End If
            Finally
                ' The reader is closed before the connection, and both run in Finally, so the
                ' connection is released even when Open or the query throws.
                If reader IsNot Nothing Then reader.Close()
                conn.Close()
            End Try
        End If
        ' Resource text on both sides of the label. The session value is written raw between the
        ' two resource segments, at offsets 16310 and 17718.
        Me.WriteUTF8ResourceString(__w, 16310, 1408, True)
        __w.Write(Session("Kilometraje"))
        Me.WriteUTF8ResourceString(__w, 17718, 2337, True)
        ' Loads the top-menu script and defines subm(), the form's onsubmit handler, then closes
        ' the head.
        __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/privivan/js/MenuArriba/mmenu.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & "espere(""Procesando"");" & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab)
        ' Controls(0) is the body added in __BuildControlTree, which is the page's only child.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource pointer must be set before the tree is built, because the resource-based
        ' literals and WriteUTF8ResourceString read from it.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' Builds the whole control tree, so all inherited control fields are assigned before later
        ' page events run.
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation. The form, query string and cookies are then checked for
        ' dangerous markup when they are read, and a failing request throws.
        Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Fixed value identifying this page type; it does not depend on instance state.
        Return 839286012
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
        ' Both async entry points pass straight to the page's asynchronous processing helpers, so
        ' the async pipeline runs the normal page life cycle.
        Return AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
        AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Synchronous path; it adds nothing beyond the base page processing.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
