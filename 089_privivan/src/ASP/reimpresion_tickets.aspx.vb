' Builds and renders the ticket reprint page. The constructor records the page path and its file
' dependencies once; FrameworkInitialize then assembles the control tree through the builder
' functions, and render delegates write the layout markup around the controls by their child
' positions. The form holds hidden inputs, invisible text boxes that keep values across postbacks,
' a search panel with date and hour validation, filter buttons and two grids, plus two panels that
' start hidden and each have a search box and a selection grid. Every builder assigns a field
' declared in the inherited page, which is how other code reaches the controls. While rendering
' the head, __RenderPage runs five queries to read the user's option codes and site settings,
' keeps three settings in session state, and writes a JavaScript menu whose entries depend on
' those codes.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Page class for the ticket reprint screen. IRequiresSessionState gives it read and write session
''' access, which __RenderPage needs because it reads the user key from Session and stores settings
''' there. IHttpAsyncHandler lets the request run through the asynchronous page pipeline.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_operacion_reimpresion_tickets_reimpresion_tickets_aspx
    Inherits privivan.reimpresion_tickets
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Set by the first constructor call so the dependency list is built once per application
    ''' domain; every later instance reuses the shared fields below.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Passed to SetStringResourcePointer in FrameworkInitialize; the WriteUTF8ResourceString and
    ''' CreateResourceBasedLiteralControl calls read their offset and length slices through it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the dependency paths, attached to each page instance by
    ''' AddWrappedFileDependencies in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' The path set here must match the first dependency entry below, which names the same page
        ' markup.
        Me.AppRelativeVirtualPath = "~/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            ' New String(4) creates five slots (indexes 0 to 4), one for each path assigned next;
            ' adding a dependency means raising this bound as well.
            Dim dependencies() As String = New String(4) {}
            dependencies(0) = "~/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx"
            dependencies(1) = "~/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx.vb"
            dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(3) = "~/comunes/arriba.asp"
            dependencies(4) = "~/comunes/idents.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is counted in seconds, so this very large value lets a request run a long
        ' time before the server stops it.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the request on a single-threaded apartment thread, the mode classic
        ' COM components expect; it is set in the constructor so it is in place before request
        ' processing starts.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of handlers by method name such as Page_Load, so
    ''' page events reach only handlers attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim ctrl As BunnyBear.msgBox = New BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ' ApplyStyleSheetSkin runs before the properties that follow are assigned, so values set
        ' in each builder override anything the theme skin supplies; the other builders keep the
        ' same order.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        ' Hidden input posted with the form under the name idenvalidar. ID and Name are kept
        ' identical so the posted key and the control match. The same name is the session key that
        ' __RenderPage reads to find the user.
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.idenvalidar = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        ' Second hidden input in the same pattern as idenvalidar; as an HtmlInputHidden its value
        ' is posted back with every submit of the form.
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        ' Hidden input named adaptador; like the other hidden inputs it is placed at the top of
        ' the form before the layout table.
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        ' Hidden input named opcion, the last of the four hidden inputs added before the form's
        ' resource literal.
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        ' Title label whose text comes from a parsed literal child rather than from the Text
        ' property; the leading spaces are part of the rendered title.
        Dim ctrl As Label = New Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("  ReImpresion de Tickets"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumEs() As TextBox
        ' Invisible text box. With Visible False it is never rendered and never posts a value, so
        ' its Text survives postbacks only through view state, which makes it a server-side holder
        ' for a value between requests.
        Dim ctrl As TextBox = New TextBox()
        Me.CNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumEs"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumMov() As TextBox
        ' Same invisible holder pattern as CNumEs; this builder and the five after it (through
        ' CReImpresionLimitada) differ only in the field they assign.
        Dim ctrl As TextBox = New TextBox()
        Me.CNumMov = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumMov"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumDespachador() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CNumDespachador = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumDespachador"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumPosCarga() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CNumPosCarga = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumPosCarga"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCLadoGasolinera() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CLadoGasolinera = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CLadoGasolinera"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCReImpresionLimitada() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CReImpresionLimitada = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CReImpresionLimitada"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        ' Label in the search panel's header row, written after the 'Usuario:' text; it is child 0
        ' of PanelBusqueda.
        Dim ctrl As Label = New Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLLado() As Label
        ' Bold label that starts empty and is child 1 of PanelBusqueda, rendered first in the
        ' right-aligned top cell of the inner table.
        Dim ctrl As Label = New Label()
        Me.LLado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Font.Bold = True
        ctrl.ID = "LLado"
        ctrl.Text = ""
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLMensaje() As Label
        ' Bold red label for messages, child 2 of PanelBusqueda, rendered between two resource
        ' slices in the same top cell.
        Dim ctrl As Label = New Label()
        Me.LMensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LMensaje"
        ctrl.Font.Bold = True
        ctrl.ForeColor = System.Drawing.Color.Red
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCFechaInicial() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.CFechaInicial = ctrl
        ctrl.ID = "CFechaInicial"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ctrl.Size = 10
        ctrl.Name = "CFechaInicial"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCHoraInicial() As TextBox
        ' Start hour box, child 4 of PanelBusqueda. MaxLength 4 limits typed input to four
        ' characters, the hhmm form REHoraInicial expects, for example 0930.
        Dim ctrl As TextBox = New TextBox()
        Me.CHoraInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CHoraInicial"
        ctrl.Columns = 1
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVFechaInicial() As RequiredFieldValidator
        ' Required check on the start date. It is needed because the CompareValidator below treats
        ' an empty value as valid.
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VFechaInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFechaInicial"
        ctrl.ControlToValidate = "CFechaInicial"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREFechaInicial() As CompareValidator
        ' Accepts only values that convert to a date in the page culture and fall after the
        ' comparison date. With a day-first culture, 15-03-2010 passes, 31-12-2002 fails the
        ' comparison, and abc fails the type check; an empty box is left to VFechaInicial.
        Dim ctrl As CompareValidator = New CompareValidator()
        Me.REFechaInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REFechaInicial"
        ctrl.ControlToValidate = "CFechaInicial"
        ctrl.ErrorMessage = "dd-mm-aa"
        ctrl.Type = ValidationDataType.Date
        ctrl.ValueToCompare = "01-01-2003"
        ctrl.Operator = ValidationCompareOperator.GreaterThan
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVHoraInicial() As RequiredFieldValidator
        ' Required check on the start hour; REHoraInicial lets an empty box through, so this
        ' validator is what rejects it.
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VHoraInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VHoraInicial"
        ctrl.ControlToValidate = "CHoraInicial"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREHoraInicial() As RegularExpressionValidator
        Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
        Me.REHoraInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REHoraInicial"
        ctrl.ControlToValidate = "CHoraInicial"
        ctrl.ErrorMessage = "hhmm"
        ' The pattern must match the whole value: two hour digits from 00 to 23, then two minute
        ' digits from 00 to 59. For example 0930 and 2359 pass, 2400 and 0960 fail, and 930 fails
        ' for having only three digits.
        ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnMediaHora() As Button
        Dim ctrl As Button = New Button()
        Me.BtnMediaHora = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnMediaHora"
        ctrl.Width = New Unit(150, UnitType.Pixel)
        ctrl.Text = "Ultima Media Hora"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtn5Minutos() As Button
        Dim ctrl As Button = New Button()
        Me.Btn5Minutos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Btn5Minutos"
        ctrl.Width = New Unit(150, UnitType.Pixel)
        ctrl.Text = "Ultimos 5 Minutos"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCFechaFinal() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.CFechaFinal = ctrl
        ctrl.ID = "CFechaFinal"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ctrl.Size = 10
        ctrl.Name = "CFechaFinal"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCHoraFinal() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CHoraFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CHoraFinal"
        ctrl.Columns = 1
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVFechaFinal() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VFechaFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFechaFinal"
        ctrl.ControlToValidate = "CFechaFinal"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREFechaFinal() As CompareValidator
        Dim ctrl As CompareValidator = New CompareValidator()
        Me.REFechaFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REFechaFinal"
        ctrl.ControlToValidate = "CFechaFinal"
        ctrl.ErrorMessage = "dd-mm-aa"
        ctrl.Type = ValidationDataType.Date
        ctrl.ValueToCompare = "01-01-2003"
        ctrl.Operator = ValidationCompareOperator.GreaterThan
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVHoraFinal() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.VHoraFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VHoraFinal"
        ctrl.ControlToValidate = "CHoraFinal"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlREHoraFinal() As RegularExpressionValidator
        Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
        Me.REHoraFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REHoraFinal"
        ctrl.ControlToValidate = "CHoraFinal"
        ctrl.ErrorMessage = "hhmm"
        ' Same hhmm rule as the start hour: 1830 passes, 1860 and 2500 fail.
        ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlChkMismaImpresora() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.ChkMismaImpresora = ctrl
        ctrl.ID = "ChkMismaImpresora"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',1);")
        ctrl.Checked = True
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "ChkMismaImpresora"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCImpresora() As RadioButtonList
        Dim ctrl As RadioButtonList = New RadioButtonList()
        Me.CImpresora = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CImpresora"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnTodas() As Button
        Dim ctrl As Button = New Button()
        Me.BtnTodas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnTodas"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Todas"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnDespachador() As Button
        Dim ctrl As Button = New Button()
        Me.BtnDespachador = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnDespachador"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Por Despachador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnPosicionCarga() As Button
        Dim ctrl As Button = New Button()
        Me.BtnPosicionCarga = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnPosicionCarga"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Por Posicion de Carga"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnVentasContado() As Button
        Dim ctrl As Button = New Button()
        Me.BtnVentasContado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnVentasContado"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Solo Ventas de Contado"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnErroresImp() As Button
        Dim ctrl As Button = New Button()
        Me.BtnErroresImp = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnErroresImp"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Solo Errores de Impresion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnVentasEmpresas() As Button
        Dim ctrl As Button = New Button()
        Me.BtnVentasEmpresas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnVentasEmpresas"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Solo Ventas a Empresas"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnVentasManuales() As Button
        Dim ctrl As Button = New Button()
        Me.BtnVentasManuales = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnVentasManuales"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Solo Ventas Manuales"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnSoloPuntoVenta() As Button
        Dim ctrl As Button = New Button()
        Me.BtnSoloPuntoVenta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnSoloPuntoVenta"
        ctrl.Width = New Unit(200, UnitType.Pixel)
        ctrl.Text = "Solo Punto Venta"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLFiltro() As Label
        Dim ctrl As Label = New Label()
        Me.LFiltro = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LFiltro"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsItemStyle(ByVal __ctrl As TableItemStyle)
        ' Wrap False keeps each ticket row's cells on one line instead of breaking long values.
        __ctrl.Wrap = False
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColImp() As ButtonColumn
        Dim col As ButtonColumn = New ButtonColumn()
        col.Text = "Imp"
        col.CommandName = "Delete"
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColNumMovItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColNumMov() As BoundColumn
        ' NumMov is bound to cell 1 of each ticket row and centered.
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "NumMov"
        col.HeaderText = "NumMov"
        Me.__BuildControlTicketsColNumMovItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColPosItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColPos() As BoundColumn
        ' PosCarga is bound to cell 2 under the short header Pos.
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "PosCarga"
        col.HeaderText = "Pos"
        Me.__BuildControlTicketsColPosItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColVolumenItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColVolumen() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Volumen"
        col.HeaderText = "Volumen"
        ' {0:n} formats the number with group separators and two decimals in the current culture,
        ' for example 1234.5 shows as 1,234.50 under en-US.
        col.DataFormatString = "{0:n}"
        Me.__BuildControlTicketsColVolumenItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColMontoItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColMonto() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Monto"
        col.HeaderText = "Monto"
        ' {0:c} uses the current culture's currency format, for example 85.5 shows as $85.50 under
        ' en-US; the same format is used for Monto in the print queue grid.
        col.DataFormatString = "{0:c}"
        Me.__BuildControlTicketsColMontoItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColEdoImpItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColEdoImp() As BoundColumn
        ' EdoImp is bound to cell 5 under the header Edo Imp.
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "EdoImp"
        col.HeaderText = "Edo Imp"
        Me.__BuildControlTicketsColEdoImpItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColDespItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColDesp() As BoundColumn
        ' Despachador is bound to cell 6 under the header Desp.
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Despachador"
        col.HeaderText = "Desp"
        Me.__BuildControlTicketsColDespItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColEmpresaItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColEmpresa() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Empresa"
        col.HeaderText = "Empresa"
        Me.__BuildControlTicketsColEmpresaItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColConductorItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColConductor() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Conductor"
        col.HeaderText = "Conductor"
        Me.__BuildControlTicketsColConductorItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColVehiculoItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColVehiculo() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Vehiculo"
        col.HeaderText = "Vehiculo"
        Me.__BuildControlTicketsColVehiculoItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColFechaItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColFecha() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Fecha"
        col.HeaderText = "Fecha"
        Me.__BuildControlTicketsColFechaItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColNumImpresora() As BoundColumn
        ' Hidden column: its cell is still created and filled when the grid binds, so server code
        ' can read NumImpresora from cell 11 of a row even though the cell is not rendered.
        Dim col As BoundColumn = New BoundColumn()
        col.Visible = False
        col.DataField = "NumImpresora"
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTicketsColProducto() As BoundColumn
        ' Second hidden column, holding Producto in cell 12 under the same rule as NumImpresora.
        Dim col As BoundColumn = New BoundColumn()
        col.Visible = False
        col.DataField = "Producto"
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsColumns(ByVal __ctrl As DataGridColumnCollection)
        Dim colImp As ButtonColumn = Me.__BuildControlTicketsColImp()
        __ctrl.Add(colImp)
        Dim colNumMov As BoundColumn = Me.__BuildControlTicketsColNumMov()
        __ctrl.Add(colNumMov)
        Dim colPos As BoundColumn = Me.__BuildControlTicketsColPos()
        __ctrl.Add(colPos)
        Dim colVolumen As BoundColumn = Me.__BuildControlTicketsColVolumen()
        __ctrl.Add(colVolumen)
        Dim colMonto As BoundColumn = Me.__BuildControlTicketsColMonto()
        __ctrl.Add(colMonto)
        Dim colEdoImp As BoundColumn = Me.__BuildControlTicketsColEdoImp()
        __ctrl.Add(colEdoImp)
        Dim colDesp As BoundColumn = Me.__BuildControlTicketsColDesp()
        __ctrl.Add(colDesp)
        Dim colEmpresa As BoundColumn = Me.__BuildControlTicketsColEmpresa()
        __ctrl.Add(colEmpresa)
        Dim colConductor As BoundColumn = Me.__BuildControlTicketsColConductor()
        __ctrl.Add(colConductor)
        Dim colVehiculo As BoundColumn = Me.__BuildControlTicketsColVehiculo()
        __ctrl.Add(colVehiculo)
        Dim colFecha As BoundColumn = Me.__BuildControlTicketsColFecha()
        __ctrl.Add(colFecha)
        Dim colNumImpresora As BoundColumn = Me.__BuildControlTicketsColNumImpresora()
        __ctrl.Add(colNumImpresora)
        Dim colProducto As BoundColumn = Me.__BuildControlTicketsColProducto()
        __ctrl.Add(colProducto)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTicketsPagerStyle(ByVal __ctrl As DataGridPagerStyle)
        ' NumericPages shows page numbers instead of previous and next links in the pager row.
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDatosTickets() As DataGrid
        Dim ctrl As DataGrid = New DataGrid()
        Me.DatosTickets = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosTickets"
        ctrl.Width = New Unit(95, UnitType.Percentage)
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.AllowPaging = True
        ctrl.AutoGenerateColumns = False
        ctrl.ShowFooter = True
        Me.__BuildControlTicketsItemStyle(ctrl.ItemStyle)
        Me.__BuildControlTicketsHeaderStyle(ctrl.HeaderStyle)
        Me.__BuildControlTicketsColumns(ctrl.Columns)
        Me.__BuildControlTicketsPagerStyle(ctrl.PagerStyle)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Wrap = False
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaColNumEsItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlColaColNumEs() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "NumEs"
        col.HeaderText = "NumEs"
        Me.__BuildControlColaColNumEsItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaColNumMovItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlColaColNumMov() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "NumMov"
        col.HeaderText = "NumMov"
        Me.__BuildControlColaColNumMovItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaColImpresoraItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlColaColImpresora() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "NumImpresora"
        col.HeaderText = "Impresora"
        Me.__BuildControlColaColImpresoraItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaColMontoItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlColaColMonto() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Monto"
        col.HeaderText = "Monto"
        col.DataFormatString = "{0:c}"
        Me.__BuildControlColaColMontoItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlColaColumns(ByVal __ctrl As DataGridColumnCollection)
        Dim colNumEs As BoundColumn = Me.__BuildControlColaColNumEs()
        __ctrl.Add(colNumEs)
        Dim colNumMov As BoundColumn = Me.__BuildControlColaColNumMov()
        __ctrl.Add(colNumMov)
        Dim colImpresora As BoundColumn = Me.__BuildControlColaColImpresora()
        __ctrl.Add(colImpresora)
        Dim colMonto As BoundColumn = Me.__BuildControlColaColMonto()
        __ctrl.Add(colMonto)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlColaImpresion() As DataGrid
        Dim ctrl As DataGrid = New DataGrid()
        Me.ColaImpresion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ColaImpresion"
        ctrl.Width = New Unit(95, UnitType.Percentage)
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.AllowPaging = True
        ctrl.AutoGenerateColumns = False
        ctrl.ShowFooter = True
        ctrl.AllowCustomPaging = True
        Me.__BuildControlColaItemStyle(ctrl.ItemStyle)
        Me.__BuildControlColaHeaderStyle(ctrl.HeaderStyle)
        Me.__BuildControlColaColumns(ctrl.Columns)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanelBusqueda() As Panel
        Dim ctrl As Panel = New Panel()
        Me.PanelBusqueda = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelBusqueda"
        Dim lUsuarioCtrl As Label = Me.__BuildControlLUsuario()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(lUsuarioCtrl)
        Dim lLadoCtrl As Label = Me.__BuildControlLLado()
        parser.AddParsedSubObject(lLadoCtrl)
        Dim lMensajeCtrl As Label = Me.__BuildControlLMensaje()
        parser.AddParsedSubObject(lMensajeCtrl)
        Dim cFechaInicialCtrl As HtmlInputText = Me.__BuildControlCFechaInicial()
        parser.AddParsedSubObject(cFechaInicialCtrl)
        Dim cHoraInicialCtrl As TextBox = Me.__BuildControlCHoraInicial()
        parser.AddParsedSubObject(cHoraInicialCtrl)
        Dim vFechaInicialCtrl As RequiredFieldValidator = Me.__BuildControlVFechaInicial()
        parser.AddParsedSubObject(vFechaInicialCtrl)
        Dim reFechaInicialCtrl As CompareValidator = Me.__BuildControlREFechaInicial()
        parser.AddParsedSubObject(reFechaInicialCtrl)
        Dim vHoraInicialCtrl As RequiredFieldValidator = Me.__BuildControlVHoraInicial()
        parser.AddParsedSubObject(vHoraInicialCtrl)
        Dim reHoraInicialCtrl As RegularExpressionValidator = Me.__BuildControlREHoraInicial()
        parser.AddParsedSubObject(reHoraInicialCtrl)
        Dim btnMediaHoraCtrl As Button = Me.__BuildControlBtnMediaHora()
        parser.AddParsedSubObject(btnMediaHoraCtrl)
        Dim btn5MinutosCtrl As Button = Me.__BuildControlBtn5Minutos()
        parser.AddParsedSubObject(btn5MinutosCtrl)
        Dim cFechaFinalCtrl As HtmlInputText = Me.__BuildControlCFechaFinal()
        parser.AddParsedSubObject(cFechaFinalCtrl)
        Dim cHoraFinalCtrl As TextBox = Me.__BuildControlCHoraFinal()
        parser.AddParsedSubObject(cHoraFinalCtrl)
        Dim vFechaFinalCtrl As RequiredFieldValidator = Me.__BuildControlVFechaFinal()
        parser.AddParsedSubObject(vFechaFinalCtrl)
        Dim reFechaFinalCtrl As CompareValidator = Me.__BuildControlREFechaFinal()
        parser.AddParsedSubObject(reFechaFinalCtrl)
        Dim vHoraFinalCtrl As RequiredFieldValidator = Me.__BuildControlVHoraFinal()
        parser.AddParsedSubObject(vHoraFinalCtrl)
        Dim reHoraFinalCtrl As RegularExpressionValidator = Me.__BuildControlREHoraFinal()
        parser.AddParsedSubObject(reHoraFinalCtrl)
        Dim chkMismaImpresoraCtrl As HtmlInputCheckBox = Me.__BuildControlChkMismaImpresora()
        parser.AddParsedSubObject(chkMismaImpresoraCtrl)
        Dim cImpresoraCtrl As RadioButtonList = Me.__BuildControlCImpresora()
        parser.AddParsedSubObject(cImpresoraCtrl)
        Dim btnTodasCtrl As Button = Me.__BuildControlBtnTodas()
        parser.AddParsedSubObject(btnTodasCtrl)
        Dim btnDespachadorCtrl As Button = Me.__BuildControlBtnDespachador()
        parser.AddParsedSubObject(btnDespachadorCtrl)
        Dim btnPosicionCargaCtrl As Button = Me.__BuildControlBtnPosicionCarga()
        parser.AddParsedSubObject(btnPosicionCargaCtrl)
        Dim btnVentasContadoCtrl As Button = Me.__BuildControlBtnVentasContado()
        parser.AddParsedSubObject(btnVentasContadoCtrl)
        Dim btnErroresImpCtrl As Button = Me.__BuildControlBtnErroresImp()
        parser.AddParsedSubObject(btnErroresImpCtrl)
        Dim btnVentasEmpresasCtrl As Button = Me.__BuildControlBtnVentasEmpresas()
        parser.AddParsedSubObject(btnVentasEmpresasCtrl)
        Dim btnVentasManualesCtrl As Button = Me.__BuildControlBtnVentasManuales()
        parser.AddParsedSubObject(btnVentasManualesCtrl)
        Dim btnSoloPuntoVentaCtrl As Button = Me.__BuildControlBtnSoloPuntoVenta()
        parser.AddParsedSubObject(btnSoloPuntoVentaCtrl)
        Dim lFiltroCtrl As Label = Me.__BuildControlLFiltro()
        parser.AddParsedSubObject(lFiltroCtrl)
        Dim datosTicketsCtrl As DataGrid = Me.__BuildControlDatosTickets()
        parser.AddParsedSubObject(datosTicketsCtrl)
        Dim colaImpresionCtrl As DataGrid = Me.__BuildControlColaImpresion()
        parser.AddParsedSubObject(colaImpresionCtrl)
        ' The render delegate replaces the panel's default child rendering, so the panel's layout
        ' markup is written by __RenderPanelBusqueda instead of being held in literal children.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderPanelBusqueda))
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the search panel layout: table markup and string resource slices interleaved with
    ''' Controls(0) to Controls(29) in increasing order. Each WriteUTF8ResourceString call takes an
    ''' offset and a length, and the slices follow one another, for example 0 + 370 = 370 starts the
    ''' second slice and 370 + 365 = 735 the third.
    ''' </summary>
    Private Sub __RenderPanelBusqueda(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(9, vbTab) & "<td>Busqueda de Notas</td>" & vbCrLf & StrDup(9, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(10, vbTab))
        ' Controls(0) is LUsuario, placed in the header cell after the 'Usuario:' text.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"" align=""center"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td align=""right"" height=""10"" colSpan=""4"">" & vbCrLf & Space(52))
        ' Controls(1) to Controls(4) are LLado, LMensaje, CFechaInicial and CHoraInicial,
        ' separated by two resource slices and a non-breaking space.
        parameterContainer.Controls(1).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 0, 370, True)
        parameterContainer.Controls(2).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 370, 365, True)
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""24"">" & vbCrLf & StrDup(13, vbTab))
        ' Controls(5) to Controls(8) are the four start date and start hour validators, written
        ' together in one cell so their messages appear beside the inputs.
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""24"">" & vbCrLf & StrDup(13, vbTab))
        ' Controls(9) and Controls(10) are the two shortcut buttons, side by side in one cell.
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""24""><strong>" & vbCrLf & Space(52) & "<font color=""#000099"">Fecha Final</font></strong></td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""24"">" & vbCrLf & StrDup(13, vbTab))
        ' Controls(11) to Controls(16) repeat the start row's layout for the end date, end hour
        ' and their four validators.
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(12, vbTab) & "<td height=""24"">" & vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(13, vbTab))
        parameterContainer.Controls(16).RenderControl(__w)
        ' Slice at 735 with length 548 follows 370 + 365 = 735 and closes the date rows before the
        ' printer table.
        Me.WriteUTF8ResourceString(__w, 735, 548, True)
        __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab) & "<table id=""T1"">" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab))
        ' Controls(17) is the same-printer checkbox, written first in table T1.
        parameterContainer.Controls(17).RenderControl(__w)
        ' The hidden PrimeraVez input is written in the same cell as the checkbox, so every submit
        ' of this form posts it and its presence marks a postback of this page.
        __w.Write("La " & vbCrLf & StrDup(16, vbTab) & "misma de la Venta <input value=""1"" type=""hidden"" name=""PrimeraVez""></td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr class=""Oculto"" style=""display:")
        ' The printer row shows only when the checkbox was not posted and PrimeraVez was. First
        ' visit: PrimeraVez is absent, so none. Postback with the box unchecked: ChkMismaImpresora
        ' absent and PrimeraVez 1, so inline. Postback with the box checked: ChkMismaImpresora
        ' posted, so none.
        If Me.Request("ChkMismaImpresora") = "" And Me.Request("PrimeraVez") <> "" Then
            Me.Response.Write("inline")
        Else
            Me.Response.Write("none")
        End If
        __w.Write(""">" & vbCrLf & StrDup(15, vbTab) & "<td vAlign=""top"">&nbsp;&nbsp;" & vbCrLf & StrDup(16, vbTab))
        ' Controls(18) is the printer list inside the row whose display value was just chosen.
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "</table>" & vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(12, vbTab) & "<td></td>" & vbCrLf & StrDup(12, vbTab) & "<td vAlign=""top"" colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(13, vbTab) & "<table>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab))
        ' Controls(19) to Controls(26) are the eight filter buttons, written two per table row
        ' with a non-breaking space between them.
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(20).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(21).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(22).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(23).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(24).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "</tr>" & vbCrLf & StrDup(14, vbTab) & "<tr>" & vbCrLf & StrDup(15, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(25).RenderControl(__w)
        __w.Write("&nbsp;" & vbCrLf & StrDup(16, vbTab))
        parameterContainer.Controls(26).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 1283, 512, True)
        ' Controls(27) is LFiltro, written after the slice at 1283 (735 + 548) and before the
        ' grids.
        parameterContainer.Controls(27).RenderControl(__w)
        __w.Write("</strong></td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""4"" align=""middle"">" & vbCrLf & StrDup(13, vbTab))
        ' Controls(28) is the ticket grid and Controls(29) the print queue grid, separated by the
        ' slice at 1795 (1283 + 512); the closing markup ends the panel's tables.
        parameterContainer.Controls(28).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 1795, 327, True)
        parameterContainer.Controls(29).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlCBusqueda2() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CBusqueda2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CBusqueda2"
        ' Columns 60 sets the display width, while MaxLength 30 limits typed input to 30
        ' characters.
        ctrl.Columns = 60
        ctrl.MaxLength = 30
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnLeer() As Button
        ' Button placed right after CBusqueda2 in the despachador panel.
        Dim ctrl As Button = New Button()
        Me.BtnLeer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnLeer"
        ctrl.Text = "Leer"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnBuscarDespachador() As Button
        Dim ctrl As Button = New Button()
        Me.BtnBuscarDespachador = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnBuscarDespachador"
        ctrl.Text = "Buscar Despachador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColNumDesp() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.Visible = False
        col.DataField = "NumDesp"
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColEstadoOper() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.Visible = False
        col.DataField = "EstadoOper"
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColSobreNombreHeaderStyle(ByVal __ctrl As TableItemStyle)
        ' Header widths of the visible columns add up to 10 + 55 + 10 + 10 = 85 percent of the
        ' grid.
        __ctrl.Width = New Unit(10, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColSobreNombreItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColSobreNombre() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "SobreNombre"
        col.HeaderText = "Nombre Corto"
        Me.__BuildControlDespColSobreNombreHeaderStyle(col.HeaderStyle)
        Me.__BuildControlDespColSobreNombreItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColNombreHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(55, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColNombreItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColNombre() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Nombre"
        col.HeaderText = "Nombre"
        Me.__BuildControlDespColNombreHeaderStyle(col.HeaderStyle)
        Me.__BuildControlDespColNombreItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColCreditoMaxHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColCreditoMaxItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColCreditoMax() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "CreditoMax"
        col.HeaderText = "Disponible"
        ' CreditoMax is shown under the header Disponible in currency format and right aligned,
        ' for example 1500 shows as $1,500.00 under en-US.
        col.DataFormatString = "{0:c}"
        Me.__BuildControlDespColCreditoMaxHeaderStyle(col.HeaderStyle)
        Me.__BuildControlDespColCreditoMaxItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColElegirHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColElegirItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColElegir() As ButtonColumn
        Dim col As ButtonColumn = New ButtonColumn()
        col.Text = "Elegir"
        col.ButtonType = ButtonColumnType.PushButton
        col.HeaderText = "Aceptar"
        col.CommandName = "Edit"
        Me.__BuildControlDespColElegirHeaderStyle(col.HeaderStyle)
        Me.__BuildControlDespColElegirItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDespColIdentificador() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.Visible = False
        col.DataField = "Identificador"
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespColumns(ByVal __ctrl As DataGridColumnCollection)
        Dim colNumDesp As BoundColumn = Me.__BuildControlDespColNumDesp()
        __ctrl.Add(colNumDesp)
        Dim colEstadoOper As BoundColumn = Me.__BuildControlDespColEstadoOper()
        __ctrl.Add(colEstadoOper)
        Dim colSobreNombre As BoundColumn = Me.__BuildControlDespColSobreNombre()
        __ctrl.Add(colSobreNombre)
        Dim colNombre As BoundColumn = Me.__BuildControlDespColNombre()
        __ctrl.Add(colNombre)
        Dim colCreditoMax As BoundColumn = Me.__BuildControlDespColCreditoMax()
        __ctrl.Add(colCreditoMax)
        Dim colElegir As ButtonColumn = Me.__BuildControlDespColElegir()
        __ctrl.Add(colElegir)
        Dim colIdentificador As BoundColumn = Me.__BuildControlDespColIdentificador()
        __ctrl.Add(colIdentificador)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDespPagerStyle(ByVal __ctrl As DataGridPagerStyle)
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDatosDespachador() As DataGrid
        Dim ctrl As DataGrid = New DataGrid()
        Me.DatosDespachador = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosDespachador"
        ctrl.Width = New Unit(95, UnitType.Percentage)
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.AllowPaging = True
        ctrl.AutoGenerateColumns = False
        ctrl.ShowFooter = True
        Me.__BuildControlDespHeaderStyle(ctrl.HeaderStyle)
        Me.__BuildControlDespColumns(ctrl.Columns)
        Me.__BuildControlDespPagerStyle(ctrl.PagerStyle)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnRegresar1() As Button
        Dim ctrl As Button = New Button()
        Me.BtnRegresar1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnRegresar1"
        ctrl.Text = "Regresar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanelDespachadores() As Panel
        Dim ctrl As Panel = New Panel()
        Me.PanelDespachadores = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelDespachadores"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        ' Resource slice at 2122 with length 550 follows the last search panel slice, 1795 + 327 =
        ' 2122.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2122, 550, False))
        Dim cBusqueda2Ctrl As TextBox = Me.__BuildControlCBusqueda2()
        parser.AddParsedSubObject(cBusqueda2Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""60"">" & vbCrLf & StrDup(16, vbTab)))
        Dim btnLeerCtrl As Button = Me.__BuildControlBtnLeer()
        parser.AddParsedSubObject(btnLeerCtrl)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;" & vbCrLf & StrDup(16, vbTab)))
        Dim btnBuscarDespachadorCtrl As Button = Me.__BuildControlBtnBuscarDespachador()
        parser.AddParsedSubObject(btnBuscarDespachadorCtrl)
        ' Slice at 2672 (2122 + 550) with length 269 sits between the search buttons and the grid.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2672, 269, True))
        Dim datosDespachadorCtrl As DataGrid = Me.__BuildControlDatosDespachador()
        parser.AddParsedSubObject(datosDespachadorCtrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(10, vbTab)))
        Dim btnRegresar1Ctrl As Button = Me.__BuildControlBtnRegresar1()
        parser.AddParsedSubObject(btnRegresar1Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCBusqueda3() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.CBusqueda3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CBusqueda3"
        ctrl.Columns = 60
        ctrl.MaxLength = 30
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnBuscarPosicion() As Button
        Dim ctrl As Button = New Button()
        ' Search button of the load position panel; this panel has no button matching BtnLeer.
        Me.BtnBuscarPosicion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnBuscarPosicion"
        ctrl.Text = "Buscar Posicion de Carga"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColNumPosCargaHeaderStyle(ByVal __ctrl As TableItemStyle)
        ' Header widths of the four load position columns add up to 15 + 15 + 55 + 15 = 100
        ' percent.
        __ctrl.Width = New Unit(15, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColNumPosCargaItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlPosCargaColNumPosCarga() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "NumPosCarga"
        col.HeaderText = "Posicion de Carga"
        Me.__BuildControlPosCargaColNumPosCargaHeaderStyle(col.HeaderStyle)
        Me.__BuildControlPosCargaColNumPosCargaItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColNumEsHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(15, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColNumEsItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlPosCargaColNumEs() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "NumEs"
        col.HeaderText = "Num Es."
        Me.__BuildControlPosCargaColNumEsHeaderStyle(col.HeaderStyle)
        Me.__BuildControlPosCargaColNumEsItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColDescripcionHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(55, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColDescripcionItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlPosCargaColDescripcion() As BoundColumn
        Dim col As BoundColumn = New BoundColumn()
        col.DataField = "Descripcion"
        col.HeaderText = "Descripcion"
        Me.__BuildControlPosCargaColDescripcionHeaderStyle(col.HeaderStyle)
        Me.__BuildControlPosCargaColDescripcionItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColElegirHeaderStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.Width = New Unit(15, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColElegirItemStyle(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlPosCargaColElegir() As ButtonColumn
        Dim col As ButtonColumn = New ButtonColumn()
        col.Text = "Elegir"
        col.ButtonType = ButtonColumnType.PushButton
        col.HeaderText = "Aceptar"
        col.CommandName = "Edit"
        Me.__BuildControlPosCargaColElegirHeaderStyle(col.HeaderStyle)
        Me.__BuildControlPosCargaColElegirItemStyle(col.ItemStyle)
        Return col
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaColumns(ByVal __ctrl As DataGridColumnCollection)
        Dim colNumPosCarga As BoundColumn = Me.__BuildControlPosCargaColNumPosCarga()
        __ctrl.Add(colNumPosCarga)
        Dim colNumEs As BoundColumn = Me.__BuildControlPosCargaColNumEs()
        __ctrl.Add(colNumEs)
        Dim colDescripcion As BoundColumn = Me.__BuildControlPosCargaColDescripcion()
        __ctrl.Add(colDescripcion)
        Dim colElegir As ButtonColumn = Me.__BuildControlPosCargaColElegir()
        __ctrl.Add(colElegir)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPosCargaPagerStyle(ByVal __ctrl As DataGridPagerStyle)
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDatosPosCarga() As DataGrid
        Dim ctrl As DataGrid = New DataGrid()
        Me.DatosPosCarga = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosPosCarga"
        ctrl.Width = New Unit(95, UnitType.Percentage)
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.AutoGenerateColumns = False
        ctrl.ShowFooter = True
        Me.__BuildControlPosCargaHeaderStyle(ctrl.HeaderStyle)
        Me.__BuildControlPosCargaColumns(ctrl.Columns)
        Me.__BuildControlPosCargaPagerStyle(ctrl.PagerStyle)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnRegresar2() As Button
        Dim ctrl As Button = New Button()
        Me.BtnRegresar2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnRegresar2"
        ctrl.Text = "Regresar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanelPosCargas() As Panel
        Dim ctrl As Panel = New Panel()
        Me.PanelPosCargas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PanelPosCargas"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        ' Slice at 2941 (2672 + 269) with length 459 opens the panel's layout; the next one at
        ' 3400 (2941 + 459) follows the search button.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2941, 459, False))
        Dim cBusqueda3Ctrl As TextBox = Me.__BuildControlCBusqueda3()
        parser.AddParsedSubObject(cBusqueda3Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(15, vbTab) & "<td height=""60"">" & vbCrLf & StrDup(16, vbTab)))
        Dim btnBuscarPosicionCtrl As Button = Me.__BuildControlBtnBuscarPosicion()
        parser.AddParsedSubObject(btnBuscarPosicionCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3400, 269, True))
        Dim datosPosCargaCtrl As DataGrid = Me.__BuildControlDatosPosCarga()
        parser.AddParsedSubObject(datosPosCargaCtrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(10, vbTab)))
        Dim btnRegresar2Ctrl As Button = Me.__BuildControlBtnRegresar2()
        parser.AddParsedSubObject(btnRegresar2Ctrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim parser As IParserAccessor = ctrl
        ' The four hidden inputs come first, each followed by a line break literal, before the
        ' resource slice and the main table.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        Dim idenvalidarCtrl As HtmlInputHidden = Me.__BuildControlidenvalidar()
        parser.AddParsedSubObject(idenvalidarCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim idenvalidar2Ctrl As HtmlInputHidden = Me.__BuildControlidenvalidar2()
        parser.AddParsedSubObject(idenvalidar2Ctrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim adaptadorCtrl As HtmlInputHidden = Me.__BuildControladaptador()
        parser.AddParsedSubObject(adaptadorCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim opcionCtrl As HtmlInputHidden = Me.__BuildControlopcion()
        parser.AddParsedSubObject(opcionCtrl)
        ' Slice at 3669 (3400 + 269) with length 1003 sits between the hidden inputs and the main
        ' layout table.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3669, 1003, True))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
        Dim tituloCtrl As Label = Me.__BuildControlTitulo()
        parser.AddParsedSubObject(tituloCtrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>"))
        ' The seven invisible holder text boxes share one table cell; since none renders, the cell
        ' stays empty in the page.
        Dim cNumEsCtrl As TextBox = Me.__BuildControlCNumEs()
        parser.AddParsedSubObject(cNumEsCtrl)
        Dim cNumMovCtrl As TextBox = Me.__BuildControlCNumMov()
        parser.AddParsedSubObject(cNumMovCtrl)
        Dim cNumDespachadorCtrl As TextBox = Me.__BuildControlCNumDespachador()
        parser.AddParsedSubObject(cNumDespachadorCtrl)
        Dim cNumPosCargaCtrl As TextBox = Me.__BuildControlCNumPosCarga()
        parser.AddParsedSubObject(cNumPosCargaCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(24)))
        Dim cNumUsuarioCtrl As TextBox = Me.__BuildControlCNumUsuario()
        parser.AddParsedSubObject(cNumUsuarioCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(24)))
        Dim cLadoGasolineraCtrl As TextBox = Me.__BuildControlCLadoGasolinera()
        parser.AddParsedSubObject(cLadoGasolineraCtrl)
        Dim cReImpresionLimitadaCtrl As TextBox = Me.__BuildControlCReImpresionLimitada()
        parser.AddParsedSubObject(cReImpresionLimitadaCtrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>"))
        ' The three panels share one table cell: PanelBusqueda is visible by default while
        ' PanelDespachadores and PanelPosCargas start hidden.
        Dim panelBusquedaCtrl As Panel = Me.__BuildControlPanelBusqueda()
        parser.AddParsedSubObject(panelBusquedaCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        Dim panelDespachadoresCtrl As Panel = Me.__BuildControlPanelDespachadores()
        parser.AddParsedSubObject(panelDespachadoresCtrl)
        Dim panelPosCargasCtrl As Panel = Me.__BuildControlPanelPosCargas()
        parser.AddParsedSubObject(panelPosCargasCtrl)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_reimpresion_tickets_reimpresion_tickets_aspx)
        Me.InitializeCulture()
        Dim mensajeCtrl As BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(mensajeCtrl)
        Dim formaCtrl As HtmlForm = Me.__BuildControlforma()
        parser.AddParsedSubObject(formaCtrl)
        ' The page-level render delegate means the page's own markup, including the menu and
        ' database queries, is produced by __RenderPage.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderPage))
    End Sub

    ''' <summary>
    ''' Renders the whole page: the start of the head, then five queries on one connection to set
    ''' option flags and site settings, then a JavaScript menu whose items depend on those flags,
    ''' the rest of the head, the body header, and finally the message box and the form. Because the
    ''' queries run during rendering, each render of the page goes to the database.
    ''' </summary>
    Private Sub __RenderPage(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 4672, 509, True)
        ' The session value stored under idenvalidar selects the user's rows; a missing session
        ' value is sent to the query as an empty string.
        Dim identificador As String = CStr(Session("idenvalidar"))
        Dim cn As SqlConnection = Nothing
        Dim cmd As New SqlCommand()
        Dim lector As SqlDataReader = Nothing
        ' The connection string comes from application state under the key Conexion.
        Dim cadenaConexion As String = CStr(Application("Conexion"))
        Dim sql As String = ""
        Dim cortesPC As String = ""
        Dim menuCentros As String
        ' One flag per option code that the menu checks; each stays False unless one of the user's
        ' rows carries that code.
        Dim permiso11 As Boolean = False
        Dim permiso12 As Boolean = False
        Dim permiso13 As Boolean = False
        Dim permiso14 As Boolean = False
        Dim permiso15 As Boolean = False
        Dim permiso31 As Boolean = False
        Dim permiso32 As Boolean = False
        Dim permiso93 As Boolean = False
        Dim permiso33 As Boolean = False
        Dim permiso34 As Boolean = False
        Dim permiso21 As Boolean = False
        Dim permiso22 As Boolean = False
        Dim permiso23 As Boolean = False
        Dim permiso24 As Boolean = False
        Dim permiso25 As Boolean = False
        Dim permiso41 As Boolean = False
        Dim permiso42 As Boolean = False
        Dim permiso43 As Boolean = False
        Dim permiso44 As Boolean = False
        Dim permiso95 As Boolean = False
        Dim permiso53 As Boolean = False
        Dim modoDespacho As Boolean = False
        Dim mostrarMenu As Boolean = False
        Dim permiso111 As Boolean = False
        Dim permiso112 As Boolean = False
        Dim permiso113 As Boolean = False
        Dim permiso114 As Boolean = False
        Dim permiso91 As Boolean = False
        Dim permiso101 As Boolean = False
        Dim permiso139 As Boolean = False
        Dim permiso65 As Boolean = False
        Dim permiso67 As Boolean = False
        Dim permiso107 As Boolean = False
        Dim permiso57 As Boolean = False
        Dim permiso59 As Boolean = False
        Dim permiso61 As Boolean = False
        Dim permiso63 As Boolean = False
        Dim permiso73 As Boolean = False
        Dim permiso75 As Boolean = False
        Dim permiso77 As Boolean = False
        Dim permiso79 As Boolean = False
        Dim permiso99 As Boolean = False
        Dim permiso133 As Boolean = False
        Dim permiso81 As Boolean = False
        Dim permiso83 As Boolean = False
        Dim permiso85 As Boolean = False
        Dim permiso87 As Boolean = False
        Dim permiso89 As Boolean = False
        Dim permiso130 As Boolean = False
        Dim permiso131 As Boolean = False
        Dim permiso135 As Boolean = False
        Dim permiso137 As Boolean = False
        Dim permiso69 As Boolean = False
        Dim hayCentros As Boolean = False
        Dim permiso127 As Boolean = False
        Dim permiso129 As Boolean = False
        Dim permiso150 As Boolean = False

        ' The connection is created before Try and opened inside it, so Finally closes it even if
        ' a query throws; the single SqlCommand is reused for all five queries.
        cn = New SqlConnection(cadenaConexion)
        Try
        cn.Open()
        cmd.Connection = cn
        ' The left outer join returns the user row even when the user has no options; its opcion
        ' is then NULL, Convert.ToString turns DBNull into an empty string, no Case matches and
        ' every flag stays False. A repeated option only sets the same flag again.
        sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = cmd.ExecuteReader()
        While lector.Read()
            ' Codes are compared as strings, so a numeric opcion of 13 becomes "13" and matches;
            ' codes not listed here are ignored.
            Select Case Convert.ToString(lector("opcion"))
                Case "11"
                    permiso11 = True
                Case "12"
                    permiso12 = True
                Case "13"
                    permiso13 = True
                Case "14"
                    permiso14 = True
                Case "15"
                    permiso15 = True
                Case "31"
                    permiso31 = True
                Case "32"
                    permiso32 = True
                Case "93"
                    permiso93 = True
                Case "33"
                    permiso33 = True
                Case "34"
                    permiso34 = True
                Case "21"
                    permiso21 = True
                Case "22"
                    permiso22 = True
                Case "23"
                    permiso23 = True
                Case "24"
                    permiso24 = True
                Case "25"
                    permiso25 = True
                Case "41"
                    permiso41 = True
                Case "42"
                    permiso42 = True
                Case "43"
                    permiso43 = True
                Case "44"
                    permiso44 = True
                Case "69"
                    permiso69 = True
                Case "95"
                    permiso95 = True
                Case "53"
                    permiso53 = True
                Case "91"
                    permiso91 = True
                Case "101"
                    permiso101 = True
                Case "139"
                    permiso139 = True
                Case "65"
                    permiso65 = True
                Case "67"
                    permiso67 = True
                Case "111"
                    permiso111 = True
                Case "112"
                    permiso112 = True
                Case "113"
                    permiso113 = True
                Case "114"
                    permiso114 = True
                Case "57"
                    permiso57 = True
                Case "59"
                    permiso59 = True
                Case "61"
                    permiso61 = True
                Case "63"
                    permiso63 = True
                Case "73"
                    permiso73 = True
                Case "75"
                    permiso75 = True
                Case "77"
                    permiso77 = True
                Case "79"
                    permiso79 = True
                Case "133"
                    permiso133 = True
                Case "131"
                    permiso131 = True
                Case "135"
                    permiso135 = True
                Case "137"
                    permiso137 = True
                Case "99"
                    permiso99 = True
                Case "81"
                    permiso81 = True
                Case "83"
                    permiso83 = True
                Case "85"
                    permiso85 = True
                Case "87"
                    permiso87 = True
                Case "89"
                    permiso89 = True
                Case "130"
                    permiso130 = True
                Case "127"
                    permiso127 = True
                Case "129"
                    permiso129 = True
                Case "150"
                    permiso150 = True
                Case "107"
                    permiso107 = True
            End Select
        End While
        ' Each reader is closed before the next ExecuteReader on the same connection, because a
        ' connection without multiple active result sets allows only one open reader. The
        ' @identificador parameter stays on the command, but the later statements do not use it.
        lector.Close()

        ' Reads the fifth character of OpcionesEstacion from one station row with NumEs above
        ' zero. A 1 sets cortesPC to "1", anything else to "0". With no row, cortesPC stays empty
        ' and the session value is left as it was, so neither cortesPC menu branch below is
        ' written.
        sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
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

        ' Takes the 13th character of the CodigoProducto value. A 1 or 2 sets
        ' FacturacionElectronica to 1, and only a 1 also sets MetodoFacturacionE to a fixed method
        ' name; any other character gives 0 and an empty method. For example, a 2 in that position
        ' gives FacturacionElectronica 1 and an empty method.
        sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
        ' Set before the query so the flag is 0 when no configuration row exists;
        ' MetodoFacturacionE is left untouched in that case.
        Session("FacturacionElectronica") = "0"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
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

        ' Both sides are trimmed, so a stored value of ' 0 ' still counts as 0. Only 0 leaves
        ' modoDespacho False; any other value, including an empty one, sets it True. If several
        ' rows match, the last one read wins, and with no row it stays False.
        sql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
            If lector("ModoDeDespacho") = "0" Then
                modoDespacho = False
            Else
                modoDespacho = True
            End If
        End While
        lector.Close()

        menuCentros = ""
        ' Each center with a positive number whose description is not 'BORRADO.' adds one menu
        ' item, and hayCentros records that at least one row came back.
        sql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        cmd.CommandText = sql
        lector = cmd.ExecuteReader()
        While lector.Read()
            ' The description is JavaScript-string encoded so quotes or backslashes cannot end the
            ' aI string early, while NumCentro is only trimmed. Example: Descripcion 'Norte' with
            ' NumCentro 4 appends aI("text=Norte;url=.../redirigir_a_centro.aspx?NumCentro=4;");.
            menuCentros = menuCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(CStr(lector("Descripcion")))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(CStr(lector("NumCentro"))) & ";"");"
            hayCentros = True
        End While
        mostrarMenu = True
        If Not permiso69 And Not permiso95 And permiso12 And Not permiso53 And permiso114 Then
            mostrarMenu = False
        End If
        lector.Close()
        Finally
        cn.Close()
        End Try

        ' Slice at 5181 (4672 + 509) with length 2127 is written before the menu script starts.
        Me.WriteUTF8ResourceString(__w, 5181, 2127, False)
        ' Opens the script and the brace of the top-level menu block. Each later block write
        ' begins with the } that closes the previous block before opening the next with(...)
        ' block, and the last write ends with }</script>, so the braces stay balanced only while
        ' this pattern is kept.
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        ' Consultas is the only top-level entry gated by a single code; Reportes is written for
        ' every user.
        If permiso129 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        ' Facturacion appears for any of ten codes, so a user with only 150 sees it. Facturacion
        ' Empresas below needs one of nine: 73, 75, 77, 79, 81, 83, 85, 87 or 89.
        If permiso150 Or permiso73 Or permiso79 Or permiso99 Or permiso133 Or permiso81 Or permiso83 Or permiso85 Or permiso87 Or permiso89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
        End If
        If permiso73 Or permiso75 Or permiso77 Or permiso79 Or permiso81 Or permiso83 Or permiso85 Or permiso87 Or permiso89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
        End If
        ' Vales and Modulos are listed for every user; the Operacion submenu block opens here and
        ' collects the items written by the conditions that follow.
        __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Option 13 adds three fixed items, plus two center items when hayCentros is True; with at
        ' least one center this block therefore gives the user five items.
        If permiso13 Then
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
        If permiso87 Then
            __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If permiso85 Then
            __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If permiso107 Then
            Me.WriteUTF8ResourceString(__w, 7308, 384, True)
        End If
        If permiso23 Then
            Me.WriteUTF8ResourceString(__w, 7692, 350, True)
        End If
        ' With option 53, exactly one of these two slices is written when cortesPC is 0 or 1; an
        ' empty cortesPC, from a missing station row, writes neither.
        If permiso53 And cortesPC = "0" Then
            Me.WriteUTF8ResourceString(__w, 8042, 340, True)
        End If
        If permiso53 And cortesPC = "1" Then
            Me.WriteUTF8ResourceString(__w, 8382, 680, True)
        End If
        If permiso101 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
        End If
        If permiso139 Then
            __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
        End If
        If permiso127 Then
            Me.WriteUTF8ResourceString(__w, 9062, 333, True)
        End If
        If permiso65 Then
            __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
        End If
        ' This item needs both option 53 and a ModoDeDespacho value other than 0.
        If permiso53 And modoDespacho Then
            __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
        End If
        ' Slice at 9395 (9062 + 333) with length 1038 separates the Operacion items from the items
        ' gated by 57 through 89.
        Me.WriteUTF8ResourceString(__w, 9395, 1038, True)
        If permiso57 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
        End If
        If permiso59 Then
            ' Option 59 adds two report items here, then the center list, then two more report
            ' items.
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
            ' The center list built from TCentrosSelvoto is written only here, inside Reportes,
            ' and only for option 59.
            __w.Write(menuCentros)
            __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
        End If
        If permiso61 Then
            __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
        End If
        If permiso137 Then
            __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
        End If
        If permiso89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
        End If
        ' Opens the Facturacion submenu block; it is written whether or not the top-level
        ' Facturacion entry was shown, and stays empty for users with none of its codes.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If permiso79 Then
            __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
        End If
        If permiso99 Then
            __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
        End If
        If permiso150 Then
            __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
        End If
        If permiso59 Then
            __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
        End If
        If permiso83 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
        End If
        If permiso87 Then
            __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
        End If
        ' This slice needs one of ten codes; compared with the Facturacion top-level entry it
        ' leaves out 150 and 133 and adds 75 and 77.
        If permiso73 Or permiso75 Or permiso77 Or permiso79 Or permiso99 Or permiso81 Or permiso83 Or permiso85 Or permiso87 Or permiso89 Then
            Me.WriteUTF8ResourceString(__w, 10433, 456, True)
        End If
        If permiso81 Then
            __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
        End If
        ' Opens the Facturacion Empresas submenu block, written for every user like the other
        ' blocks.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If permiso77 Then
            Me.WriteUTF8ResourceString(__w, 10889, 289, True)
        End If
        If permiso75 Then
            __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
        End If
        If permiso73 Then
            __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
        End If
        ' Facturacion Automatica appears for either 73 or 77, so a user with only 77 sees it along
        ' with the slice written for 77 above.
        If permiso73 Or permiso77 Then
            __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
        End If
        ' Opens the Vales submenu block; its items depend on codes 131, 133, 135 and 137.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Consultar Vales is shown for any of the four vale codes; 131 alone also brings Crear and
        ' Imprimir.
        If permiso131 Or permiso133 Or permiso135 Or permiso137 Then
            __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
        End If
        If permiso131 Then
            __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
        End If
        If permiso131 Then
            __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
        End If
        If permiso133 Then
            __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
        End If
        If permiso135 Then
            __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
        End If
        If permiso137 Then
            __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
        End If
        If permiso137 Then
            ' The inventory report opens through abrir_pagina.htm, which receives the report path
            ' in the liga query value.
            __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
        End If
        ' Closes the Vales block and the script, balancing the brace opened by the last with(...)
        ' block.
        __w.Write(vbCrLf & "}</script>")
        ' Slice at 11178 (10889 + 289) with length 1305 follows the menu script.
        Me.WriteUTF8ResourceString(__w, 11178, 1305, False)
        ' Loads ocultar.js and Calendar.js, the source of the displayCalendar handler on the date
        ' inputs, and defines subm(), the form's onsubmit handler, with an empty body so
        ' submission goes ahead unchanged; then closes the head and opens the body.
        __w.Write(vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/privivan/js/ocultar.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/privivan/js/Calendar.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        ' UCase makes the comparison ignore case. The database name is printed in the header only
        ' when it is not SELVOTO.
        If UCase(Application("BD")) <> "SELVOTO" Then
            Me.Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        ' Controls(0) is the message box added first by __BuildControlTree.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
        ' Controls(1) is the form; it renders every panel, grid and hidden input built above.
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1100860774
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        ' Completes the asynchronous request started by BeginProcessRequest.
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
