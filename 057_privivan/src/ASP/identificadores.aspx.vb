' Serves the identifier-lookup page. It builds a fixed control tree: a message box, then a form
' holding four hidden fields, a search text box, Leer and Buscar buttons, a three-option
' search-mode list, and four panels that start hidden. It renders through a custom delegate
' instead of the default child rendering. At render time that delegate reads the session
' identifier's authorized option codes and some station and configuration values from SQL Server,
' and stores several results in Session. It then writes a client-side menu script whose entries
' depend on those codes, and finally renders the two top-level controls. The constructor sets up
' shared state once, FrameworkInitialize builds the tree, and the render delegate depends on the
' child order the tree builder produced.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' The class inherits from privivan.identificadores, which declares the control fields that the
    ''' builder methods below assign. IRequiresSessionState gives the request access to Session,
    ''' which the render method reads and writes. The IHttpAsyncHandler members only forward to the
    ''' page's async request helpers.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_consultas_identificadores_identificadores_aspx
        Inherits privivan.identificadores
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of the page. It is set once the dependency list has been built,
        ''' so later constructions skip that block.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Passed to SetStringResourcePointer with offset 0 in FrameworkInitialize. Every
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString call in this class reads a
        ''' slice of it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the five virtual paths listed in the constructor. It is built
        ''' once and then added to each page instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set on every construction, outside the one-time block, because each instance needs
            ' its own virtual path.
            Me.AppRelativeVirtualPath = "~/gasolinera/consultas/identificadores/identificadores.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                ' A VB array bound of 4 gives five elements, indexes 0 through 4, one for each
                ' assignment below. Adding a dependency means raising the bound as well.
                Dim dependencies(4) As String
                dependencies(0) = "~/gasolinera/consultas/identificadores/identificadores.aspx"
                dependencies(1) = "~/gasolinera/consultas/identificadores/identificadores.aspx.vb"
                dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
                dependencies(3) = "~/comunes/arriba.asp"
                dependencies(4) = "~/comunes/idents.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' These two settings also run on every construction, not just the first. AspCompatMode
            ' True makes the page run on a single-threaded apartment thread.
            Me.Server.ScriptTimeout = 30000000
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers such as Page_Load by method name,
        ''' so any handler has to be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Every __BuildControl method follows the same pattern. It creates the control, stores it
        ''' in the inherited field so code elsewhere in the class hierarchy can reach it, and
        ''' applies the stylesheet skin before setting properties so that the explicit values below
        ''' win over the skin. Last, it sets the ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim control As New BunnyBear.msgBox()
            Me.Mensaje = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Mensaje"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim control As New HtmlInputHidden()
            Me.idenvalidar = control
            ' The type attribute is written raw through IAttributeAccessor. ID and Name are kept
            ' identical so the posted form key matches the control's name. The other three hidden
            ' fields follow the same pattern.
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "idenvalidar"
            control.Name = "idenvalidar"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim control As New HtmlInputHidden()
            Me.idenvalidar2 = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "idenvalidar2"
            control.Name = "idenvalidar2"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim control As New HtmlInputHidden()
            Me.adaptador = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "adaptador"
            control.Name = "adaptador"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim control As New HtmlInputHidden()
            Me.opcion = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "opcion"
            control.Name = "opcion"
            Return control
        End Function

        ''' <summary>
        ''' The title text is a parsed literal child of the label rather than its Text property.
        ''' Setting Text later replaces that child.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim control As New Label()
            Me.Titulo = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Titulo"
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(" Localizacion de Identificadores"))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCEstadoOperEmpresas() As TextBox
            Dim control As New TextBox()
            Me.CEstadoOperEmpresas = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CEstadoOperEmpresas"
            ' An invisible control does not render, so the browser never posts a value for it
            ' until server code makes it visible.
            control.Visible = False
            control.Columns = 1
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim control As New Label()
            Me.LUsuario = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LUsuario"
            control.CssClass = "Labels"
            Dim parser As IParserAccessor = control
            ' The label shows the literal "Undefined" until other code replaces its content.
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCBusquedaIden() As TextBox
            Dim control As New TextBox()
            Me.CBusquedaIden = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "CBusquedaIden"
            ' MaxLength is rendered as the input's maxlength attribute, so the browser enforces
            ' the 16-character limit while the user types.
            control.MaxLength = 16
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnLeer() As Button
            Dim control As New Button()
            Me.BtnLeer = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "BtnLeer"
            control.Text = "Leer"
            ' Same 70-pixel width as BtnBuscar, so the two buttons line up.
            control.Width = New Unit(70.0, UnitType.Pixel)
            Return control
        End Function

        ''' <summary>
        ''' The search modes use the values "1", "2" and "3". Only this first item is preselected,
        ''' so an untouched list posts "1".
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim item As New ListItem()
            item.Selected = True
            item.Value = "1"
            item.Text = "Busqueda Local"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            item.Value = "2"
            item.Text = "Busqueda en Centros Selvoto"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Value = "3"
            item.Text = "Busqueda en Proveedor"
            Return item
        End Function

        ''' <summary>
        ''' Items are added Local, Centros, Proveedor. This order sets both the rendered order and
        ''' the indexes 0 to 2 that SelectedIndex reports.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal items As ListItemCollection)
            Dim itemLocal As ListItem = Me.__BuildControl__control3()
            items.Add(itemLocal)
            Dim itemCentros As ListItem = Me.__BuildControl__control4()
            items.Add(itemCentros)
            Dim itemProveedor As ListItem = Me.__BuildControl__control5()
            items.Add(itemProveedor)
        End Sub

        ''' <summary>
        ''' The list's item values come from the three ListItem builders through
        ''' __BuildControl__control2. Its CssClass matches the one on LUsuario.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadioBusqueda() As RadioButtonList
            Dim control As New RadioButtonList()
            Me.RadioBusqueda = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "RadioBusqueda"
            control.CssClass = "Labels"
            Me.__BuildControl__control2(control.Items)
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnBuscar() As Button
            Dim control As New Button()
            Me.BtnBuscar = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "BtnBuscar"
            control.Text = "Buscar"
            control.Width = New Unit(70.0, UnitType.Pixel)
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocial() As Label
            Dim control As New Label()
            Me.LRazonSocial = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LRazonSocial"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLSiglas() As Label
            Dim control As New Label()
            Me.LSiglas = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LSiglas"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLEstadoOperEmp() As Label
            Dim control As New Label()
            Me.LEstadoOperEmp = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LEstadoOperEmp"
            control.Font.Bold = True
            control.ForeColor = System.Drawing.Color.Black
            Return control
        End Function

        ''' <summary>
        ''' Company panel. Its children are, in order: resource text, the LRazonSocial label,
        ''' literal markup, LSiglas, literal markup, LEstadoOperEmp, and closing markup. Each label
        ''' sits inside table cells that are opened and closed by the neighbouring literals, so
        ''' reordering or dropping a child breaks the table nesting.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelEmpresa() As System.Web.UI.WebControls.Panel
            Dim control As New System.Web.UI.WebControls.Panel()
            Me.PanelEmpresa = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "PanelEmpresa"
            control.Visible = False
            Dim razonSocialLabel, siglasLabel, estadoOperLabel As Label
            Dim parser As IParserAccessor = control
            ' Takes characters 0 to 276 of the string resource. The next slice used, in the form,
            ' starts at 277. All slices in this class are contiguous in document order: 0+277=277,
            ' 277+1003=1280, 1280+431=1711, and so on up to 7708+1305=9013.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 277, True))
            razonSocialLabel = Me.__BuildControlLRazonSocial()
            parser.AddParsedSubObject(razonSocialLabel)
            ' StrDup(n, vbTab) repeats the tab character n times. It only indents the emitted HTML
            ' and has no effect on layout.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">Nombre Corto:" & vbCrLf & StrDup(13, vbTab)))
            siglasLabel = Me.__BuildControlLSiglas()
            parser.AddParsedSubObject(siglasLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">Estado De Operacion:" & vbCrLf & StrDup(13, vbTab)))
            estadoOperLabel = Me.__BuildControlLEstadoOperEmp()
            parser.AddParsedSubObject(estadoOperLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatos() As Label
            Dim control As New Label()
            Me.Datos = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Datos"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLIdentificador() As Label
            Dim control As New Label()
            Me.LIdentificador = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LIdentificador"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSobrePlacas() As Label
            Dim control As New Label()
            Me.SobrePlacas = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "SobrePlacas"
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl("Nombre Corto: "))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLSobreNombre() As Label
            Dim control As New Label()
            Me.LSobreNombre = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LSobreNombre"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlNombreDescripcion() As Label
            Dim control As New Label()
            Me.NombreDescripcion = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "NombreDescripcion"
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl("Nombre: "))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNombre() As Label
            Dim control As New Label()
            Me.LNombre = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LNombre"
            control.Font.Bold = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLEstadoOper() As Label
            Dim control As New Label()
            Me.LEstadoOper = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LEstadoOper"
            control.Font.Bold = True
            control.ForeColor = System.Drawing.Color.Black
            Return control
        End Function

        ''' <summary>
        ''' AutoPostBack makes the browser submit the form as soon as the box is ticked or cleared.
        ''' Because the box starts hidden, that only happens after code shows it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkModificarCentro() As CheckBox
            Dim control As New CheckBox()
            Me.chkModificarCentro = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "chkModificarCentro"
            control.Visible = False
            control.Text = "Permitir Modificar Propietario"
            control.AutoPostBack = True
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddNumCentro() As DropDownList
            Dim control As New DropDownList()
            Me.ddNumCentro = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "ddNumCentro"
            control.Visible = False
            ' Any data bound to this list must expose columns named Descripcion and NumCentro.
            ' These are the same column names the centers query in the render method selects from
            ' TCentrosSelvoto.
            control.DataTextField = "Descripcion"
            control.DataValueField = "NumCentro"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnModificarPropietario() As Button
            Dim control As New Button()
            Me.btnModificarPropietario = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "btnModificarPropietario"
            control.Visible = False
            control.Text = "Modificar Propietario"
            Return control
        End Function

        ''' <summary>
        ''' Identifier-details panel. Datos sits in the header row, then the identifier, short name,
        ''' name and operation-state labels, then the owner-change checkbox, center drop-down and
        ''' button. Everything is interleaved with literal table markup, so the children must stay
        ''' in this exact order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanel() As System.Web.UI.WebControls.Panel
            Dim control As New System.Web.UI.WebControls.Panel()
            Me.Panel = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Panel"
            control.Visible = False
            Dim datosLabel As Label
            Dim modificarButton As Button
            Dim identificadorLabel, sobrePlacasLabel, sobreNombreLabel, nombreDescripcionLabel, nombreLabel, estadoOperLabel As Label
            Dim modificarCheck As CheckBox
            Dim centroList As DropDownList
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecAzul"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab)))
            datosLabel = Me.__BuildControlDatos()
            parser.AddParsedSubObject(datosLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">Identificador:" & vbCrLf & StrDup(13, vbTab)))
            identificadorLabel = Me.__BuildControlLIdentificador()
            parser.AddParsedSubObject(identificadorLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">" & vbCrLf & StrDup(13, vbTab)))
            sobrePlacasLabel = Me.__BuildControlSobrePlacas()
            parser.AddParsedSubObject(sobrePlacasLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            sobreNombreLabel = Me.__BuildControlLSobreNombre()
            parser.AddParsedSubObject(sobreNombreLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">" & vbCrLf & StrDup(13, vbTab)))
            nombreDescripcionLabel = Me.__BuildControlNombreDescripcion()
            parser.AddParsedSubObject(nombreDescripcionLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            nombreLabel = Me.__BuildControlLNombre()
            parser.AddParsedSubObject(nombreLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">Estado De Operacion:" & vbCrLf & StrDup(13, vbTab)))
            estadoOperLabel = Me.__BuildControlLEstadoOper()
            parser.AddParsedSubObject(estadoOperLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">" & vbCrLf & StrDup(13, vbTab)))
            modificarCheck = Me.__BuildControlchkModificarCentro()
            parser.AddParsedSubObject(modificarCheck)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""40"">" & vbCrLf & StrDup(13, vbTab)))
            centroList = Me.__BuildControlddNumCentro()
            parser.AddParsedSubObject(centroList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
            modificarButton = Me.__BuildControlbtnModificarPropietario()
            parser.AddParsedSubObject(modificarButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As Label
            Dim control As New Label()
            Me.Label1 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Label1"
            Return control
        End Function

        ''' <summary>
        ''' Grid header style: Verdana, bold, no wrapping, centred, white text. FromArgb(0, 0, 153)
        ''' is #000099, because 153 is hex 99, which matches the bgColor of the panel title rows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal style As TableItemStyle)
            Dim fontInfo As FontInfo = style.Font
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            fontInfo.Names = fontNames
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = System.Drawing.Color.White
            style.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "NumCentro"
            column.HeaderText = "No. Centro"
            Me.__BuildControl__control9(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Nombre Corto"
            Me.__BuildControl__control11(column.ItemStyle)
            Return column
        End Function

        ''' <summary>
        ''' This column and the next both bind to Siglas and differ only in header text, so their
        ''' cells always show the same value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Siglas"
            column.HeaderText = "Respuesta Centro Selvoto"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Siglas"
            column.HeaderText = "Respuesta Selvoto"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' Bound to IPClientes but hidden, so the column is skipped when the grid renders.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As BoundColumn
            Dim column As New BoundColumn()
            column.Visible = False
            column.DataField = "IPClientes"
            Me.__BuildControl__control15(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal style As TableItemStyle)
            style.Width = New Unit(10.0, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        ''' <summary>
        ''' A hidden push-button column. Clicking one of its buttons raises the grid's item command
        ''' with CommandName "Select", which the DataGrid treats as a selection and uses to set
        ''' SelectedIndex. The header takes 10% of the grid width.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Visible = False
            column.Text = "Elegir"
            column.ButtonType = ButtonColumnType.PushButton
            column.HeaderText = "Aceptar"
            column.CommandName = "Select"
            Me.__BuildControl__control17(column.HeaderStyle)
            Me.__BuildControl__control18(column.ItemStyle)
            Return column
        End Function

        ''' <summary>
        ''' The add order fixes the cell indexes of every row: 0 NumCentro, 1 Descripcion, 2 and 3
        ''' Siglas, 4 IPClientes, 5 the Elegir button. Code that reads cells by position depends on
        ''' this order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal columns As DataGridColumnCollection)
            Dim numCentroColumn As BoundColumn = Me.__BuildControl__control8()
            columns.Add(numCentroColumn)
            Dim descripcionColumn As BoundColumn = Me.__BuildControl__control10()
            columns.Add(descripcionColumn)
            Dim respuestaCentroColumn As BoundColumn = Me.__BuildControl__control12()
            columns.Add(respuestaCentroColumn)
            Dim respuestaColumn As BoundColumn = Me.__BuildControl__control13()
            columns.Add(respuestaColumn)
            Dim ipClientesColumn As BoundColumn = Me.__BuildControl__control14()
            columns.Add(ipClientesColumn)
            Dim elegirColumn As ButtonColumn = Me.__BuildControl__control16()
            columns.Add(elegirColumn)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal style As DataGridPagerStyle)
            style.Mode = PagerMode.NumericPages
        End Sub

        ''' <summary>
        ''' AutoGenerateColumns is False, so only the six columns built in __BuildControl__control7
        ''' appear, whatever the data source holds.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosCentros() As DataGrid
            Dim control As New DataGrid()
            Me.DatosCentros = control
            control.ApplyStyleSheetSkin(Me)
            ' The style attribute is written verbatim. Only the z-index is set here, and width,
            ' height and font come from the properties below.
            CType(control, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            control.ID = "DatosCentros"
            control.Width = New Unit(95.0, UnitType.Percentage)
            control.Font.Size = FontUnit.XSmall
            control.Height = New Unit(90.0, UnitType.Pixel)
            Dim fontInfo As FontInfo = control.Font
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            fontInfo.Names = fontNames
            control.AutoGenerateColumns = False
            control.HorizontalAlign = HorizontalAlign.Center
            control.ShowFooter = True
            ' PageSize 3 applies when paging is on. Seven rows would then show as pages of 3, 3
            ' and 1, with numeric page links from the pager style below.
            control.PageSize = 3
            Me.__BuildControl__control6(control.HeaderStyle)
            Me.__BuildControl__control7(control.Columns)
            Me.__BuildControl__control19(control.PagerStyle)
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelCentros() As System.Web.UI.WebControls.Panel
            Dim control As New System.Web.UI.WebControls.Panel()
            Me.PanelCentros = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "PanelCentros"
            control.Visible = False
            Dim tituloLabel As Label
            Dim centrosGrid As DataGrid
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecAzul"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab)))
            tituloLabel = Me.__BuildControlLabel1()
            parser.AddParsedSubObject(tituloLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(13, vbTab)))
            centrosGrid = Me.__BuildControlDatosCentros()
            parser.AddParsedSubObject(centrosGrid)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLabel2() As Label
            Dim control As New Label()
            Me.Label2 = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Label2"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRespuestaVellaro() As Label
            Dim control As New Label()
            Me.LRespuestaVellaro = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "LRespuestaVellaro"
            Return control
        End Function

        ''' <summary>
        ''' Response panel. It has a title label in the header row and a single label in the body,
        ''' and starts hidden like the other three result panels.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelVELLARO() As System.Web.UI.WebControls.Panel
            Dim control As New System.Web.UI.WebControls.Panel()
            Me.PanelVELLARO = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "PanelVELLARO"
            control.Visible = False
            Dim tituloLabel, respuestaLabel As Label
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecAzul"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab)))
            tituloLabel = Me.__BuildControlLabel2()
            parser.AddParsedSubObject(tituloLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(13, vbTab)))
            respuestaLabel = Me.__BuildControlLRespuestaVellaro()
            parser.AddParsedSubObject(respuestaLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
            Return control
        End Function

        ''' <summary>
        ''' The form's onsubmit calls subm(), which the render method defines as an empty script
        ''' function. Submission therefore proceeds unchanged. Removing that function definition
        ''' would raise a script error on every submit.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim control As New HtmlForm()
            Me.forma = control
            control.ID = "forma"
            control.Name = "forma"
            CType(control, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim idenvalidarHidden As HtmlInputHidden
            Dim radioBusquedaList As RadioButtonList
            Dim buscarButton As Button
            Dim empresaPanel, datosPanel, centrosPanel, respuestaPanel As System.Web.UI.WebControls.Panel
            Dim idenvalidar2Hidden, adaptadorHidden, opcionHidden As HtmlInputHidden
            Dim tituloLabel As Label
            Dim estadoOperText As TextBox
            Dim usuarioLabel As Label
            Dim busquedaText As TextBox
            Dim leerButton As Button
            ' Children are added in the rendered order: the four hidden fields, two resource and
            ' markup literals, the title, the state box, the user label, the search box with its
            ' Leer button, the mode list, the Buscar button, and then the four panels.
            Dim parser As IParserAccessor = control
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            idenvalidarHidden = Me.__BuildControlidenvalidar()
            parser.AddParsedSubObject(idenvalidarHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            idenvalidar2Hidden = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(idenvalidar2Hidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            adaptadorHidden = Me.__BuildControladaptador()
            parser.AddParsedSubObject(adaptadorHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            opcionHidden = Me.__BuildControlopcion()
            parser.AddParsedSubObject(opcionHidden)
            ' Characters 277 to 1279 of the string resource, directly after the opcion hidden
            ' field. The render method's first slice begins at 1280.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(277, 1003, True))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            tituloLabel = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(tituloLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>&nbsp;" & vbCrLf & StrDup(6, vbTab)))
            estadoOperText = Me.__BuildControlCEstadoOperEmpresas()
            parser.AddParsedSubObject(estadoOperText)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecVerde"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(8, vbTab) & "<td>Busqueda de Identificadores</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            usuarioLabel = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(usuarioLabel)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td width=""15%"" height=""50"">&nbsp; Identificador</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""50"">"))
            busquedaText = Me.__BuildControlCBusquedaIden()
            parser.AddParsedSubObject(busquedaText)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""50"">"))
            leerButton = Me.__BuildControlBtnLeer()
            parser.AddParsedSubObject(leerButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""50"">&nbsp;"))
            radioBusquedaList = Me.__BuildControlRadioBusqueda()
            parser.AddParsedSubObject(radioBusquedaList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""50"">"))
            buscarButton = Me.__BuildControlBtnBuscar()
            parser.AddParsedSubObject(buscarButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td><hr>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(6, vbTab)))
            ' The result panels follow one another in one centred cell, separated by horizontal
            ' rules: company, identifier details, centers grid, and response. All start hidden, so
            ' a first request shows only the search area.
            empresaPanel = Me.__BuildControlPanelEmpresa()
            parser.AddParsedSubObject(empresaPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<br />" & vbCrLf & StrDup(6, vbTab) & "<HR>" & vbCrLf & StrDup(6, vbTab)))
            datosPanel = Me.__BuildControlPanel()
            parser.AddParsedSubObject(datosPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<br />" & vbCrLf & StrDup(6, vbTab) & "<HR>" & vbCrLf & StrDup(6, vbTab)))
            centrosPanel = Me.__BuildControlPanelCentros()
            parser.AddParsedSubObject(centrosPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            respuestaPanel = Me.__BuildControlPanelVELLARO()
            parser.AddParsedSubObject(respuestaPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
            Return control
        End Function

        ''' <summary>
        ''' Event validation is switched off for the page, so postbacks carrying values the server
        ''' did not render are not rejected. The message box is added before the form. The render
        ''' delegate reads them back as Controls(0) and Controls(1), so this order must not change.
        ''' InitializeCulture runs before any control is built.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As gasolinera_consultas_identificadores_identificadores_aspx)
            page.EnableEventValidation = False
            Me.InitializeCulture()
            Dim mensajeControl As BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim formaControl As HtmlForm
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(mensajeControl)
            formaControl = Me.__BuildControlforma()
            parser.AddParsedSubObject(formaControl)
            ' Replaces the default rendering of the page's children with __Render__control1. That
            ' method writes all surrounding markup itself and renders the two children by index.
            page.SetRenderMethodDelegate(AddressOf Me.__Render__control1)
        End Sub

        ''' <summary>
        ''' Builds the whole response. It writes fixed resource slices, opens one connection to read
        ''' the user's authorized option codes, the station cash-cut option, the
        ''' electronic-invoicing code, the dispatch mode and the list of centers, and closes it. It
        ''' then writes the menu script from those values, followed by the head script, the body and
        ''' the two child controls.
        ''' </summary>
        Private Sub __Render__control1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Characters 1280 to 1710 of the string resource, the first output before any menu
            ' script.
            Me.WriteUTF8ResourceString(writer, 1280, 431, True)
            Dim identificador As String
            ' The Session value is converted to a String. A missing entry stays Nothing and is
            ' turned into "" when the parameter is added.
            identificador = Session("idenvalidar")
            Dim con As SqlConnection = Nothing
            Dim cmd As New SqlCommand
            Dim Dr As SqlDataReader = Nothing
            Dim strconexion As String
            ' One connection string is shared by the whole application and stored in Application
            ' state.
            strconexion = Application("Conexion")
            Dim cadena As String
            cadena = ""
            Dim CortesPC As String
            CortesPC = ""
            ' Each flag starts False and becomes True only when a row carrying its code is read.
            ' Codes with no matching Case are ignored, and a duplicate code just sets the same
            ' flag again.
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
            Dim menuCentros As String = ""
            ' The connection object is created before Try, so only Open and the later steps are
            ' covered by the Finally that closes it.
            con = New SqlConnection(strconexion)
            Try
            con.Open()
            cmd.Connection = con
            ' The left outer join still returns one row for a user with no TOpcionesAut rows, with
            ' opcion NULL. ToString on that DBNull gives "", which matches no Case, so every flag
            ' stays False. An identifier with no user row returns no rows at all.
            cadena = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd.CommandText = cadena
            ' The identifier is passed as a parameter rather than concatenated into the SQL. A
            ' Nothing value becomes "".
            cmd.Parameters.AddWithValue("@identificador", If(identificador, ""))
            Dr = cmd.ExecuteReader
            While Dr.Read
                Select Case Dr("opcion").ToString()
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
            ' The reader is closed before the command is reused, because a connection allows only
            ' one open reader unless multiple active result sets are enabled. The next
            ' ExecuteReader would fail otherwise.
            Dr.Close()
            ' Takes the fifth character (counting from 1) of OpcionesEstacion. For example,
            ' "0010110" gives "1" and CortesPC becomes "1". A value shorter than five characters
            ' gives "" and CortesPC becomes "0".
            cadena = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            cmd.CommandText = cadena
            Dr = cmd.ExecuteReader
            ' If no station row has NumEs > 0, CortesPC stays "" and Session("cortesPC") is left as
            ' it was. Neither cash-cut menu item is then written.
            While Dr.Read
                ' TOP 1 has no ORDER BY, so when several stations have NumEs > 0 the server picks
                ' which row supplies the character.
                If Dr("Opcion") = "1" Then
                    CortesPC = "1"
                    Session("cortesPC") = "1"
                Else
                    CortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            End While
            Dr.Close()
            ' Reads character 13 of the CodigoProducto value. For example, "1" there gives
            ' FacturacionElectronica "1" and MetodoFacturacionE "BUZONFISCAL", "2" gives "1" and
            ' "", and any other character gives "0" and "".
            cadena = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            ' FacturacionElectronica defaults to "0" before the query. If no CodigoProducto row
            ' exists it stays "0", and MetodoFacturacionE keeps whatever value the Session already
            ' held.
            Session("FacturacionElectronica") = "0"
            cmd.CommandText = cadena
            Dr = cmd.ExecuteReader
            While Dr.Read
                If Dr("FE") = "1" Or Dr("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If Dr("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = ""
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = ""
                End If
            End While
            Dr.Close()

            'ModoDespacho
            cadena = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            cmd.CommandText = cadena
            Dr = cmd.ExecuteReader
            While Dr.Read
                ' Only the exact trimmed value "0" gives False. Any other value, including "",
                ' gives True. If several rows match, the last one read wins. With no row the flag
                ' stays False.
                If Dr("ModoDeDespacho") = "0" Then
                    ModoDeDespacho = False
                Else
                    ModoDeDespacho = True
                End If
            End While
            Dr.Close()

            ' Skips centers numbered 0 or below and any center whose Descripcion is exactly
            ' 'BORRADO.'. This reader is left open here and closed by the Finally block.
            cadena = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd.CommandText = cadena
            Dr = cmd.ExecuteReader
            While Dr.Read
                ' Example: Descripcion "Norte " with NumCentro 4 adds
                ' aI("text=Norte;url=.../redirigir_a_centro.aspx?NumCentro=4;");. Any returned row
                ' also sets hayCentros.
                menuCentros = menuCentros + "aI(""text=" + System.Web.HttpUtility.JavaScriptStringEncode(Trim(Dr("Descripcion"))) + ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" + Trim(Dr("NumCentro")) + ";"");"
                hayCentros = True
            End While
            ' permitido ends False only when codes 12 and 114 are both present and none of 69, 95
            ' or 53 are. For example, codes {12, 114} give False, while {12, 114, 53} give True.
            permitido = True
            If opcion69 = False And opcion95 = False And opcion12 = True And opcion53 = False And opcion114 = True Then
                permitido = False
            End If
            Finally
                ' Runs on success and on failure. When a query throws, the exception leaves the
                ' method after cleanup, so none of the menu or body below is written. Calling
                ' Close on a reader that is already closed does nothing.
                If Dr IsNot Nothing Then Dr.Close()
                con.Close()
            End Try
            ' Characters 1711 to 3837 of the string resource. It is written whether or not the
            ' queries returned anything.
            Me.WriteUTF8ResourceString(writer, 1711, 2127, False)
            ' Loads the menu script, then opens a script whose first brace block holds the
            ' top-level menu items.
            writer.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            ' Consultas appears only with code 129, while Reportes is written for every user.
            If opcion129 = True Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            ' The Facturacion top-level item appears when the user holds any one of these ten
            ' codes.
            If opcion150 = True Or opcion73 = True Or opcion79 = True Or opcion99 = True Or opcion133 = True Or opcion81 = True Or opcion83 = True Or opcion85 = True Or opcion87 = True Or opcion89 = True Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            ' This list differs from the one above: it adds opcion75 and
            ' opcion77 and leaves out opcion150, opcion99 and opcion133.
            If opcion73 = True Or opcion75 = True Or opcion77 = True Or opcion79 = True Or opcion81 = True Or opcion83 = True Or opcion85 = True Or opcion87 = True Or opcion89 = True Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            ' Vales and Modulos are always written. The top-level block is then closed and the
            ' Operacion submenu opened. Each submenu is a with(...) block that must be closed with
            ' "}" before the next one opens, and every later write keeps that pairing.
            writer.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Code 13 unlocks the ticket-based and manual sales entries and Abonos Masivos. The
            ' two center variants appear only when the centers query returned at least one row.
            If opcion13 = True Then
                writer.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
                If hayCentros = True Then
                    writer.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If hayCentros = True Then
                    writer.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
            End If
            If opcion87 = True Then
                writer.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If opcion85 = True Then
                writer.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            ' Optional resource slices keep fixed offsets whether or not they are written. This
            ' one starts at 3838, which is 1711+2127, and the next at 4222, which is 3838+384.
            If opcion107 = True Then
                Me.WriteUTF8ResourceString(writer, 3838, 384, True)
            End If
            If opcion23 = True Then
                Me.WriteUTF8ResourceString(writer, 4222, 350, True)
            End If
            ' The cash-cut item depends on the station option: CortesPC "0" writes one resource
            ' slice and CortesPC "1" writes the other. When CortesPC is "" neither is written.
            If opcion53 = True And CortesPC = "0" Then
                Me.WriteUTF8ResourceString(writer, 4572, 340, True)
            End If
            ' Both cash-cut slices need code 53. The CortesPC "1" slice is 680 characters long,
            ' twice the 340 of the "0" slice at 4572.
            If opcion53 = True And CortesPC = "1" Then
                Me.WriteUTF8ResourceString(writer, 4912, 680, True)
            End If
            If opcion101 = True Then
                writer.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If opcion139 = True Then
                writer.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If opcion127 = True Then
                Me.WriteUTF8ResourceString(writer, 5592, 333, True)
            End If
            If opcion65 = True Then
                writer.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            ' The dispatchers entry needs both code 53 and a ModoDeDespacho value other than "0".
            If opcion53 = True And ModoDeDespacho Then
                writer.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            If opcion67 = True And opcion67 = False Then
                writer.Write(vbCrLf & "aI(""text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=")
                writer.Write(Session("idenvalidar"))
                writer.Write(";"");" & vbCrLf)
            End If
            ' Characters 5925 to 6962 of the string resource. They are always written between the
            ' Operacion entries and the first Reportes entry.
            Me.WriteUTF8ResourceString(writer, 5925, 1038, True)
            If opcion57 = True Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion59 = True Then
                ' The per-center links built from TCentrosSelvoto are written only here, so they
                ' appear in Reportes only for code 59.
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                writer.Write(menuCentros)
                writer.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If opcion61 = True Then
                writer.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If opcion137 = True Then
                writer.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If opcion89 = True Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            ' Closes the block opened before and opens the Facturacion submenu. Its entries each
            ' depend on a single code, except the monthly report, which reuses code 59.
            writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion79 = True Then
                writer.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If opcion99 = True Then
                writer.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If opcion150 = True Then
                writer.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If opcion59 = True Then
                writer.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If opcion83 = True Then
                writer.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If opcion87 = True Then
                writer.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            ' Same ten codes as the Facturacion top-level test, except that 75 and 77 replace 150
            ' and 133. A user holding only 150 therefore sees Factura PV but not this resource
            ' slice at 6963.
            If opcion73 = True Or opcion75 = True Or opcion77 = True Or opcion79 = True Or opcion99 = True Or opcion81 = True Or opcion83 = True Or opcion85 = True Or opcion87 = True Or opcion89 = True Then
                Me.WriteUTF8ResourceString(writer, 6963, 456, True)
            End If
            If opcion81 = True Then
                writer.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            ' Closes Facturacion and opens Facturacion Empresas. The 289-character slice at 7419
            ' is written only for code 77.
            writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion77 = True Then
                Me.WriteUTF8ResourceString(writer, 7419, 289, True)
            End If
            If opcion75 = True Then
                writer.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If opcion73 = True Then
                writer.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            ' Automatic invoicing appears for code 73 or 77, so a user with both still gets the
            ' entry only once.
            If opcion73 = True Or opcion77 = True Then
                writer.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Consultar Vales appears for any of the four voucher codes. Each of the remaining
            ' voucher entries needs its own single code.
            If opcion131 = True Or opcion133 = True Or opcion135 = True Or opcion137 = True Then
                writer.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion131 = True Then
                writer.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
            End If
            If opcion131 = True Then
                writer.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
            End If
            If opcion133 = True Then
                writer.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
            End If
            If opcion135 = True Then
                writer.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 = True Then
                writer.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 = True Then
                writer.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            ' Closes the Vales block and ends the menu script element.
            writer.Write(vbCrLf & "}</script>")
            ' Characters 7708 to 9012 of the string resource, the last slice. 7708+1305 gives 9013
            ' in total.
            Me.WriteUTF8ResourceString(writer, 7708, 1305, False)
            ' Defines the empty subm() that the form's onsubmit calls. It then closes the head and
            ' opens the body, so everything written before this point belongs in the head.
            writer.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbTab & vbTab & vbTab & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            ' The script element holds only a single-line JavaScript comment, so it renders
            ' nothing visible.
            writer.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            ' The comparison ignores case. The database name is shown only when it is not SELVOTO
            ' in any letter case.
            If UCase(Application("BD")) <> "SELVOTO" Then
                ' This line writes through Response rather than the render writer. The padding is
                ' twenty-four non-breaking spaces followed by the raw database name.
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            writer.Write("</font>" & vbCrLf)
            ' Index 0 is the message box and index 1 the form, fixed by the order of
            ' AddParsedSubObject calls in __BuildControlTree.
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(1).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1455038773
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Both the async entry points and ProcessRequest hand off to the page's own request
            ' handling, so every path runs the same page lifecycle, ending in the render delegate.
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
