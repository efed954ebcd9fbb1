' Builds and renders a page for viewing and editing a service station's settings, in a class that
' derives from privivan.estacionservicio and fills that base class's control fields. The
' constructor registers the page's file dependencies once per application domain.
' FrameworkInitialize then sets the string resource, builds the control tree and enables request
' validation, in that order. The tree is one form holding hidden inputs, a read-only label panel,
' a hidden edit panel with validators and a hidden grid. Rendering goes through __RenderPagina,
' which loads the session user's permission codes from SQL Server, writes a menu script gated by
' them and then renders the form.
Imports privivan
Imports System.Data.sqlclient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

''' <summary>
''' IRequiresSessionState gives the page read and write access to session state, which
''' __RenderPagina needs for Session("idenvalidar"). IHttpAsyncHandler lets the runtime drive the
''' page through BeginProcessRequest and EndProcessRequest as well as through ProcessRequest.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_configuracion_estacionservicio_estacionservicio_aspx
    Inherits privivan.estacionservicio
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Shared by every instance in the application domain, so only the first construction builds
    ''' the dependency list. Every later construction skips straight to the per-request settings at
    ''' the end of the constructor.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Handed to SetStringResourcePointer in FrameworkInitialize. Every
    ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString call in this class reads its
    ''' text from that resource by offset and length.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Holds the wrapped list returned by GetWrappedFileDependencies. FrameworkInitialize attaches
    ''' it on each request, so a change to any listed file invalidates the compiled page.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs once per request. The virtual path is assigned first because the framework resolves
    ''' app-relative paths for this page from it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/estacionservicio/estacionservicio.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            ' Dim dependencias(6) declares an upper bound of 6, which gives seven slots, indices 0
            ' through 6, one for each file assigned below. Adding a file means raising the bound
            ' as well.
            Dim dependencias(6) As String
            dependencias(0) = "~/gasolinera/configuracion/estacionservicio/estacionservicio.aspx"
            dependencias(1) = "~/comunes/sql.aspx"
            dependencias(2) = "~/comunes/sql.aspx.vb"
            dependencias(3) = "~/gasolinera/configuracion/estacionservicio/estacionservicio.aspx.vb"
            dependencias(4) = "~/comunes/menu_arriba_configuracion.aspx"
            dependencias(5) = "~/comunes/arriba.asp"
            dependencias(6) = "~/comunes/idents.asp"
            ' Only the wrapped form is kept, because that is what AddWrappedFileDependencies takes
            ' later; the plain string array goes out of scope here.
            __fileDependencies = GetWrappedFileDependencies(dependencias)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds. 30,000,000 / 86,400 is about 347 days, so a
        ' long-running request, including a slow permission query during rendering, is in practice
        ' never cut off.
        Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the request on a single-threaded apartment thread, as classic COM
        ' components require. It is set on every construction because it belongs to each page
        ' instance, not to the shared state above.
        AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False stops the framework from binding event handlers by method name, such as
    ''' Page_Load. Any handler this page relies on must therefore be attached explicitly, for
    ''' example through Handles clauses.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each builder in this class follows the same order: create the control, store it in the
    ''' inherited field of the same name so base-class code can reach it, configure it, and return
    ''' it to the caller that inserts it into the tree. This builder creates the hidden input posted
    ''' as idenvalidar. That is the same text as the session key __RenderPagina reads, but the two
    ''' are separate stores.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        idenvalidar = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second hidden input, posted as idenvalidar2. ID and Name are both set, so a server lookup by
    ''' ID and the posted form key use the same string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input posted as adaptador. Like the other hidden inputs, it sits directly under the
    ''' form, so its value comes back in Request.Form on every postback.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input posted as opcion in the form body. It is independent of the opcion query-string
    ''' values that the menu links pass to other pages.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    ''' <summary>
    ''' ApplyStyleSheetSkin runs before any property is set, here and in every builder below. Theme
    ''' skin values are therefore applied first, and the explicit assignments that follow override
    ''' them. The title text is added as a literal child control, not through the Text property.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" Configuracion de Estacion de Servicio"))
        Return ctrl
    End Function

    ''' <summary>
    ''' The three text boxes built here and next have Visible set to False, so none of them produces
    ''' HTML. Server code can still set and read their Text. Columns=1 only matters if one of them
    ''' is later made visible.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As New TextBox()
        CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    ''' <summary>
    ''' Same pattern as CNumUsuario: hidden and one column wide, so only server code can set or read
    ''' its value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNUEVA() As TextBox
        Dim ctrl As New TextBox()
        CNUEVA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNUEVA"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden companion to the ChkDespachoPorZonas check box and the LDespachoPorZonas label.
    ''' Nothing in this tree links the three, so any code that changes one has to keep the others in
    ''' step itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDespachoPorZonas() As TextBox
        Dim ctrl As New TextBox()
        CDespachoPorZonas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDespachoPorZonas"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the header cell after "Usuario:". It is the only label here styled with the Labels CSS
    ''' class instead of bold text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    ''' <summary>
    ''' The bold labels from here through LNumImpAutoServicio form the read-only counterparts of the
    ''' edit controls in PanelModifica. Each is created with empty text and shows a value only once
    ''' its Text is set.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLRazonSocial() As Label
        Dim ctrl As New Label()
        LRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LRazonSocial"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Second value cell of the first read-only row, beside Razon Social. It pairs with CSiglas in
    ''' the edit panel.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLSiglas() As Label
        Dim ctrl As New Label()
        LSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LSiglas"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Address value. From this row on, every caption and value cell in the read-only table is
    ''' given height 26.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLDireccion() As Label
        Dim ctrl As New Label()
        LDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LDireccion"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Shares the address row, in the third and fourth columns of the table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLCiudad() As Label
        Dim ctrl As New Label()
        LCiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LCiudad"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Colonia value, sharing its row with Estado.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLColonia() As Label
        Dim ctrl As New Label()
        LColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LColonia"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Shows the state as plain text, while the edit panel offers the same setting as the CEstado
    ''' drop-down list.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLEstado() As Label
        Dim ctrl As New Label()
        LEstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LEstado"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Postal code value. Its edit counterpart is restricted to exactly five digits.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLCodigoPostal() As Label
        Dim ctrl As New Label()
        LCodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LCodigoPostal"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' RFC value, in the same row as the postal code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLRFC() As Label
        Dim ctrl As New Label()
        LRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LRFC"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Telephone value. Its edit counterpart accepts only digits and hyphens.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLTelefono() As Label
        Dim ctrl As New Label()
        LTelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LTelefono"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Fax value, sharing the telephone row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLFax() As Label
        Dim ctrl As New Label()
        LFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LFax"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' IVA value. The edit panel limits its input to whole numbers from 0 to 100.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLIVA() As Label
        Dim ctrl As New Label()
        LIVA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LIVA"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Client key value, in the IVA row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLClavePemex() As Label
        Dim ctrl As New Label()
        LClavePemex = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LClavePemex"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Station number value. It is visible by default, whereas the edit panel hides both the
    ''' caption and the box for this field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLNumEs() As Label
        Dim ctrl As New Label()
        LNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LNumEs"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' First field after the resource slice at offset 0. Its edit counterpart takes a four-digit
    ''' hhmm time.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLHoraActPresupuestos() As Label
        Dim ctrl As New Label()
        LHoraActPresupuestos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LHoraActPresupuestos"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Retry period value. In this view the caption is plain markup and no unit follows the value;
    ''' the "Minutos" unit appears only in the edit panel.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLPeriodoDeReintentos() As Label
        Dim ctrl As New Label()
        LPeriodoDeReintentos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPeriodoDeReintentos"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Print timeout value. As with the retry period, this panel shows no unit for it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLTimeOutImpresion() As Label
        Dim ctrl As New Label()
        LTimeOutImpresion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LTimeOutImpresion"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Automatic print amount. The literal written after it appends a bold "Pesos".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLMontoImpAutomatica() As Label
        Dim ctrl As New Label()
        LMontoImpAutomatica = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LMontoImpAutomatica"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' File-generation interval. The literal written after it appends a bold "Minutos".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLIntervaloMinutosCoves() As Label
        Dim ctrl As New Label()
        LIntervaloMinutosCoves = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LIntervaloMinutosCoves"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Zone dispatch setting, shown as text. In edit mode it is a check box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLDespachoPorZonas() As Label
        Dim ctrl As New Label()
        LDespachoPorZonas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LDespachoPorZonas"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Manual-sale price mode, shown as text. In edit mode it is a two-option radio list whose
    ''' values are "0" and "1".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLPrecioEnVentasManuales() As Label
        Dim ctrl As New Label()
        LPrecioEnVentasManuales = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPrecioEnVentasManuales"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' First of the network fields. It follows the resource slice that starts at offset 416.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLDirIPCodiServer() As Label
        Dim ctrl As New Label()
        LDirIPCodiServer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LDirIPCodiServer"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Port value, sharing the row with the IP field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLPuertoCodiServer() As Label
        Dim ctrl As New Label()
        LPuertoCodiServer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPuertoCodiServer"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' DHCP server value, at the start of the next network row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLDHCPServer() As Label
        Dim ctrl As New Label()
        LDHCPServer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LDHCPServer"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Subnet mask value, in the DHCP row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLMascaraSubred() As Label
        Dim ctrl As New Label()
        LMascaraSubred = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LMascaraSubred"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Gateway value, in the last network row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLPuertaEnlace() As Label
        Dim ctrl As New Label()
        LPuertaEnlace = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LPuertaEnlace"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Self-service printer value. In edit mode it is a data-bound drop-down list.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLNumImpAutoServicio() As Label
        Dim ctrl As New Label()
        LNumImpAutoServicio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LNumImpAutoServicio"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Read-only view, and the one visible by default. The calls below open table Table3 and pair
    ''' each caption cell with a bold label, two fields per row, ending with the Modificar button.
    ''' AddParsedSubObject order is the HTML order, so moving a label means adjusting the literals
    ''' around it to keep the td and tr tags balanced.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelConsulta() As Panel
        Dim ctrl As New Panel()
        PanelConsulta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelConsulta"
        Dim parser As IParserAccessor = ctrl
        ' StrDup(n, vbTab) only reproduces markup indentation. The tab counts change the
        ' whitespace in the HTML but have no effect on layout.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"" id=""Table3"" align=""center"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Razon Social</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLRazonSocial As Label = __BuildControlLRazonSocial()
        parser.AddParsedSubObject(ctlLRazonSocial)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Nombre Corto</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLSiglas As Label = __BuildControlLSiglas()
        parser.AddParsedSubObject(ctlLSiglas)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Direccion</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLDireccion As Label = __BuildControlLDireccion()
        parser.AddParsedSubObject(ctlLDireccion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Ciudad</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLCiudad As Label = __BuildControlLCiudad()
        parser.AddParsedSubObject(ctlLCiudad)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Colonia</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLColonia As Label = __BuildControlLColonia()
        parser.AddParsedSubObject(ctlLColonia)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Estado</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLEstado As Label = __BuildControlLEstado()
        parser.AddParsedSubObject(ctlLEstado)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Codigo Postal</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLCodigoPostal As Label = __BuildControlLCodigoPostal()
        parser.AddParsedSubObject(ctlLCodigoPostal)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">RFC</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLRFC As Label = __BuildControlLRFC()
        parser.AddParsedSubObject(ctlLRFC)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Telefono</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLTelefono As Label = __BuildControlLTelefono()
        parser.AddParsedSubObject(ctlLTelefono)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Fax</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLFax As Label = __BuildControlLFax()
        parser.AddParsedSubObject(ctlLFax)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">IVA</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLIVA As Label = __BuildControlLIVA()
        parser.AddParsedSubObject(ctlLIVA)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Clave Cliente PEMEX</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLClavePemex As Label = __BuildControlLClavePemex()
        parser.AddParsedSubObject(ctlLClavePemex)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">No. ES</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLNumEs As Label = __BuildControlLNumEs()
        parser.AddParsedSubObject(ctlLNumEs)
        ' Markup between the No. ES value and the budget-hour label is taken from the string
        ' resource: length 416 from offset 0. The slices used across the page run back to back:
        ' 0+416=416, 416+404=820, 820+467=1287, and so on up to 9341+1140=10481. Each one starts
        ' where the previous one ends, so changing one length shifts every later offset.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 416, True))
        Dim ctlLHoraActPresupuestos As Label = __BuildControlLHoraActPresupuestos()
        parser.AddParsedSubObject(ctlLHoraActPresupuestos)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Periodo de reintentos de impresion" & vbCrLf & StrDup(15, vbTab) & "</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLPeriodoDeReintentos As Label = __BuildControlLPeriodoDeReintentos()
        parser.AddParsedSubObject(ctlLPeriodoDeReintentos)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">Tiempo maximo para una impresion&nbsp;" & vbCrLf & StrDup(15, vbTab) & "</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLTimeOutImpresion As Label = __BuildControlLTimeOutImpresion()
        parser.AddParsedSubObject(ctlLTimeOutImpresion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Monto Imp Automatica</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLMontoImpAutomatica As Label = __BuildControlLMontoImpAutomatica()
        parser.AddParsedSubObject(ctlLMontoImpAutomatica)
        ' The unit text is plain markup after the label, so the amount displays as the label text
        ' followed by a bold "Pesos".
        parser.AddParsedSubObject(New LiteralControl("&nbsp;<strong>Pesos</strong></td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">Intervalo para Generacion de Archivos COVES</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLIntervaloMinutosCoves As Label = __BuildControlLIntervaloMinutosCoves()
        parser.AddParsedSubObject(ctlLIntervaloMinutosCoves)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;<strong>Minutos</strong></td>" & vbCrLf & StrDup(15, vbTab) & "<td>Despacho por Zonas</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLDespachoPorZonas As Label = __BuildControlLDespachoPorZonas()
        parser.AddParsedSubObject(ctlLDespachoPorZonas)
        ' Two empty cells pad this row so that the price-mode caption and value fall in the third
        ' and fourth columns.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26""></td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26""><strong></strong></td>" & vbCrLf & StrDup(15, vbTab) & "<td>En Ventas Manuales Usar</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLPrecioEnVentasManuales As Label = __BuildControlLPrecioEnVentasManuales()
        parser.AddParsedSubObject(ctlLPrecioEnVentasManuales)
        ' Second slice, offset 416 and length 404, ending at 820. It separates the price-mode
        ' label from the first network field.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(416, 404, True))
        Dim ctlLDirIPCodiServer As Label = __BuildControlLDirIPCodiServer()
        parser.AddParsedSubObject(ctlLDirIPCodiServer)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Puerto Codi Server</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLPuertoCodiServer As Label = __BuildControlLPuertoCodiServer()
        parser.AddParsedSubObject(ctlLPuertoCodiServer)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">DHCP Server</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLDHCPServer As Label = __BuildControlLDHCPServer()
        parser.AddParsedSubObject(ctlLDHCPServer)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Mascara Subred</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLMascaraSubred As Label = __BuildControlLMascaraSubred()
        parser.AddParsedSubObject(ctlLMascaraSubred)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">Puerta Enlace</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLPuertaEnlace As Label = __BuildControlLPuertaEnlace()
        parser.AddParsedSubObject(ctlLPuertaEnlace)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Impresora AutoServicio</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlLNumImpAutoServicio As Label = __BuildControlLNumImpAutoServicio()
        parser.AddParsedSubObject(ctlLNumImpAutoServicio)
        ' Third slice, offset 820 and length 467, ending at 1287, where the edit panel's first
        ' slice begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(820, 467, True))
        ' The Modificar button is added without a local variable. It is still reachable through
        ' the inherited BtnModificar field that its builder assigns.
        parser.AddParsedSubObject(__BuildControlBtnModificar())
        Return ctrl
    End Function

    ''' <summary>
    ''' MaxLength is rendered as the browser's maxlength attribute and caps what a user can type (60
    ''' characters here), while Columns only sets the display width. The TextBox itself does not
    ''' shorten longer posted values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCRazonSocial() As TextBox
        Dim ctrl As New TextBox()
        CRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CRazonSocial"
        ctrl.Columns = 40
        ctrl.MaxLength = 60
        Return ctrl
    End Function

    ''' <summary>
    ''' RequiredFieldValidator fails when the trimmed value equals InitialValue, which defaults to
    ''' empty. Both blank and whitespace-only input therefore fail. The only error text shown is an
    ''' asterisk next to the box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRazonSocial() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VRazonSocial"
        ctrl.ControlToValidate = "CRazonSocial"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' RegularExpressionValidator requires the whole value to match, not just a substring. It
    ''' passes empty input, which is why each regex validator is paired with a
    ''' RequiredFieldValidator. This character class admits letters, including the listed accented
    ''' vowels and ñ, plus digits, underscore, dot, hyphen, #, whitespace and a literal '['. For
    ''' example, 'Servicio Norte S.A.' passes, while 'Norte &amp; Sur' fails on the '&amp;'.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRERazonSocial() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RERazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RERazonSocial"
        ctrl.ControlToValidate = "CRazonSocial"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Short-name box. No Columns value is set, so it keeps the default width, and input stops at
    ''' 15 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCSiglas() As TextBox
        Dim ctrl As New TextBox()
        CSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CSiglas"
        ctrl.MaxLength = 15
        Return ctrl
    End Function

    ''' <summary>
    ''' Blank or whitespace-only short names fail here before the format check matters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVSiglas() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VSiglas"
        ctrl.ControlToValidate = "CSiglas"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same character class as RERazonSocial: 'ES-04' passes, while 'ES/04' fails on the slash.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRESiglas() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RESiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RESiglas"
        ctrl.ControlToValidate = "CSiglas"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Address box, 40 columns wide and limited to 50 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDireccion() As TextBox
        Dim ctrl As New TextBox()
        CDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDireccion"
        ctrl.Columns = 40
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    ''' <summary>
    ''' Requires a non-blank address. The asterisk appears right after the box because the validator
    ''' is added immediately after it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVDireccion() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VDireccion"
        ctrl.ControlToValidate = "CDireccion"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same class as the other text fields: 'Av. Juárez #12' passes, while 'Calle 5, Centro' fails
    ''' on the comma.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREDireccion() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REDireccion"
        ctrl.ControlToValidate = "CDireccion"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' City box limited to 20 characters, with the default width.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCiudad() As TextBox
        Dim ctrl As New TextBox()
        CCiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCiudad"
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the city, paired with RECiudad below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVCiudad() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VCiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCiudad"
        ctrl.ControlToValidate = "CCiudad"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same class again: 'San José' passes, while 'Cd. Obregón, Son.' fails on the comma.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRECiudad() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RECiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RECiudad"
        ctrl.ControlToValidate = "CCiudad"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Colonia box, 40 columns wide and limited to 40 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCColonia() As TextBox
        Dim ctrl As New TextBox()
        CColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CColonia"
        ctrl.Columns = 40
        ctrl.MaxLength = 40
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for Colonia.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVColonia() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VColonia"
        ctrl.ControlToValidate = "CColonia"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same class as the other text fields, so hyphens and '#' are allowed but commas and slashes
    ''' are not.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREColonia() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REColonia"
        ctrl.ControlToValidate = "CColonia"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Built with no items. Until items are added, the list renders empty, its selected value is
    ''' empty, and VEstado fails on every submit.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCEstado() As DropDownList
        Dim ctrl As New DropDownList()
        CEstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CEstado"
        Return ctrl
    End Function

    ''' <summary>
    ''' For a DropDownList the value checked is the selected item's Value. An item whose Value is
    ''' empty therefore counts as no choice, whatever text it displays.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVEstado() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VEstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VEstado"
        ctrl.ControlToValidate = "CEstado"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' MaxLength 5 matches the five-digit rule in RECodigoPostal, so the browser stops extra digits
    ''' before validation sees them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCodigoPostal() As TextBox
        Dim ctrl As New TextBox()
        CCodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCodigoPostal"
        ctrl.Columns = 30
        ctrl.MaxLength = 5
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the postal code. An empty value would otherwise pass RECodigoPostal,
    ''' which skips empty input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVCodigoPostal() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VCodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCodigoPostal"
        ctrl.ControlToValidate = "CCodigoPostal"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' '\d{5}' must cover the entire value: '06600' passes, '6600' fails with only four digits, and
    ''' '0660A' fails on the letter.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRECodigoPostal() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RECodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RECodigoPostal"
        ctrl.ControlToValidate = "CCodigoPostal"
        ctrl.ErrorMessage = "5 Numeros"
        ctrl.ValidationExpression = "\d{5}"
        Return ctrl
    End Function

    ''' <summary>
    ''' RFC box limited to 18 characters, with the default width.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCRFC() As TextBox
        Dim ctrl As New TextBox()
        CRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CRFC"
        ctrl.MaxLength = 18
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the RFC.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRFC() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VRFC"
        ctrl.ControlToValidate = "CRFC"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' \w* accepts only letters, digits and underscore: 'ABC010203XY1' passes, while 'ABC-010203'
    ''' fails on the hyphen.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRERFC() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RERFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RERFC"
        ctrl.ControlToValidate = "CRFC"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "\w*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Telephone box, 30 columns wide and limited to 15 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCTelefono() As TextBox
        Dim ctrl As New TextBox()
        CTelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTelefono"
        ctrl.Columns = 30
        ctrl.MaxLength = 15
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the telephone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVTelefono() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VTelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VTelefono"
        ctrl.ControlToValidate = "CTelefono"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' '[-\d]*' allows digits and hyphens in any arrangement: '55-1234-5678' passes, while '(55)
    ''' 1234 5678' fails on the parentheses and spaces.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRETelefono() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RETelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RETelefono"
        ctrl.ControlToValidate = "CTelefono"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[-\d]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fax box, limited to 15 characters like the telephone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCFax() As TextBox
        Dim ctrl As New TextBox()
        CFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CFax"
        ctrl.MaxLength = 15
        Return ctrl
    End Function

    ''' <summary>
    ''' Makes a fax number mandatory, with the same asterisk marker as the other fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVFax() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFax"
        ctrl.ControlToValidate = "CFax"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same digits-and-hyphens rule as RETelefono.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREFax() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REFax"
        ctrl.ControlToValidate = "CFax"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "[-\d]*"
        Return ctrl
    End Function

    ''' <summary>
    ''' IVA box. It allows 35 characters, but REIVA accepts only whole numbers from 0 to 100, so
    ''' anything else fails validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCIVA() As TextBox
        Dim ctrl As New TextBox()
        CIVA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CIVA"
        ctrl.Columns = 30
        ctrl.MaxLength = 35
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for IVA. It is needed because REIVA passes empty input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVIVA() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VIVA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VIVA"
        ctrl.ControlToValidate = "CIVA"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' With Type Integer, the text is converted before comparing it against the bounds, and the
    ''' bounds are inclusive. For example, '0', '16' and '100' pass, '16.5' fails as not an integer,
    ''' and '101' fails as out of range.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREIVA() As RangeValidator
        Dim ctrl As New RangeValidator()
        REIVA = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REIVA"
        ctrl.ControlToValidate = "CIVA"
        ctrl.ErrorMessage = "0-100%"
        ctrl.Type = ValidationDataType.Integer
        ctrl.MaximumValue = "100"
        ctrl.MinimumValue = "0"
        Return ctrl
    End Function

    ''' <summary>
    ''' Client key box limited to 10 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCClavePemex() As TextBox
        Dim ctrl As New TextBox()
        CClavePemex = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CClavePemex"
        ctrl.MaxLength = 10
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the client key. Its generic ID is what server code must use to refer to
    ''' it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        Requiredfieldvalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Requiredfieldvalidator1"
        ctrl.ControlToValidate = "CClavePemex"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' '\d*' combined with the 10-character cap allows up to ten digits: '0123456789' passes, while
    ''' '12A' fails on the letter.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRegularexpressionvalidator1() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        Regularexpressionvalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Regularexpressionvalidator1"
        ctrl.ControlToValidate = "CClavePemex"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "\d*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Caption for the station-number box. Both start with Visible set to False, so the No. ES row
    ''' of the edit panel is blank until server code shows them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLabelNumEs() As Label
        Dim ctrl As New Label()
        LabelNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LabelNumEs"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("No. ES"))
        Return ctrl
    End Function

    ''' <summary>
    ''' The DESIGNTIMEDRAGDROP attribute goes into the Attributes collection and is written out as
    ''' an ordinary HTML attribute whenever the box renders. It has no server-side effect.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumEs() As TextBox
        Dim ctrl As New TextBox()
        CNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumEs"
        ctrl.Visible = False
        ctrl.Columns = 30
        CType(ctrl, IAttributeAccessor).SetAttribute("DESIGNTIMEDRAGDROP", "857")
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check aimed at the hidden CNumEs. The validator itself is visible, and it is still
    ''' found by ID because the hidden box remains in the tree.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVNumEs() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VNumEs"
        ctrl.ControlToValidate = "CNumEs"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Digits only for the station number, for example '12' passes and '12B' fails.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRENumEs() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RENumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RENumEs"
        ctrl.ControlToValidate = "CNumEs"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "\d*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Kept one column wide. MaxLength 4 matches the four-character hhmm format that
    ''' REHoraDeEjecucion checks.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCHoraActPresupuestos() As TextBox
        Dim ctrl As New TextBox()
        CHoraActPresupuestos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CHoraActPresupuestos"
        ctrl.Columns = 1
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the budget update time.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVHoraDeEjecucion() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VHoraDeEjecucion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VHoraDeEjecucion"
        ctrl.ControlToValidate = "CHoraActPresupuestos"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' The first group allows hours 00–23 and the second allows minutes 00–59, and the whole value
    ''' must match. So '0930' and '2359' pass, '2400' and '0960' fail, and '930' fails because the
    ''' hour needs two digits.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREHoraDeEjecucion() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REHoraDeEjecucion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REHoraDeEjecucion"
        ctrl.ControlToValidate = "CHoraActPresupuestos"
        ctrl.ErrorMessage = "hhmm"
        ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
        Return ctrl
    End Function

    ''' <summary>
    ''' Right alignment is set through a raw style attribute. MaxLength 4 combined with
    ''' REPeriodoDeReintentos' '\d*' limits the value to 0 through 9999.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPeriodoDeReintentos() As TextBox
        Dim ctrl As New TextBox()
        CPeriodoDeReintentos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPeriodoDeReintentos"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 1
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    ''' <summary>
    ''' Read-only box used only as a "Minutos" unit caption beside the retry period. The server
    ''' ignores posted changes to a read-only TextBox, so its text stays as set here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTextbox2() As TextBox
        Dim ctrl As New TextBox()
        Textbox2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Textbox2"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 5
        ctrl.MaxLength = 4
        ctrl.ReadOnly = True
        ctrl.Text = "Minutos"
        Return ctrl
    End Function

    ''' <summary>
    ''' Both validators on this field show only an asterisk, so the user sees the same marker for an
    ''' empty value and for a non-numeric one.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVPeriodoDeReintentos() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VPeriodoDeReintentos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VPeriodoDeReintentos"
        ctrl.ControlToValidate = "CPeriodoDeReintentos"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Digits only: '15' passes, while '1.5' and '15m' fail.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREPeriodoDeReintentos() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REPeriodoDeReintentos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REPeriodoDeReintentos"
        ctrl.ControlToValidate = "CPeriodoDeReintentos"
        ctrl.ErrorMessage = "*"
        ctrl.ValidationExpression = "\d*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Print timeout box, right-aligned and limited to four characters, so 0 through 9999 after the
    ''' digit check.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCTimeOutImpresion() As TextBox
        Dim ctrl As New TextBox()
        CTimeOutImpresion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTimeOutImpresion"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 1
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    ''' <summary>
    ''' Unit caption "Segundos". The timeout is entered in seconds, while the retry period in the
    ''' cell beside it is in minutes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTextbox1() As TextBox
        Dim ctrl As New TextBox()
        Textbox1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Textbox1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 5
        ctrl.MaxLength = 4
        ctrl.ReadOnly = True
        ctrl.Text = "Segundos"
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the print timeout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVTimeOutImpresion() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VTimeOutImpresion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VTimeOutImpresion"
        ctrl.ControlToValidate = "CTimeOutImpresion"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Digits only: '30' passes, while '3.5' fails on the dot.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRETimeOutImpresion() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        RETimeOutImpresion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RETimeOutImpresion"
        ctrl.ControlToValidate = "CTimeOutImpresion"
        ctrl.ErrorMessage = "*"
        ctrl.ValidationExpression = "\d*"
        Return ctrl
    End Function

    ''' <summary>
    ''' No validator on this page targets CMontoImpAutomatica, so its text arrives as typed, up to
    ''' 15 characters. Whatever reads it has to cope with non-numeric input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCMontoImpAutomatica() As TextBox
        Dim ctrl As New TextBox()
        CMontoImpAutomatica = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CMontoImpAutomatica"
        ctrl.Columns = 1
        ctrl.MaxLength = 15
        Return ctrl
    End Function

    ''' <summary>
    ''' Read-only unit caption "Pesos" beside the amount box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTextbox5() As TextBox
        Dim ctrl As New TextBox()
        Textbox5 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Textbox5"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 5
        ctrl.MaxLength = 4
        ctrl.ReadOnly = True
        ctrl.Text = "Pesos"
        Return ctrl
    End Function

    ''' <summary>
    ''' Interval box for file generation, right-aligned and limited to four characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCIntervaloMinutosCoves() As TextBox
        Dim ctrl As New TextBox()
        CIntervaloMinutosCoves = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CIntervaloMinutosCoves"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 1
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    ''' <summary>
    ''' Read-only unit caption "Minutos" for the interval.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTextbox4() As TextBox
        Dim ctrl As New TextBox()
        Textbox4 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Textbox4"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 5
        ctrl.MaxLength = 4
        ctrl.ReadOnly = True
        ctrl.Text = "Minutos"
        Return ctrl
    End Function

    ''' <summary>
    ''' Non-blank check for the interval.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVIntervaloMinutosCoves() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VIntervaloMinutosCoves = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VIntervaloMinutosCoves"
        ctrl.ControlToValidate = "CIntervaloMinutosCoves"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Digits only, so with the four-character cap the interval is 0 through 9999 minutes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREIntervaloMinutosCoves() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REIntervaloMinutosCoves = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REIntervaloMinutosCoves"
        ctrl.ControlToValidate = "CIntervaloMinutosCoves"
        ctrl.ErrorMessage = "*"
        ctrl.ValidationExpression = "\d*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Check box for zone-restricted dispatch, placed in a colSpan=2 cell of the edit table. Its
    ''' Text renders as the box's own caption.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlChkDespachoPorZonas() As CheckBox
        Dim ctrl As New CheckBox()
        ChkDespachoPorZonas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ChkDespachoPorZonas"
        ctrl.Text = "Restringido por Zonas"
        Return ctrl
    End Function

    ''' <summary>
    ''' Value "0" is marked Selected, so a form whose radio list is never touched posts back normal
    ''' pricing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlItemPrecioNormal() As ListItem
        Dim ctrl As New ListItem()
        ctrl.Value = "0"
        ctrl.Selected = True
        ctrl.Text = "Precio Normal"
        Return ctrl
    End Function

    ''' <summary>
    ''' Value "1" selects invoice pricing, so code reading SelectedValue gets either "0" or "1".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlItemPrecioFacturacion() As ListItem
        Dim ctrl As New ListItem()
        ctrl.Value = "1"
        ctrl.Text = "Precio Facturacion"
        Return ctrl
    End Function

    ''' <summary>
    ''' Insertion order sets display order: Precio Normal first, then Precio Facturacion.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlItemsPrecioEnVentasManuales(ByVal items As ListItemCollection)
        Dim itemPrecioNormal As ListItem = __BuildControlItemPrecioNormal()
        items.Add(itemPrecioNormal)
        Dim itemPrecioFacturacion As ListItem = __BuildControlItemPrecioFacturacion()
        items.Add(itemPrecioFacturacion)
    End Sub

    ''' <summary>
    ''' The two items are added only after the ID and CSS class are set. The list reports the first
    ''' item marked Selected as its selection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRadioPrecioEnVentasManuales() As RadioButtonList
        Dim ctrl As New RadioButtonList()
        RadioPrecioEnVentasManuales = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadioPrecioEnVentasManuales"
        ctrl.CssClass = "Labels"
        __BuildControlItemsPrecioEnVentasManuales(ctrl.Items)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDirIPCodiServer() As TextBox
        Dim ctrl As New TextBox()
        CDirIPCodiServer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDirIPCodiServer"
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    ''' <summary>
    ''' Port box capped at four characters, for example '8080', with no digit check.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPuertoCodiServer() As TextBox
        Dim ctrl As New TextBox()
        CPuertoCodiServer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPuertoCodiServer"
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    ''' <summary>
    ''' DHCP server box with the same 20-character cap as the IP field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDHCPServer() As TextBox
        Dim ctrl As New TextBox()
        CDHCPServer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDHCPServer"
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    ''' <summary>
    ''' Subnet mask box, also 20 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCMascaraSubred() As TextBox
        Dim ctrl As New TextBox()
        CMascaraSubred = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CMascaraSubred"
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    ''' <summary>
    ''' Gateway box, also 20 characters.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCPuertaEnlace() As TextBox
        Dim ctrl As New TextBox()
        CPuertaEnlace = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPuertaEnlace"
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    ''' <summary>
    ''' When bound, each data row's NumImpresora becomes an item's Value and its Descripcion becomes
    ''' the item's text. This builder sets only the field names; the list stays empty until a data
    ''' source is bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumImpAutoServicio() As DropDownList
        Dim ctrl As New DropDownList()
        CNumImpAutoServicio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumImpAutoServicio"
        ctrl.DataValueField = "NumImpresora"
        ctrl.DataTextField = "Descripcion"
        Return ctrl
    End Function

    ''' <summary>
    ''' Submit button of the edit panel. Because it sits inside PanelModifica, it is on the page
    ''' only while that panel is visible, and clicking it runs the page validators first.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnGuardar() As Button
        Dim ctrl As New Button()
        BtnGuardar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnGuardar"
        ctrl.Text = "Guardar"
        Return ctrl
    End Function

    ''' <summary>
    ''' Ends the read-only panel. It disappears whenever PanelConsulta is hidden, because a hidden
    ''' parent renders none of its children.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnModificar() As Button
        Dim ctrl As New Button()
        BtnModificar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnModificar"
        ctrl.Text = "Modificar"
        Return ctrl
    End Function

    ''' <summary>
    ''' Edit view, hidden by default. For most fields, one cell holds the text box, then its
    ''' RequiredFieldValidator, then a format validator, so error markers appear right after the
    ''' box. This panel's table ID, T1, differs from the read-only panel's Table3, so both tables
    ''' can share the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelModifica() As Panel
        Dim ctrl As New Panel()
        PanelModifica = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelModifica"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Razon Social</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCRazonSocial As TextBox = __BuildControlCRazonSocial()
        parser.AddParsedSubObject(ctlCRazonSocial)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVRazonSocial As RequiredFieldValidator = __BuildControlVRazonSocial()
        parser.AddParsedSubObject(ctlVRazonSocial)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRERazonSocial As RegularExpressionValidator = __BuildControlRERazonSocial()
        parser.AddParsedSubObject(ctlRERazonSocial)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Nombre Corto</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCSiglas As TextBox = __BuildControlCSiglas()
        parser.AddParsedSubObject(ctlCSiglas)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVSiglas As RequiredFieldValidator = __BuildControlVSiglas()
        parser.AddParsedSubObject(ctlVSiglas)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRESiglas As RegularExpressionValidator = __BuildControlRESiglas()
        parser.AddParsedSubObject(ctlRESiglas)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Direccion</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCDireccion As TextBox = __BuildControlCDireccion()
        parser.AddParsedSubObject(ctlCDireccion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVDireccion As RequiredFieldValidator = __BuildControlVDireccion()
        parser.AddParsedSubObject(ctlVDireccion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlREDireccion As RegularExpressionValidator = __BuildControlREDireccion()
        parser.AddParsedSubObject(ctlREDireccion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Ciudad</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCCiudad As TextBox = __BuildControlCCiudad()
        parser.AddParsedSubObject(ctlCCiudad)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVCiudad As RequiredFieldValidator = __BuildControlVCiudad()
        parser.AddParsedSubObject(ctlVCiudad)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRECiudad As RegularExpressionValidator = __BuildControlRECiudad()
        parser.AddParsedSubObject(ctlRECiudad)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Colonia</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCColonia As TextBox = __BuildControlCColonia()
        parser.AddParsedSubObject(ctlCColonia)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVColonia As RequiredFieldValidator = __BuildControlVColonia()
        parser.AddParsedSubObject(ctlVColonia)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlREColonia As RegularExpressionValidator = __BuildControlREColonia()
        parser.AddParsedSubObject(ctlREColonia)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Estado</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCEstado As DropDownList = __BuildControlCEstado()
        parser.AddParsedSubObject(ctlCEstado)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVEstado As RequiredFieldValidator = __BuildControlVEstado()
        parser.AddParsedSubObject(ctlVEstado)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Codigo Postal</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCCodigoPostal As TextBox = __BuildControlCCodigoPostal()
        parser.AddParsedSubObject(ctlCCodigoPostal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVCodigoPostal As RequiredFieldValidator = __BuildControlVCodigoPostal()
        parser.AddParsedSubObject(ctlVCodigoPostal)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRECodigoPostal As RegularExpressionValidator = __BuildControlRECodigoPostal()
        parser.AddParsedSubObject(ctlRECodigoPostal)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">RFC</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCRFC As TextBox = __BuildControlCRFC()
        parser.AddParsedSubObject(ctlCRFC)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVRFC As RequiredFieldValidator = __BuildControlVRFC()
        parser.AddParsedSubObject(ctlVRFC)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRERFC As RegularExpressionValidator = __BuildControlRERFC()
        parser.AddParsedSubObject(ctlRERFC)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Telefono</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCTelefono As TextBox = __BuildControlCTelefono()
        parser.AddParsedSubObject(ctlCTelefono)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVTelefono As RequiredFieldValidator = __BuildControlVTelefono()
        parser.AddParsedSubObject(ctlVTelefono)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRETelefono As RegularExpressionValidator = __BuildControlRETelefono()
        parser.AddParsedSubObject(ctlRETelefono)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Fax</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCFax As TextBox = __BuildControlCFax()
        parser.AddParsedSubObject(ctlCFax)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVFax As RequiredFieldValidator = __BuildControlVFax()
        parser.AddParsedSubObject(ctlVFax)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlREFax As RegularExpressionValidator = __BuildControlREFax()
        parser.AddParsedSubObject(ctlREFax)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">IVA</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCIVA As TextBox = __BuildControlCIVA()
        parser.AddParsedSubObject(ctlCIVA)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVIVA As RequiredFieldValidator = __BuildControlVIVA()
        parser.AddParsedSubObject(ctlVIVA)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlREIVA As RangeValidator = __BuildControlREIVA()
        parser.AddParsedSubObject(ctlREIVA)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">Clave Cliente PEMEX</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCClavePemex As TextBox = __BuildControlCClavePemex()
        parser.AddParsedSubObject(ctlCClavePemex)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRequiredfieldvalidator1 As RequiredFieldValidator = __BuildControlRequiredfieldvalidator1()
        parser.AddParsedSubObject(ctlRequiredfieldvalidator1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRegularexpressionvalidator1 As RegularExpressionValidator = __BuildControlRegularexpressionvalidator1()
        parser.AddParsedSubObject(ctlRegularexpressionvalidator1)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlLabelNumEs As Label = __BuildControlLabelNumEs()
        parser.AddParsedSubObject(ctlLabelNumEs)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(13, vbTab)))
        Dim ctlCNumEs As TextBox = __BuildControlCNumEs()
        parser.AddParsedSubObject(ctlCNumEs)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlVNumEs As RequiredFieldValidator = __BuildControlVNumEs()
        parser.AddParsedSubObject(ctlVNumEs)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        Dim ctlRENumEs As RegularExpressionValidator = __BuildControlRENumEs()
        parser.AddParsedSubObject(ctlRENumEs)
        ' Fourth slice, offset 1287 and length 428, ending at 1715. It bridges the station-number
        ' row and the budget-time field.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1287, 428, True))
        Dim ctlCHoraActPresupuestos As TextBox = __BuildControlCHoraActPresupuestos()
        parser.AddParsedSubObject(ctlCHoraActPresupuestos)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlVHoraDeEjecucion As RequiredFieldValidator = __BuildControlVHoraDeEjecucion()
        parser.AddParsedSubObject(ctlVHoraDeEjecucion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlREHoraDeEjecucion As RegularExpressionValidator = __BuildControlREHoraDeEjecucion()
        parser.AddParsedSubObject(ctlREHoraDeEjecucion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Periodo de reintentos de impresion</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCPeriodoDeReintentos As TextBox = __BuildControlCPeriodoDeReintentos()
        parser.AddParsedSubObject(ctlCPeriodoDeReintentos)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlTextbox2 As TextBox = __BuildControlTextbox2()
        parser.AddParsedSubObject(ctlTextbox2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlVPeriodoDeReintentos As RequiredFieldValidator = __BuildControlVPeriodoDeReintentos()
        parser.AddParsedSubObject(ctlVPeriodoDeReintentos)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlREPeriodoDeReintentos As RegularExpressionValidator = __BuildControlREPeriodoDeReintentos()
        parser.AddParsedSubObject(ctlREPeriodoDeReintentos)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">Tiempo maximo para una impresion</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCTimeOutImpresion As TextBox = __BuildControlCTimeOutImpresion()
        parser.AddParsedSubObject(ctlCTimeOutImpresion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlTextbox1 As TextBox = __BuildControlTextbox1()
        parser.AddParsedSubObject(ctlTextbox1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlVTimeOutImpresion As RequiredFieldValidator = __BuildControlVTimeOutImpresion()
        parser.AddParsedSubObject(ctlVTimeOutImpresion)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlRETimeOutImpresion As RegularExpressionValidator = __BuildControlRETimeOutImpresion()
        parser.AddParsedSubObject(ctlRETimeOutImpresion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Monto Imp Automatica</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCMontoImpAutomatica As TextBox = __BuildControlCMontoImpAutomatica()
        parser.AddParsedSubObject(ctlCMontoImpAutomatica)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlTextbox5 As TextBox = __BuildControlTextbox5()
        parser.AddParsedSubObject(ctlTextbox5)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">Intervalo para Generacion de Archivos COVES</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCIntervaloMinutosCoves As TextBox = __BuildControlCIntervaloMinutosCoves()
        parser.AddParsedSubObject(ctlCIntervaloMinutosCoves)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlTextbox4 As TextBox = __BuildControlTextbox4()
        parser.AddParsedSubObject(ctlTextbox4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlVIntervaloMinutosCoves As RequiredFieldValidator = __BuildControlVIntervaloMinutosCoves()
        parser.AddParsedSubObject(ctlVIntervaloMinutosCoves)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
        Dim ctlREIntervaloMinutosCoves As RegularExpressionValidator = __BuildControlREIntervaloMinutosCoves()
        parser.AddParsedSubObject(ctlREIntervaloMinutosCoves)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlChkDespachoPorZonas As CheckBox = __BuildControlChkDespachoPorZonas()
        parser.AddParsedSubObject(ctlChkDespachoPorZonas)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26""></td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26""></td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">En Ventas Manuales Usar</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlRadioPrecioEnVentasManuales As RadioButtonList = __BuildControlRadioPrecioEnVentasManuales()
        parser.AddParsedSubObject(ctlRadioPrecioEnVentasManuales)
        ' Fifth slice, offset 1715 and length 404, ending at 2119. It sits between the price-mode
        ' radio list and the IP box, matching the place of the 404-long slice in the read-only
        ' panel.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1715, 404, True))
        Dim ctlCDirIPCodiServer As TextBox = __BuildControlCDirIPCodiServer()
        parser.AddParsedSubObject(ctlCDirIPCodiServer)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Puerto Codi Server</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCPuertoCodiServer As TextBox = __BuildControlCPuertoCodiServer()
        parser.AddParsedSubObject(ctlCPuertoCodiServer)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">DHCP Server</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCDHCPServer As TextBox = __BuildControlCDHCPServer()
        parser.AddParsedSubObject(ctlCDHCPServer)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Mascara Subred</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCMascaraSubred As TextBox = __BuildControlCMascaraSubred()
        parser.AddParsedSubObject(ctlCMascaraSubred)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">Puerta Enlace</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""26"">" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCPuertaEnlace As TextBox = __BuildControlCPuertaEnlace()
        parser.AddParsedSubObject(ctlCPuertaEnlace)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td>Impresora AutoServicio</td>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
        Dim ctlCNumImpAutoServicio As DropDownList = __BuildControlCNumImpAutoServicio()
        parser.AddParsedSubObject(ctlCNumImpAutoServicio)
        ' Sixth slice, offset 2119 and length 301. Since 2119+301=2420, it ends exactly where the
        ' form's own slice begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2119, 301, True))
        Dim ctlBtnGuardar As Button = __BuildControlBtnGuardar()
        parser.AddParsedSubObject(ctlBtnGuardar)
        ' Salir is a plain HTML input, not a server control. Clicking it navigates to the
        ' configuration menu page without a postback and runs no validators.
        parser.AddParsedSubObject(New LiteralControl("&nbsp; <input id=""BtnAtras"" onclick=""location='/privivan/selvoto_configuracion.aspx'"" type=""button"" value=""Salir"" name=""BtnSalir""></td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab)))
        Return ctrl
    End Function

    ''' <summary>
    ''' A BoundColumn copies the named field from each data row into a cell. No HeaderText is set,
    ''' so the header cell stays empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlColumnaNumCorteTurno() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.DataField = "NumCorteTurno"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second grid column, filled from NumDespachador.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlColumnaNumDespachador() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.DataField = "NumDespachador"
        Return ctrl
    End Function

    ''' <summary>
    ''' Column order follows insertion order: turn-cut number first, then dispatcher number.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlColumnasDatosCortes(ByVal columnas As DataGridColumnCollection)
        Dim columnaNumCorteTurno As BoundColumn = __BuildControlColumnaNumCorteTurno()
        columnas.Add(columnaNumCorteTurno)
        Dim columnaNumDespachador As BoundColumn = __BuildControlColumnaNumDespachador()
        columnas.Add(columnaNumDespachador)
    End Sub

    ''' <summary>
    ''' Hidden by default. AutoGenerateColumns is False, so when data is bound the grid shows only
    ''' the two columns added here, whatever other fields the source holds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDatosCortes() As DataGrid
        Dim ctrl As New DataGrid()
        DatosCortes = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosCortes"
        ctrl.Visible = False
        ctrl.AutoGenerateColumns = False
        __BuildControlColumnasDatosCortes(ctrl.Columns)
        Return ctrl
    End Function

    ''' <summary>
    ''' The form's onsubmit calls subm(), which __RenderPagina writes out as an empty function, so
    ''' submission is never blocked by it. Child order is: four hidden inputs, a resource slice at
    ''' offset 2420 with length 1003, the title table, the three hidden text boxes, the user label,
    ''' both panels, and the hidden grid after the closing table tags.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        Dim ctlidenvalidar As HtmlInputHidden = __BuildControlidenvalidar()
        parser.AddParsedSubObject(ctlidenvalidar)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim ctlidenvalidar2 As HtmlInputHidden = __BuildControlidenvalidar2()
        parser.AddParsedSubObject(ctlidenvalidar2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim ctladaptador As HtmlInputHidden = __BuildControladaptador()
        parser.AddParsedSubObject(ctladaptador)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim ctlopcion As HtmlInputHidden = __BuildControlopcion()
        parser.AddParsedSubObject(ctlopcion)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2420, 1003, True))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" id=""Table1"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
        Dim ctlTitulo As Label = __BuildControlTitulo()
        parser.AddParsedSubObject(ctlTitulo)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>"))
        Dim ctlCNumUsuario As TextBox = __BuildControlCNumUsuario()
        parser.AddParsedSubObject(ctlCNumUsuario)
        Dim ctlCNUEVA As TextBox = __BuildControlCNUEVA()
        parser.AddParsedSubObject(ctlCNUEVA)
        Dim ctlCDespachoPorZonas As TextBox = __BuildControlCDespachoPorZonas()
        parser.AddParsedSubObject(ctlCDespachoPorZonas)
        ' The header row carries a hard-coded dark-blue background and a 20% wide cell for the
        ' user label.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" id=""Table2"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
        Dim ctlLUsuario As Label = __BuildControlLUsuario()
        parser.AddParsedSubObject(ctlLUsuario)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">"))
        ' Both panels share one colSpan=2 cell. With PanelModifica hidden at first, only the
        ' read-only table shows there initially.
        Dim ctlPanelConsulta As Panel = __BuildControlPanelConsulta()
        parser.AddParsedSubObject(ctlPanelConsulta)
        Dim ctlPanelModifica As Panel = __BuildControlPanelModifica()
        parser.AddParsedSubObject(ctlPanelModifica)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(3, vbTab)))
        Dim ctlDatosCortes As DataGrid = __BuildControlDatosCortes()
        parser.AddParsedSubObject(ctlDatosCortes)
        Return ctrl
    End Function

    ''' <summary>
    ''' InitializeCulture runs first, so culture settings are in place before any control is
    ''' created. The form becomes the page's only parsed child, which lets __RenderPagina render it
    ''' as container.Controls(0). The render delegate replaces the default rendering of the page's
    ''' children.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal pagina As gasolinera_configuracion_estacionservicio_estacionservicio_aspx)
        InitializeCulture()
        Dim ctlforma As HtmlForm = __BuildControlforma()
        Dim parser As IParserAccessor = pagina
        parser.AddParsedSubObject(ctlforma)
        pagina.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderPagina))
    End Sub

    ''' <summary>
    ''' Render delegate: writes the page head, menu script and header markup by hand, then renders
    ''' the form. The permission query runs here on every request, postbacks included, so any menu
    ''' change in the database shows on the next render.
    ''' </summary>
    Private Sub __RenderPagina(ByVal writer As HtmlTextWriter, ByVal container As Control)
        ' First slice written here: offset 3423, length 431. Since 2420+1003=3423, it continues
        ' straight after the form's slice in the resource.
        Me.WriteUTF8ResourceString(writer, 3423, 431, True)
        ' A missing session entry gives Nothing. The parameter below replaces that with an empty
        ' string, so the query still runs instead of failing on a null parameter value.
        Dim identificador As String = CStr(Session("idenvalidar"))
        Dim conexion As SqlConnection = Nothing
        Dim comando As New SqlCommand()
        Dim lector As SqlDataReader = Nothing
        ' The connection string is read from application state under the key "Conexion" on every
        ' render.
        Dim cadenaConexion As String = CStr(Application("Conexion"))
        Dim consulta As String = ""
        Dim cadena As String = ""
        Dim opcion12 As Boolean = False
        Dim opcion95 As Boolean = False
        Dim bandera As Boolean = False
        Dim opcion111 As Boolean = False
        Dim opcion112 As Boolean = False
        Dim opcion113 As Boolean = False
        Dim opcion114 As Boolean = False
        Dim opcion91 As Boolean = False
        Dim opcion107 As Boolean = False
        Dim opcion57 As Boolean = False
        Dim opcion59 As Boolean = False
        Dim opcion61 As Boolean = False
        Dim opcion63 As Boolean = False
        Dim opcion137 As Boolean = False
        Dim opcion130 As Boolean = False
        Dim opcion131 As Boolean = False
        Dim opcion69 As Boolean = False
        conexion = New SqlConnection(cadenaConexion)
        Try
        conexion.Open()
        comando.Connection = conexion
        ' The left outer join returns one row per option granted to the user with this
        ' identificador. A user with no granted options gives a single row whose opcion is NULL,
        ' and an unknown identifier gives no rows, which leaves every flag False.
        consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        comando.CommandText = consulta
        ' The identifier goes in as a query parameter, not as concatenated text, so its characters
        ' are passed as data and cannot change the SQL.
        comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = comando.ExecuteReader()
        While lector.Read()
            ' Skips the NULL-opcion row that the outer join produces for a user with no entries in
            ' TOpcionesAut.
            If IsDBNull(lector("opcion")) Then Continue While
            ' Each row's code is compared with the listed values. Unlisted codes are ignored, and
            ' a repeated code just sets its flag again, so row order and duplicates do not matter.
            ' For example, rows 91, 113 and 500 set opcion91 and opcion113 and ignore 500.
            Select Case lector("opcion")
                Case "12"
                    opcion12 = True
                Case "69"
                    opcion69 = True
                Case "95"
                    opcion95 = True
                Case "91"
                    opcion91 = True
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
                Case "137"
                    opcion137 = True
                Case "130"
                    opcion130 = True
                Case "131"
                    opcion131 = True
                Case "107"
                    opcion107 = True
            End Select
        End While
        Finally
            ' Finally closes the reader before the connection, even when Open or the query throws.
            ' In that case the exception leaves the render with only the first slice written.
            If lector IsNot Nothing Then lector.Close()
            conexion.Close()
        End Try
        ' Slice 3854, length 2017 (3423+431=3854). It is written only after the query completes,
        ' so a failed query leaves it out entirely.
        Me.WriteUTF8ResourceString(writer, 3854, 2017, True)
        ' Loads the menu script library and opens an inline script in which each aI(...) call adds
        ' one menu entry. Entries appear in the order they are written.
        writer.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
        ' Code 91 gates two top-level entries, Configuracion here and Facturacion below, and also
        ' the resource block at offset 9020 further down.
        If opcion91 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
        End If
        ' Code 63 alone adds the Reportes entry.
        If opcion63 Then
            writer.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        End If
        ' This top-level entry is written for every user, with no permission check.
        writer.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
        If opcion91 Then
            writer.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
        End If
        ' Code 137 adds the Vales entry, the last of the top-level group.
        If opcion137 Then
            writer.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
        End If
        ' Slice 5871, length 1846 (3854+2017=5871). It sits between the top-level entries and the
        ' first permission-gated submenu items.
        Me.WriteUTF8ResourceString(writer, 5871, 1846, True)
        ' Code 113 gates two entries, Alta here and Modificacion below. Baja and Consulta link to
        ' the same listing page with opcion=111 or opcion=114 in the query string.
        If opcion113 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
        End If
        If opcion111 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
        End If
        If opcion114 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
        End If
        If opcion113 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
        End If
        ' Usuarios Remotos appears when any one of 113, 111 or 114 is granted. For example, a user
        ' holding only 114 gets Consulta and Usuarios Remotos.
        If opcion113 Or opcion111 Or opcion114 Then
            writer.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
        End If
        ' Slice 7717, length 736 (5871+1846=7717), written unconditionally between the two groups
        ' of gated entries.
        Me.WriteUTF8ResourceString(writer, 7717, 736, True)
        ' Code 95 adds the department-transfer entry.
        If opcion95 Then
            writer.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
        End If
        ' Code 12 adds the company-import entry.
        If opcion12 Then
            writer.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
        End If
        ' With code 112, a whole resource block (offset 8453, length 567) is written instead of a
        ' single aI line; 7717+736=8453.
        If opcion112 Then
            Me.WriteUTF8ResourceString(writer, 8453, 567, True)
        End If
        ' 9020 equals 8453+567. Offsets stay contiguous even when either block is skipped, because
        ' they index the resource, not the output.
        If opcion91 Then
            Me.WriteUTF8ResourceString(writer, 9020, 321, True)
        End If
        ' Code 107 adds two billing entries in a single write.
        If opcion107 Then
            writer.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
        End If
        ' Closes the inline menu script opened right after the library include.
        writer.Write(vbCrLf & "</script>")
        ' Slice 9341, length 1140, ending at 10481, the highest offset used. It is the only slice
        ' written with False as the last argument.
        Me.WriteUTF8ResourceString(writer, 9341, 1140, False)
        ' subm() is written with an empty body, so the form's onsubmit does nothing and the
        ' submission goes ahead. This same write closes the head and opens the body.
        writer.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
        ' The Div1 markup follows // inside a script block, so the browser reads it as a script
        ' comment and displays nothing from it.
        writer.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        ' UCase makes the comparison case-insensitive. A database named selvoto or Selvoto shows
        ' nothing here; any other name is printed in large type under the header.
        If UCase(Application("BD")) <> "SELVOTO" Then
            ' Response.Write goes straight to the response instead of through writer. This text
            ' lands at this point only while writer writes to that same output.
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        ' Closes the font tag opened before the database-name check, whether or not a name was
        ' printed.
        writer.Write("</font>" & vbCrLf)
        writer.Write("<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
        ' Controls(0) is the form added in __BuildControlTree. It is rendered once, after all the
        ' hand-written markup, so the form follows the header in the HTML.
        container.Controls(0).RenderControl(writer)
        ' Closes the body and html elements, ending the page.
        writer.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Order matters here. The resource pointer must be set before __BuildControlTree, whose
    ''' builders read slices from it. The shared dependencies are then attached for this request,
    ''' and request validation is switched on last.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        ' ValidateInput marks Form, QueryString and Cookies for checking when they are read.
        ' Reading a posted value that contains markup such as '<script' then throws
        ' HttpRequestValidationException instead of returning the value.
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' The framework mixes this value into view-state validation. Changing it makes postbacks that
    ''' carry view state rendered with the old value fail validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1808477662
    End Function

    ''' <summary>
    ''' The runtime calls this pair instead of ProcessRequest when it treats the page as an
    ''' asynchronous handler. Both delegate to the base page's async pipeline, so the same
    ''' lifecycle, including __RenderPagina, runs either way.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    ''' <summary>
    ''' Completes the request started by BeginProcessRequest. The IAsyncResult passed in must be the
    ''' one that call returned.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        AsyncPageEndProcessRequest(ar)
    End Sub

    ''' <summary>
    ''' Synchronous entry point that passes straight to the base class, adding nothing of its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
