' Builds the server-control tree of the connections status page on top of privivan.conexiones,
' once for every request. Small builder methods create the static HTML fragments and the server
' controls, and they are added in render order under a single form. Each builder that makes a
' named control also stores it in the matching inherited field (Titulo, lblNumEs, DatosCentros and
' the rest), which lets the base class reach the labels and the five grids. FrameworkInitialize
' drives the whole build and then registers the page's file dependencies, which the constructor
' computes once per application domain and keeps in shared fields. Every builder also reports its
' control to an optional trace helper loaded by reflection; when that helper cannot be found,
' reporting does nothing.
Imports privivan
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    ''' <summary>
    ''' The page class the framework creates for ~/conexiones.aspx. It inherits all behaviour from
    ''' privivan.conexiones and adds only control construction. IRequiresSessionState is a marker
    ''' interface that gives the page read-write session access, so concurrent requests from the
    ''' same session wait for each other.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class conexiones_aspx
        Inherits Global.privivan.conexiones
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Becomes True after the first constructor run, so the shared setup below happens once per
        ''' application domain. Nothing ever resets it.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Stays Nothing. FrameworkInitialize passes it to SetStringResourcePointer with a length
        ''' of 0.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency list built on first construction. Every FrameworkInitialize
        ''' call adds this same object to the page.
        ''' </summary>
        Private Shared __fileDependencies As Object
        ''' <summary>
        ''' Resolved once, when the class's shared fields are initialised. If the helper type or its
        ''' method cannot be found it stays Nothing, and every later trace call becomes a no-op.
        ''' </summary>
        Private Shared __PageInspector_SetTraceDataMethod As MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The base constructor runs first, so any setup in privivan.conexiones happens before
            ' the path and dependencies are assigned.
            MyBase.New()
            ' Gives the page its app-relative path, which the framework uses to resolve ~ URLs and
            ' to identify the page.
            Me.AppRelativeVirtualPath = "~/conexiones.aspx"
            ' Only the first instance fills the shared fields. Later instances reuse the same
            ' dependency object, so a change to the list takes effect only in a new application
            ' domain.
            If Not __initialized Then
                __stringResource = Nothing
                ' A Visual Basic upper bound of 3 gives four slots, one for each path below: the
                ' page markup, its code file, and the shared sql page with its code file.
                Dim dependencies(3) As String
                dependencies(0) = "~/conexiones.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/conexiones.aspx.vb"
                ' Converts the four paths into the form the framework expects for file
                ' dependencies. The result is cached in the shared field and attached to each page
                ' instance.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30000000 / 86400)
            ' before the request is ended for running too long. It is set on every construction,
            ' not just the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means methods such as Page_Load are not hooked up by name. Handlers in
        ''' privivan.conexiones run only if they are wired with Handles clauses or overrides.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Writes everything before the form: the html and head tags, the stylesheet link, the subm
        ''' script that the form's onsubmit calls, and the opening body tag. The matching closing
        ''' body and html tags come from control83, so the two fragments must stay paired.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            ' The stylesheet is linked by the absolute path /privivan/css/Estilo1.css rather than
            ' an app-relative ~ path. It resolves only when the application is served under
            ' /privivan.
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf & "<html>" & vbCrLf &
                vbTab & "<head>" & vbCrLf &
                vbTab & vbTab & "<title>Conexiones</title>" & vbCrLf &
                vbTab & vbTab & "<LINK href=""/privivan/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf &
                vbTab & vbTab & "<script>" & vbCrLf &
                vbTab & vbTab & "function subm()" & vbCrLf &
                vbTab & vbTab & "{" & vbCrLf & vbCrLf &
                vbTab & vbTab & "}" & vbCrLf &
                vbTab & vbTab & "</script>" & vbCrLf &
                vbTab & "</head>" & vbCrLf &
                vbTab & "<body>" & vbCrLf &
                vbTab & vbTab)
            ' Every trace call passes the control, Nothing, two integers and a flag. In this class
            ' the flag is True for each literal fragment and False for each server control.
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 154, 192, True})
            Return ctrl
        End Function

        ''' <summary>
        ''' Type.GetType is called with throwOnError False and ignoreCase False. When the helper
        ''' assembly cannot be loaded it returns Nothing instead of throwing, so pages still work on
        ''' servers without it.
        ''' </summary>
        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As MethodInfo
            Dim helperType As Type = Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperType IsNot Nothing Then
                ' GetMethod returns Nothing when no public method has this name. SetTraceData then
                ' behaves exactly as if the type were missing.
                Return helperType.GetMethod(helperName)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Calls the helper as a static method (target Nothing) with whatever array the caller
        ''' built. Each builder passes its own five-element array.
        ''' </summary>
        Private Sub __PageInspector_SetTraceData(ByVal parameters() As Object)
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As LiteralControl
            ' Opens the centered main table and its first row. The title cell spans 2 columns and
            ' the refresh-button cell from control5 adds 1, giving the 3 columns that every later
            ' colSpan="3" row relies on.
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf &
                vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 410, 98, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            ' Becomes the text of the Titulo label, not a separate child control.
            Dim ctrl As LiteralControl = New LiteralControl("Conexiones")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 546, 10, True})
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates the page title label, stores it in the inherited Titulo field and gives it its
        ''' ID and text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As Label = New Label()
            ' Assigning the new control to the field inherited from privivan.conexiones is what
            ' lets that class reach it. The field stays Nothing if this builder is not called.
            Me.Titulo = ctrl
            ' The skin is applied before ID and the other properties are set. Values assigned
            ' afterwards therefore override the theme's skin, and every builder below keeps this
            ' order.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim literal As LiteralControl = Me.__BuildControl__control4()
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' Label treats a parsed LiteralControl as its Text rather than as a child, so Titulo
            ' starts with the Text "Conexiones" until the base class changes it.
            parser.AddParsedSubObject(literal)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 508, 60, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As LiteralControl
            ' Closes the title cell and adds a plain button whose window.history.go(0) reloads the
            ' page in the browser without a postback. It then adds a separator row and opens a
            ' nested table whose caption cell continues with lblNumEs.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right""><input onclick=""window.history.go(0);"" type=""button"" value=""Actualizar Pantalla""></td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                "                <tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"" align=""left"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table>" & vbCrLf &
                "                            <tr>" & vbCrLf &
                "                                <td>ESTACION DE SERVICIO NUMERO:")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 568, 368, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblNumEs() As Label
            Dim ctrl As Label = New Label()
            ' Storing the label in the inherited field is how the base class sets the station
            ' number shown after the caption.
            Me.lblNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblNumEs"
            ' Bold is set after the skin, so it wins over any font weight the skin gives.
            ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 936, 69, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            ' A single space keeps the station number and lblRazonSocial apart when both render on
            ' the same line of the caption cell.
            Dim ctrl As LiteralControl = New LiteralControl(" ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1005, 1, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblRazonSocial() As Label
            Dim ctrl As Label = New Label()
            ' Shares the caption cell with lblNumEs and is filled through the inherited
            ' lblRazonSocial field.
            Me.lblRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblRazonSocial"
            ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1006, 76, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As LiteralControl
            ' Closes the nested caption table and opens a centered, full-width (colSpan 3) cell
            ' that holds the DatosCentros grid.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                "                            </tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""3"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1082, 127, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
            ' Header-row style for DatosCentros: Verdana bold, no wrapping, centered, white text
            ' on an RGB(0, 0, 153) background. control29, control48, control65 and control68
            ' repeat the same settings for the other grids, so a colour change must be made in all
            ' five.
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
            ' Header widths in DatosCentros add up to the whole grid: 10% + 55% + 30% + 5% = 100%.
            ' The hidden column has no width.
            __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As BoundColumn
            ' Column bound to the NumCentro field, with its header width and cell alignment set
            ' through the two helpers.
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NumCentro"
            column.HeaderText = "No. Centro"
            Me.__BuildControl__control11(column.HeaderStyle)
            Me.__BuildControl__control12(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(55.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As BoundColumn
            ' The Descripcion column gets the widest header share (55%) and bold, centered cells.
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            Me.__BuildControl__control14(column.HeaderStyle)
            Me.__BuildControl__control15(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(30.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As BoundColumn
            ' Shows the IP field under the header "Direccion IP" with centered cells.
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "IP"
            column.HeaderText = "Direccion IP"
            Me.__BuildControl__control17(column.HeaderStyle)
            Me.__BuildControl__control18(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' A column with Visible False renders no cells but keeps its place in Columns. The
            ' visible Conexion column in DatosCentros is therefore at index 4, not 3.
            column.Visible = False
            column.DataField = "EstadoConexion"
            Me.__BuildControl__control20(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(5.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            ' The white background is set on this column's cells only, so it overrides whatever
            ' background the row would otherwise show.
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Bound to EstadoConexion, the same field as the hidden column before it, and shown
            ' under the header "Conexion".
            column.DataField = "EstadoConexion"
            column.HeaderText = "Conexion"
            Me.__BuildControl__control22(column.HeaderStyle)
            Me.__BuildControl__control23(column.ItemStyle)
            Return column
        End Function

        ''' <summary>
        ''' The order of Add sets the left-to-right column order and the indexes 0 to 4 that code
        ''' reading DatosCentros.Columns depends on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As DataGridColumnCollection)
            __ctrl.Add(Me.__BuildControl__control10())
            __ctrl.Add(Me.__BuildControl__control13())
            __ctrl.Add(Me.__BuildControl__control16())
            __ctrl.Add(Me.__BuildControl__control19())
            __ctrl.Add(Me.__BuildControl__control21())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control24(ByVal __ctrl As DataGridPagerStyle)
            ' Numeric page links replace the default previous/next links whenever the grid pages
            ' its rows.
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosCentros() As DataGrid
            ' Builds the centers grid and stores it in the inherited DatosCentros field, so the
            ' base class can bind data to it.
            Dim ctrl As DataGrid = New DataGrid()
            Me.DatosCentros = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosCentros"
            ctrl.ShowFooter = True
            ' This grid takes 95% of its cell; the other grids take 100%.
            ctrl.Width = New Unit(95.0R, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ' Only the five columns added by control9 render, and any other field in the bound
            ' data is ignored. A listed DataField that is missing from the data makes binding
            ' fail.
            ctrl.AutoGenerateColumns = False
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.Font.Names = New String() {"Verdana"}
            ' The header style, columns and pager style are separate collections, so the order of
            ' these three calls does not change the result.
            Me.__BuildControl__control8(ctrl.HeaderStyle)
            Me.__BuildControl__control9(ctrl.Columns)
            Me.__BuildControl__control24(ctrl.PagerStyle)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1209, 1484, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As LiteralControl
            ' Closes the cell that holds DatosCentros, adds a separator row and opens a
            ' 19-pixel-high full-width cell for LProximoEnvio.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"" height=""19"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2693, 129, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLProximoEnvio() As Label
            Dim ctrl As Label = New Label()
            ' Stored in the inherited LProximoEnvio field; it has no text of its own until the
            ' base class sets one.
            Me.LProximoEnvio = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LProximoEnvio"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2822, 57, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As LiteralControl
            ' Closes the previous label's row and opens another full-width row for
            ' LUltimaConexionVeeder.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" height=""19"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2879, 61, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUltimaConexionVeeder() As Label
            Dim ctrl As Label = New Label()
            ' Stored in the inherited LUltimaConexionVeeder field; no text or style is set here
            ' apart from the skin.
            Me.LUltimaConexionVeeder = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUltimaConexionVeeder"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2940, 65, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As LiteralControl
            ' Closes the previous label's row and opens another full-width row for LMiIp.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" height=""19"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3005, 61, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLMiIp() As Label
            Dim ctrl As Label = New Label()
            ' Stored in the inherited LMiIp field; its content comes entirely from the base class.
            Me.LMiIp = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LMiIp"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3066, 49, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As LiteralControl
            ' Adds a separator and opens the first of three cells in one row, top-aligned, which
            ' holds DatosDispensarios. control47 adds a spacer cell and the third cell for
            ' DatosImpresoras, so the row has the same 3 columns as the rest of the table.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">" & vbCrLf &
                "                        ")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3115, 159, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control29(ByVal __ctrl As TableItemStyle)
            ' Header-row style for DatosDispensarios, with the same values as the other grids.
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control32(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' The dispensary columns set cell styles only. Unlike DatosCentros, their header
            ' widths are left to the browser.
            column.DataField = "NumDispensario"
            column.HeaderText = "No. Disp"
            Me.__BuildControl__control32(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control34(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            Me.__BuildControl__control34(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control36(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the DireccionIP field; this grid uses a different field name for the address
            ' than DatosCentros (IP).
            column.DataField = "DireccionIP"
            column.HeaderText = "Direccion IP"
            Me.__BuildControl__control36(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control38(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the MAC field with centered cells.
            column.DataField = "MAC"
            column.HeaderText = "MAC"
            Me.__BuildControl__control38(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control40(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the VersionCODI field with centered cells.
            column.DataField = "VersionCODI"
            column.HeaderText = "Version CODI"
            Me.__BuildControl__control40(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control42(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' The hidden column sits at index 5 of DatosDispensarios, which puts the visible
            ' Conexion column at index 6 of the seven.
            column.Visible = False
            column.DataField = "EstadoConexion"
            Me.__BuildControl__control42(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control44(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(5.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control45(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' The visible status column, with a 5% header width and bold, centered cells on a
            ' white background, like the one in DatosCentros.
            column.DataField = "EstadoConexion"
            column.HeaderText = "Conexion"
            Me.__BuildControl__control44(column.HeaderStyle)
            Me.__BuildControl__control45(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control30(ByVal __ctrl As DataGridColumnCollection)
            ' Adds seven columns in display order, indexes 0 to 6.
            __ctrl.Add(Me.__BuildControl__control31())
            __ctrl.Add(Me.__BuildControl__control33())
            __ctrl.Add(Me.__BuildControl__control35())
            __ctrl.Add(Me.__BuildControl__control37())
            __ctrl.Add(Me.__BuildControl__control39())
            __ctrl.Add(Me.__BuildControl__control41())
            __ctrl.Add(Me.__BuildControl__control43())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control46(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosDispensarios() As DataGrid
            ' Builds the dispensary grid and stores it in the inherited DatosDispensarios field.
            ' It fills 100% of the top-aligned cell it sits in.
            Dim ctrl As DataGrid = New DataGrid()
            Me.DatosDispensarios = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosDispensarios"
            ctrl.ShowFooter = True
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ' With autogeneration off, only the seven listed columns render, whatever else the
            ' bound data contains.
            ctrl.AutoGenerateColumns = False
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.Font.Names = New String() {"Verdana"}
            Me.__BuildControl__control29(ctrl.HeaderStyle)
            Me.__BuildControl__control30(ctrl.Columns)
            Me.__BuildControl__control46(ctrl.PagerStyle)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3274, 1711, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As LiteralControl
            ' Closes the dispensary cell, adds a narrow spacer cell of three non-breaking spaces,
            ' and opens the third cell of the row for DatosImpresoras.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4985, 78, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control48(ByVal __ctrl As TableItemStyle)
            ' Header-row style for DatosImpresoras, with the same values as the other grids.
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control51(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the NumImpresora field under "No. Imp" with centered cells.
            column.DataField = "NumImpresora"
            column.HeaderText = "No. Imp"
            Me.__BuildControl__control51(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control53(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control52() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            Me.__BuildControl__control53(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control55(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the NombreODireccion field, although its header reads "Direccion IP", so the
            ' printer data must supply that field name.
            column.DataField = "NombreODireccion"
            column.HeaderText = "Direccion IP"
            Me.__BuildControl__control55(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control57(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control56() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "MAC"
            column.HeaderText = "MAC"
            Me.__BuildControl__control57(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control59(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control58() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' The hidden column sits at index 4 of DatosImpresoras, which puts the visible
            ' Conexion column at index 5.
            column.Visible = False
            column.DataField = "EstadoConexion"
            Me.__BuildControl__control59(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control61(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(5.0R, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control62(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "EstadoConexion"
            column.HeaderText = "Conexion"
            Me.__BuildControl__control61(column.HeaderStyle)
            Me.__BuildControl__control62(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control49(ByVal __ctrl As DataGridColumnCollection)
            ' Adds six columns in display order, indexes 0 to 5.
            __ctrl.Add(Me.__BuildControl__control50())
            __ctrl.Add(Me.__BuildControl__control52())
            __ctrl.Add(Me.__BuildControl__control54())
            __ctrl.Add(Me.__BuildControl__control56())
            __ctrl.Add(Me.__BuildControl__control58())
            __ctrl.Add(Me.__BuildControl__control60())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control63(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosImpresoras() As DataGrid
            ' Builds the printer grid and stores it in the inherited DatosImpresoras field. It has
            ' the same width, font and autogeneration settings as the dispensary grid.
            Dim ctrl As DataGrid = New DataGrid()
            Me.DatosImpresoras = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosImpresoras"
            ctrl.ShowFooter = True
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.AutoGenerateColumns = False
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.Font.Names = New String() {"Verdana"}
            Me.__BuildControl__control48(ctrl.HeaderStyle)
            Me.__BuildControl__control49(ctrl.Columns)
            Me.__BuildControl__control63(ctrl.PagerStyle)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 5063, 1523, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control64() As LiteralControl
            ' Closes the three-cell row, adds a separator and opens a full-width cell for
            ' DatosVersiones.
            Dim ctrl As LiteralControl = New LiteralControl("</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 6586, 125, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control65(ByVal __ctrl As TableItemStyle)
            ' Header-row style for DatosVersiones, with the same values as the other grids.
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control66(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosVersiones() As DataGrid
            ' DatosVersiones adds no Columns and leaves AutoGenerateColumns at its default of
            ' True. Its columns therefore come from the bound data: one per field, with the field
            ' names as headers.
            Dim ctrl As DataGrid = New DataGrid()
            Me.DatosVersiones = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosVersiones"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.ShowFooter = True
            ' Only the header and pager styles are set; the cell look of the generated columns
            ' comes from the grid and skin defaults.
            Me.__BuildControl__control65(ctrl.HeaderStyle)
            Me.__BuildControl__control66(ctrl.PagerStyle)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 6711, 373, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control67() As LiteralControl
            ' Closes the versions cell, adds a blank full-width spacer row, and opens the first
            ' cell of a new row for DatosFacturas.
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "    <td colspan=""3"">&nbsp;</td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 7084, 110, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control68(ByVal __ctrl As TableItemStyle)
            ' Header-row style for DatosFacturas, with the same values as the other grids.
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control69(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control71() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the Desc field under the header "Serie". It has no item style, so its cells
            ' keep the grid's default alignment.
            column.DataField = "Desc"
            column.HeaderText = "Serie"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control73(ByVal __ctrl As TableItemStyle)
            ' All five font flags are set to False explicitly, so the cells render normal weight
            ' with no decoration instead of taking those from the row. They are right-aligned, and
            ' control75, 77, 79 and 81 do the same for the following columns.
            __ctrl.Font.Bold = False
            __ctrl.Font.Italic = False
            __ctrl.Font.Overline = False
            __ctrl.Font.Strikeout = False
            __ctrl.Font.Underline = False
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control72() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the FolioInicial field, right-aligned by control73.
            column.DataField = "FolioInicial"
            column.HeaderText = "Folio Inicial"
            Me.__BuildControl__control73(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control75(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = False
            __ctrl.Font.Italic = False
            __ctrl.Font.Overline = False
            __ctrl.Font.Strikeout = False
            __ctrl.Font.Underline = False
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control74() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "FolioFinal"
            column.HeaderText = "Folio Final"
            Me.__BuildControl__control75(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control77(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = False
            __ctrl.Font.Italic = False
            __ctrl.Font.Overline = False
            __ctrl.Font.Strikeout = False
            __ctrl.Font.Underline = False
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control76() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "FolioFinal"
            column.HeaderText = "Folios Totales"
            Me.__BuildControl__control77(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control79(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = False
            __ctrl.Font.Italic = False
            __ctrl.Font.Overline = False
            __ctrl.Font.Strikeout = False
            __ctrl.Font.Underline = False
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control78() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            ' Shows the NoFacturas field under "Folios Utilizados", right-aligned by control79.
            column.DataField = "NoFacturas"
            column.HeaderText = "Folios Utilizados"
            Me.__BuildControl__control79(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control81(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Bold = False
            __ctrl.Font.Italic = False
            __ctrl.Font.Overline = False
            __ctrl.Font.Strikeout = False
            __ctrl.Font.Underline = False
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control80() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NoFacturas"
            column.HeaderText = "Folios Restantes"
            Me.__BuildControl__control81(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control70(ByVal __ctrl As DataGridColumnCollection)
            ' Adds six columns in display order, indexes 0 to 5. The grid's Columns indexes follow
            ' this order.
            __ctrl.Add(Me.__BuildControl__control71())
            __ctrl.Add(Me.__BuildControl__control72())
            __ctrl.Add(Me.__BuildControl__control74())
            __ctrl.Add(Me.__BuildControl__control76())
            __ctrl.Add(Me.__BuildControl__control78())
            __ctrl.Add(Me.__BuildControl__control80())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosFacturas() As DataGrid
            ' Builds the invoice grid and stores it in the inherited DatosFacturas field.
            Dim ctrl As DataGrid = New DataGrid()
            Me.DatosFacturas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosFacturas"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ctrl.ShowFooter = True
            ' Only the six listed columns render; fields missing from the bound data make binding
            ' fail.
            ctrl.AutoGenerateColumns = False
            ' Columns are added after the styles here, unlike the other grids. They are separate
            ' collections, so the result is the same.
            Me.__BuildControl__control68(ctrl.HeaderStyle)
            Me.__BuildControl__control69(ctrl.PagerStyle)
            Me.__BuildControl__control70(ctrl.Columns)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 7194, 2096, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control82() As LiteralControl
            ' Closes the DatosFacturas cell and adds two cells holding a non-breaking space, which
            ' brings the row to three cells. It then closes the main table. The form's own closing
            ' tag is written by the HtmlForm, not by this text.
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf &
                "                    <td>" & vbCrLf &
                "                        &nbsp;" & vbCrLf &
                "                    </td>" & vbCrLf &
                "                    <td>" & vbCrLf &
                "                        &nbsp;" & vbCrLf &
                "                    </td>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr>" & vbTab & vbTab & vbTab & vbCrLf &
                vbTab & vbTab & vbTab & "</table>" & vbCrLf &
                vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 9290, 213, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            ' Builds the single server form, stores it in the inherited forma field and fills it
            ' with every fragment and control of the page body.
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            ' The client-side onsubmit runs subm, which is defined in the head fragment from
            ' control2. Renaming the function means changing both places.
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ' Children render in the order they are added here, and the literal fragments only
            ' form valid HTML in this exact sequence. Moving a control means moving the fragments
            ' around it as well.
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.__BuildControl__control3())
            ' Each named builder called here also sets its inherited field. Once this method
            ' returns, Titulo, the labels and all five grids are set.
            parser.AddParsedSubObject(Me.__BuildControlTitulo())
            parser.AddParsedSubObject(Me.__BuildControl__control5())
            parser.AddParsedSubObject(Me.__BuildControllblNumEs())
            parser.AddParsedSubObject(Me.__BuildControl__control6())
            parser.AddParsedSubObject(Me.__BuildControllblRazonSocial())
            parser.AddParsedSubObject(Me.__BuildControl__control7())
            parser.AddParsedSubObject(Me.__BuildControlDatosCentros())
            parser.AddParsedSubObject(Me.__BuildControl__control25())
            parser.AddParsedSubObject(Me.__BuildControlLProximoEnvio())
            parser.AddParsedSubObject(Me.__BuildControl__control26())
            parser.AddParsedSubObject(Me.__BuildControlLUltimaConexionVeeder())
            parser.AddParsedSubObject(Me.__BuildControl__control27())
            parser.AddParsedSubObject(Me.__BuildControlLMiIp())
            parser.AddParsedSubObject(Me.__BuildControl__control28())
            parser.AddParsedSubObject(Me.__BuildControlDatosDispensarios())
            parser.AddParsedSubObject(Me.__BuildControl__control47())
            parser.AddParsedSubObject(Me.__BuildControlDatosImpresoras())
            parser.AddParsedSubObject(Me.__BuildControl__control64())
            parser.AddParsedSubObject(Me.__BuildControlDatosVersiones())
            parser.AddParsedSubObject(Me.__BuildControl__control67())
            parser.AddParsedSubObject(Me.__BuildControlDatosFacturas())
            parser.AddParsedSubObject(Me.__BuildControl__control82())
            ' The form is reported with the False flag used for server controls, after all its
            ' children have been added.
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 346, 9164, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control83() As LiteralControl
            ' Closes the body and html tags opened by control2. It must stay after the form so the
            ' form renders inside the body.
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf &
                vbTab & "</body>" & vbCrLf &
                "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 9510, 21, True})
            Return ctrl
        End Function

        ''' <summary>
        ''' InitializeCulture runs before any control is built, so culture settings are in place for
        ''' everything created below. The page then gets exactly three children: the head fragment,
        ''' the form and the closing fragment.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As conexiones_aspx)
            Me.InitializeCulture()
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.__BuildControl__control2())
            parser.AddParsedSubObject(Me.__BuildControlforma())
            parser.AddParsedSubObject(Me.__BuildControl__control83())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Points the page at the shared string resource with a length of 0.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Passes the page itself as the parent, so the three top-level children go straight
            ' into the page's Controls.
            Me.__BuildControlTree(Me)
            ' Attaches the shared dependency object prepared in the constructor to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation. Later reads of form fields, query string or cookies are
            ' checked, and content that looks like markup causes an exception at the point of
            ' reading, not here.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -257036826
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
