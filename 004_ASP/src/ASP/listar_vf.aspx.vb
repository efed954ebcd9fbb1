' Builds and renders a page that lists terminals in a grid, with a delete and an edit command on
' each row and a button to add a new one. The constructor fills shared dependency data once.
' FrameworkInitialize then points the page at its string resource and builds the tree: a message
' control, followed by a form holding hidden inputs, hidden text boxes, a title, the grid and the
' add button. A custom render delegate writes static markup slices from the string resource. It
' then queries the session user's authorized options to choose which entries the JavaScript menu
' gets. Last, it renders the two child controls by position (message first, form second), so the
' tree builder and the renderer must agree on that order.
Imports System
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.Page
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Drawing


Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Partial Public Class gasolinera_configuracion_vf_listar_vf_aspx
    Inherits Global.gasolinera_configuracion_vf_listar_vf
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Gates the one-time setup of the two shared fields below. The first instance constructed sets
    ''' it, and later instances reuse the stored values.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Handed to SetStringResourcePointer with offset 0 in FrameworkInitialize. Every resource
    ''' slice written or turned into a literal later is cut from what that call establishes.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Holds the wrapped form of the four dependency paths built in the constructor. Each instance
    ''' registers it again in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/vf/listar_vf.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            ' A VB array declared with upper bound 3 has four slots, 0 to 3, matching the four
            ' assignments below. Adding a dependency means raising the bound too, or the extra
            ' assignment throws IndexOutOfRangeException.
            Dim dependencias(3) As String
            dependencias(0) = "~/gasolinera/configuracion/vf/listar_vf.aspx"
            dependencias(1) = "~/gasolinera/configuracion/vf/listar_vf.aspx.vb"
            dependencias(2) = "~/comunes/menu_arriba_configuracion.aspx"
            dependencias(3) = "~/comunes/idents.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencias)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds and is set on every instance, not only the first.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the request on a single-threaded apartment thread, which the page
        ' framework provides for code that needs COM apartment compatibility.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of handlers by method name such as Page_Load. Any
    ''' lifecycle handler has to be connected explicitly to run.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
        Dim control As New Global.BunnyBear.msgBox()
        Me.Mensaje = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "Mensaje"
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        Me.idenvalidar = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "idenvalidar"
        control.Name = "idenvalidar"
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        Me.idenvalidar2 = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "idenvalidar2"
        control.Name = "idenvalidar2"
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        Me.adaptador = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "adaptador"
        control.Name = "adaptador"
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        Me.opcion = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "opcion"
        control.Name = "opcion"
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTitulo() As Label
        Dim control As New Label()
        Me.Titulo = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "Titulo"
        Dim parser As IParserAccessor = control
        parser.AddParsedSubObject(New LiteralControl("Configuracion de Terminales VF"))
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumTerminalANT() As TextBox
        Dim control As New TextBox()
        Me.CNumTerminalANT = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CNumTerminalANT"
        control.Visible = False
        control.Columns = 1
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim control As New TextBox()
        Me.CNumUsuario = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CNumUsuario"
        control.Visible = False
        control.Columns = 1
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumEs() As TextBox
        Dim control As New TextBox()
        Me.CNumEs = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "CNumEs"
        control.Visible = False
        control.Columns = 1
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLUsuario() As Label
        Dim control As New Label()
        Me.LUsuario = control
        control.ApplyStyleSheetSkin(Me)
        control.ID = "LUsuario"
        control.CssClass = "Labels"
        Return control
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
        __ctrl.Wrap = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
        Dim fuente As FontInfo = __ctrl.Font
        Dim nombres(0) As String
        nombres(0) = "Verdana"
        fuente.Names = nombres
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = Color.White
        __ctrl.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "NumTerminal"
        columna.HeaderText = "No."
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "Descripcion"
        columna.HeaderText = "Descripcion"
        Me.__BuildControl__control7(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "DireccionIP"
        columna.HeaderText = "Direccion IP"
        Me.__BuildControl__control9(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = False
        __ctrl.Font.Italic = False
        __ctrl.Font.Overline = False
        __ctrl.Font.Strikeout = False
        __ctrl.Font.Underline = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "NumSerie"
        columna.HeaderText = "No. Serie"
        Me.__BuildControl__control11(columna.ItemStyle)
        Me.__BuildControl__control12(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = False
        __ctrl.Font.Italic = False
        __ctrl.Font.Overline = False
        __ctrl.Font.Strikeout = False
        __ctrl.Font.Underline = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "EstadoConexion"
        columna.HeaderText = "Conn"
        Me.__BuildControl__control14(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control16(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = False
        __ctrl.Font.Italic = False
        __ctrl.Font.Overline = False
        __ctrl.Font.Strikeout = False
        __ctrl.Font.Underline = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "Programa"
        columna.HeaderText = "Programa"
        Me.__BuildControl__control16(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = False
        __ctrl.Font.Italic = False
        __ctrl.Font.Overline = False
        __ctrl.Font.Strikeout = False
        __ctrl.Font.Underline = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "Version"
        columna.HeaderText = "Version"
        Me.__BuildControl__control18(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = False
        __ctrl.Font.Italic = False
        __ctrl.Font.Overline = False
        __ctrl.Font.Strikeout = False
        __ctrl.Font.Underline = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As BoundColumn
        Dim columna As New BoundColumn()
        columna.DataField = "Opciones"
        columna.HeaderText = "Opciones"
        Me.__BuildControl__control20(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control23() As Button
        Dim boton As New Button()
        boton.TemplateControl = Me
        boton.ApplyStyleSheetSkin(Me)
        boton.ID = "Button1"
        boton.CausesValidation = False
        boton.OnClientClick = "return confirmar();"
        boton.CommandName = "Delete"
        boton.Text = "Eliminar"
        Return boton
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control22(ByVal __ctrl As Control)
        Dim boton As Button
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
        boton = Me.__BuildControl__control23()
        parser.AddParsedSubObject(boton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
        ' Gives the delete column header 10 percent of the grid width.
        Dim ancho As New Unit(10.0R, UnitType.Percentage)
        __ctrl.Width = ancho
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = False
        __ctrl.Font.Italic = False
        __ctrl.Font.Overline = False
        __ctrl.Font.Strikeout = False
        __ctrl.Font.Underline = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As TemplateColumn
        Dim columna As New TemplateColumn()
        columna.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control22))
        columna.HeaderText = "Eliminar"
        Me.__BuildControl__control24(columna.HeaderStyle)
        Me.__BuildControl__control25(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control27(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control28(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control26() As ButtonColumn
        Dim columna As New ButtonColumn()
        columna.Text = "Modificar"
        columna.HeaderText = "Modificar"
        columna.CommandName = "Edit"
        Me.__BuildControl__control27(columna.HeaderStyle)
        Me.__BuildControl__control28(columna.ItemStyle)
        Return columna
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control4(ByVal __ctrl As DataGridColumnCollection)
        Dim colNumTerminal As BoundColumn = Me.__BuildControl__control5()
        __ctrl.Add(colNumTerminal)
        Dim colModificar As ButtonColumn
        Dim colDescripcion As BoundColumn = Me.__BuildControl__control6()
        __ctrl.Add(colDescripcion)
        Dim colDireccionIP As BoundColumn = Me.__BuildControl__control8()
        __ctrl.Add(colDireccionIP)
        Dim colNumSerie As BoundColumn = Me.__BuildControl__control10()
        __ctrl.Add(colNumSerie)
        Dim colEstadoConexion As BoundColumn = Me.__BuildControl__control13()
        __ctrl.Add(colEstadoConexion)
        Dim colPrograma As BoundColumn = Me.__BuildControl__control15()
        __ctrl.Add(colPrograma)
        Dim colVersion As BoundColumn = Me.__BuildControl__control17()
        __ctrl.Add(colVersion)
        Dim colOpciones As BoundColumn = Me.__BuildControl__control19()
        __ctrl.Add(colOpciones)
        Dim colEliminar As TemplateColumn = Me.__BuildControl__control21()
        __ctrl.Add(colEliminar)
        colModificar = Me.__BuildControl__control26()
        __ctrl.Add(colModificar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control29(ByVal __ctrl As DataGridPagerStyle)
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDatosTerminalesVF() As DataGrid
        Dim grid As New DataGrid()
        Me.DatosTerminalesVF = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "DatosTerminalesVF"
        Dim ancho As New Unit(100.0R, UnitType.Percentage)
        grid.Width = ancho
        grid.ShowFooter = True
        grid.AutoGenerateColumns = False
        grid.HorizontalAlign = HorizontalAlign.Center
        Dim fuente As FontInfo = grid.Font
        Dim nombres(0) As String
        nombres(0) = "Verdana"
        fuente.Names = nombres
        grid.Font.Size = FontUnit.XSmall
        Me.__BuildControl__control2(grid.ItemStyle)
        Me.__BuildControl__control3(grid.HeaderStyle)
        Me.__BuildControl__control4(grid.Columns)
        Me.__BuildControl__control29(grid.PagerStyle)
        Return grid
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnAlta() As Button
        Dim boton As New Button()
        Me.BtnAlta = boton
        boton.ApplyStyleSheetSkin(Me)
        boton.ID = "BtnAlta"
        boton.Text = "Agregar Terminal VF"
        Return boton
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlforma() As HtmlForm
        Dim formulario As New HtmlForm()
        Me.forma = formulario
        formulario.ID = "forma"
        formulario.Name = "forma"
        CType(formulario, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim ctlIdenvalidar As HtmlInputHidden
        Dim ctlGrid As DataGrid
        Dim ctlBtnAlta As Button
        Dim ctlIdenvalidar2, ctlAdaptador, ctlOpcion As HtmlInputHidden
        Dim ctlTitulo As Label
        Dim ctlTerminalAnt, ctlNumUsuario, ctlNumEs As TextBox
        Dim ctlUsuario As Label
        Dim parser As IParserAccessor = formulario
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        ctlIdenvalidar = Me.__BuildControlidenvalidar()
        parser.AddParsedSubObject(ctlIdenvalidar)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ctlIdenvalidar2 = Me.__BuildControlidenvalidar2()
        parser.AddParsedSubObject(ctlIdenvalidar2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ctlAdaptador = Me.__BuildControladaptador()
        parser.AddParsedSubObject(ctlAdaptador)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ctlOpcion = Me.__BuildControlopcion()
        parser.AddParsedSubObject(ctlOpcion)
        ' The two numbers are an offset and a length into the page's string resource.
        ' They must match that resource exactly, or a wrong slice of markup is emitted. The same
        ' rule applies to every WriteUTF8ResourceString and CreateResourceBasedLiteralControl
        ' call.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8543, 1003, True))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        ctlTitulo = Me.__BuildControlTitulo()
        parser.AddParsedSubObject(ctlTitulo)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        ' These three text boxes are invisible and add no output. They sit between the literals
        ' only to keep their place in the form's control collection.
        ctlTerminalAnt = Me.__BuildControlCNumTerminalANT()
        parser.AddParsedSubObject(ctlTerminalAnt)
        ctlNumUsuario = Me.__BuildControlCNumUsuario()
        parser.AddParsedSubObject(ctlNumUsuario)
        ctlNumEs = Me.__BuildControlCNumEs()
        parser.AddParsedSubObject(ctlNumEs)
        ' This slice and the literal after LUsuario together open and close the row that holds the
        ' user label.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9546, 276, True))
        ctlUsuario = Me.__BuildControlLUsuario()
        parser.AddParsedSubObject(ctlUsuario)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"" align=""middle"">&nbsp;" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"" align=""middle"">" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        ' The grid sits inside a nested table cell spanning two columns. The literal after it
        ' closes that inner table before the add button row begins.
        ctlGrid = Me.__BuildControlDatosTerminalesVF()
        parser.AddParsedSubObject(ctlGrid)
        parser.AddParsedSubObject(New LiteralControl( _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        ctlBtnAlta = Me.__BuildControlBtnAlta()
        parser.AddParsedSubObject(ctlBtnAlta)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & _
            vbCrLf & vbTab & vbTab & vbTab & "</table>" & _
            vbCrLf & vbTab & vbTab))
        Return formulario
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_vf_listar_vf_aspx)
        Me.InitializeCulture()
        Dim ctlMensaje As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim ctlForma As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctlMensaje)
        ctlForma = Me.__BuildControlforma()
        parser.AddParsedSubObject(ctlForma)
        ' Once a render delegate is set, the page's children are no longer rendered automatically.
        ' They appear only where __Render__control1 calls RenderControl on them, with the
        ' delegate's own output in between.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the full response in a fixed order: opening markup, a database lookup of the user's
    ''' options, the menu script with only the allowed entries, client helper functions, then the
    ''' message control and the form, and finally the closing tags.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 9822, 431, True)

        '**************************************************************
        'Abrimos la conexion y preparamos el menu segun las opciones del usuario
        '**************************************************************
        Dim idenValidarSesion As String = CStr(Session("idenvalidar"))
        ' The menu depends on Session("idenvalidar"). When it is missing, the If() below passes an
        ' empty string, because a parameter whose value is Nothing counts as not supplied and the
        ' command would fail. If no user matches, no rows come back, every flag stays False, and
        ' only the unconditional entries are shown.
        Dim ConexionV As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        ' The application state entry must already hold a valid SQL Server connection string. The
        ' menu cannot be built without it, because Open inside the Try throws and the exception
        ' ends rendering.
        Dim Conexion As String = CStr(Application("Conexion"))
        Dim Consulta As String = ""
        Dim opcion As String = ""
        ' Every flag starts False. An option is offered only when a matching row sets it, so a
        ' user with no rows sees just the unconditional menu entries.
        Dim altas As Boolean = False
        Dim transferir As Boolean = False
        Dim passes As Boolean = False
        Dim bajas As Boolean = False
        Dim altasEmp As Boolean = False
        Dim modificaciones As Boolean = False
        Dim consultas As Boolean = False
        Dim configuracion As Boolean = False
        Dim corte As Boolean = False
        Dim opcion57 As Boolean = False
        Dim opcion59 As Boolean = False
        Dim opcion61 As Boolean = False
        Dim reportes As Boolean = False
        Dim vales As Boolean = False
        Dim valesc As Boolean = False
        Dim valesdc As Boolean = False
        Dim opcion69 As Boolean = False

        ' The connection is created outside the Try but opened inside it, so the Finally closes it
        ' even when Open or the query throws. Closing a connection that never opened does nothing.
        ConexionV = New SqlConnection(Conexion) 'se utiliza la conexion general
        Try
        ConexionV.Open()
        cmd.Connection = ConexionV

        'Opciones autorizadas del usuario
        Consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        ' With the left outer join, a user who has no authorized options still returns one row,
        ' with opcion as DBNull. DBNull.ToString() gives an empty string, which matches no Case,
        ' so no flag is set.
        cmd.CommandText = Consulta
        cmd.Parameters.AddWithValue("@identificador", If(idenValidarSesion, ""))
        dr = cmd.ExecuteReader()
        While dr.Read()
            ' Each row sets at most one flag, and repeated codes just set the same flag to True
            ' again. For example, rows with opcion "91" and "63" set configuracion and reportes.
            ' The menu then gains the Configuracion, Reportes and Facturacion headings along with
            ' the always-present Centros Selvoto.
            Select Case dr.Item("opcion").ToString()
                Case "12"
                    altas = True
                Case "69"
                    opcion69 = True
                Case "95"
                    transferir = True
                Case "91"
                    configuracion = True
                Case "111"
                    bajas = True
                Case "112"
                    altasEmp = True
                Case "113"
                    modificaciones = True
                Case "114"
                    consultas = True
                Case "57"
                    opcion57 = True
                Case "59"
                    opcion59 = True
                Case "61"
                    opcion61 = True
                Case "63"
                    reportes = True
                Case "137"
                    vales = True
                Case "130"
                    valesc = True
                Case "131"
                    valesdc = True
                Case "107"
                    corte = True
            End Select
        End While
        Finally
            ' The reader can still be Nothing if ExecuteReader was never reached, hence the check.
            ' It is closed before the connection it runs on.
            If dr IsNot Nothing Then dr.Close()
            ConexionV.Close()
        End Try

        ' From here on, the order of writes is the order of menu calls in the browser. The
        ' included script supplies aI(), and each aI call adds one entry after the previous one,
        ' so moving a block moves its entry in the menu.
        Me.WriteUTF8ResourceString(__w, 10253, 2017, True)
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
        If configuracion Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
        End If
        If reportes Then
            __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        End If
        ' Written on every request, with no flag check, so this heading appears even for users
        ' with no authorized options.
        __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
        If configuracion Then
            __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
        End If
        If vales Then
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(__w, 12270, 1846, True)
        ' Code 113 both adds the Alta entry here and the Modificacion entry below. A user holding
        ' only 113 therefore sees two entries in this submenu.
        If modificaciones Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
        End If
        If bajas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
        End If
        If consultas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
        End If
        If modificaciones Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
        End If
        ' Shown when any one of the three rights is held. A user with only code 114 sees Consulta
        ' and Usuarios Remotos but neither Alta nor Baja.
        If modificaciones Or bajas Or consultas Then
            __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(__w, 14116, 736, True)
        If transferir Then
            __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
        End If
        If altas Then
            __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
        End If
        If altasEmp Then
            ' For altasEmp and configuracion the menu text comes from string resource slices, not
            ' inline literals. Changing those entries means changing the resource, with its
            ' offsets and lengths kept exact.
            Me.WriteUTF8ResourceString(__w, 14852, 567, True)
        End If
        If configuracion Then
            Me.WriteUTF8ResourceString(__w, 15419, 321, True)
        End If
        ' Code 107 adds two entries at once, both written in a single Write call.
        If corte Then
            __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & _
                "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
        End If
        ' Closes the script element opened together with the menu include. Every conditional aI
        ' write above has to stay before this line to run inside the script.
        __w.Write(vbCrLf & "</script>")
        ' The last argument says whether the slice is plain ASCII; unlike the other slices, this
        ' one is passed False.
        Me.WriteUTF8ResourceString(__w, 15740, 1140, False)
        ' confirmar() backs the OnClientClick of each row's delete button, and subm() backs the
        ' form's onsubmit. Removing either from this block makes those client calls fail.
        __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "function confirmar()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & "return confirm(""Eliminar la terminal?"");" & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf)
        Me.WriteUTF8ResourceString(__w, 16880, 336, True)
        ' Index 0 is the message control, because __BuildControlTree adds it before the form.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        ' Index 1 is the form with the grid, which comes after two line breaks.
        parameterContainer.Controls(1).RenderControl(__w)
        ' Closes the body and html elements opened in the resource slices written earlier.
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1032448654
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        ' Finishes the asynchronous request started in BeginProcessRequest, using the IAsyncResult
        ' it returned.
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
