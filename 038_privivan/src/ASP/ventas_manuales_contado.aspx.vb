' Builds the manual cash fuel sale page. Its body holds a message box and a form, and the form's
' panel asks for dispatcher, loading position, product and volume, with validators and
' Accept/Cancel buttons; each control is also stored in the matching field of the inherited page
' class. At render time the page writes the head, opens a database connection, reads the current
' user's authorized option codes and several station settings, and emits a JavaScript menu whose
' entries depend on those codes. Some of those settings are also stored in Session.
' FrameworkInitialize sets the string resource pointer, builds the control tree and registers file
' dependencies, in that order. Rendering relies on the body being the page's only child and on the
' message box and form being the body's first and second children.
Imports privivan
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace Global.ASP
''' <summary>
''' Page class created per request. IRequiresSessionState gives read-write Session access, which the
''' render step needs both to read the user identifier and to store configuration flags.
''' IHttpAsyncHandler sends requests through the asynchronous page pipeline.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_operacion_ventascombustibles_ventas_manuales_contado_aspx
    Inherits privivan.ventas_manuales_contado
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Set by the first constructor call and never reset; it makes the shared resource and
    ''' dependency setup run only once per application domain.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Passed to SetStringResourcePointer in FrameworkInitialize. Resource-based literals and every
    ''' WriteUTF8ResourceString call read their text through it by offset and size.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the five files this page depends on, built once and attached to every
    ''' instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the page's virtual path, fills the shared fields on first use, then applies
    ''' per-instance server settings.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' The same path is also the first entry in the dependency list below.
        Me.AppRelativeVirtualPath = "~/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx"
        ' Later instances skip this block and reuse the shared fields, so a change to the
        ' dependency list only takes effect when the shared state is first built.
        If Not __initialized Then
            __stringResource = Nothing
            ' An upper bound of 4 gives five slots, indices 0 to 4. Adding a dependency means
            ' raising this bound as well as adding an assignment.
            Dim dependencies(4) As String
            dependencies(0) = "~/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx"
            dependencies(1) = "~/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx.vb"
            dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(3) = "~/comunes/arriba.asp"
            dependencies(4) = "~/comunes/idents.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Runs for every instance, not only the first; ScriptTimeout is measured in seconds.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the request on a single-threaded apartment thread, as COM components
        ' written for classic ASP expect.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of Page_Load-style handlers by name, so any page
    ''' event handling must be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the message box and stores it in the Mensaje field before configuring it, so the
    ''' page class and the control tree refer to the same instance.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim __ctrl As New BunnyBear.msgBox()
        Me.Mensaje = __ctrl
        ' The theme skin is applied before ID and other properties are set, so values assigned
        ' afterwards override anything the skin supplies.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Mensaje"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input builders follow one pattern: store the control in its field, set the type
    ''' attribute, then set ID and Name.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.idenvalidar = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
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

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim __ctrl As New Label()
        Me.Titulo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The caption is added as a literal child; if code later assigns Titulo.Text, the Label
        ' drops this child and renders that text instead.
        __parser.AddParsedSubObject(New LiteralControl("Ventas Manuales de Contado"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumUsuario"
        __ctrl.Columns = 1
        ' With Visible set to False, the text box is left out of the rendered HTML, so it never
        ' reaches the browser. It still stays in the control tree, and its Text is kept across
        ' postbacks through view state.
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlAvance() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.Avance = __ctrl
        __ctrl.ID = "Avance"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Name = "Avance"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlsubmi() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.submi = __ctrl
        __ctrl.ID = "submi"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Name = "submi"
        ' The only hidden input given an initial value; it is set to 1 each time the tree is
        ' built.
        __ctrl.Value = "1"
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

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumDespachador() As DropDownList
        Dim __ctrl As New DropDownList()
        Me.CNumDespachador = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumDespachador"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumPosCarga() As DropDownList
        Dim __ctrl As New DropDownList()
        Me.CNumPosCarga = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumPosCarga"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCProducto() As DropDownList
        Dim __ctrl As New DropDownList()
        Me.CProducto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CProducto"
        ' DropDownList does not recognize this attribute, so it is written unchanged onto the
        ' rendered select element.
        CType(__ctrl, IAttributeAccessor).SetAttribute("DESIGNTIMEDRAGDROP", "1224")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCVolumen() As TextBox
        Dim __ctrl As New TextBox()
        Me.CVolumen = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CVolumen"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
        Dim __ctrl As New RequiredFieldValidator()
        Me.Requiredfieldvalidator1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Requiredfieldvalidator1"
        __ctrl.CssClass = "Labels"
        ' Only this validator catches an empty volume box, because a RangeValidator treats empty
        ' input as valid.
        __ctrl.ControlToValidate = "CVolumen"
        __ctrl.ErrorMessage = "*"
        __ctrl.Font.Size = FontUnit.XXSmall
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRangevalidator1() As RangeValidator
        Dim __ctrl As New RangeValidator()
        Me.Rangevalidator1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Rangevalidator1"
        __ctrl.CssClass = "Labels"
        __ctrl.ControlToValidate = "CVolumen"
        ' The error text is what the validator displays in place when the value is outside the
        ' range.
        __ctrl.ErrorMessage = "7.80"
        __ctrl.Font.Size = FontUnit.XSmall
        __ctrl.MinimumValue = "0"
        ' The value is compared as a Double between 0 and this maximum. For example, 12.5 passes,
        ' -1 fails the range, and text that does not parse as a number fails the type check.
        __ctrl.MaximumValue = "922337203685477.5807"
        __ctrl.Type = ValidationDataType.[Double]
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnAceptar() As BtnVELLARO.BotonEnviar
        Dim __ctrl As New BtnVELLARO.BotonEnviar()
        Me.BtnAceptar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnAceptar"
        __ctrl.Text = "Aceptar"
        __ctrl.TextoEnviando = "ESPERE..."
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnCancelar() As Button
        Dim __ctrl As New Button()
        Me.BtnCancelar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnCancelar"
        __ctrl.Text = "Cancelar"
        ' Lets Cancel post back even when the volume is empty or out of range; without it the two
        ' validators would block the cancel on the client.
        __ctrl.CausesValidation = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPanelBusqueda() As Panel
        Dim __ctrl As New Panel()
        Me.PanelBusqueda = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "PanelBusqueda"
        Dim usuarioLabel As Label
        Dim despachadorList, posCargaList, productoList As DropDownList
        Dim volumenText As TextBox
        Dim volumenRequerido As RequiredFieldValidator
        Dim volumenRango As RangeValidator
        Dim aceptarButton As BtnVELLARO.BotonEnviar
        Dim cancelarButton As Button
        ' The panel mixes literal HTML with child controls in document order. First comes a green
        ' header row with the user label, then a nested table with one row each for dispatcher,
        ' loading position, product and volume (with its two validators), a spacer row, and the
        ' button row. The order of builder calls here is the on-screen order.
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecVerde"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(9, vbTab) & "<td width=""80%"">Ventas Manuales de Contado</td>" & vbCrLf & StrDup(9, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(10, vbTab)))
        usuarioLabel = Me.__BuildControlLUsuario()
        __parser.AddParsedSubObject(usuarioLabel)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAngosta"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""35"">Despachador</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        despachadorList = Me.__BuildControlCNumDespachador()
        __parser.AddParsedSubObject(despachadorList)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""35"">Posicion Carga&nbsp;&nbsp;" & vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        posCargaList = Me.__BuildControlCNumPosCarga()
        __parser.AddParsedSubObject(posCargaList)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""35"">Producto</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        productoList = Me.__BuildControlCProducto()
        __parser.AddParsedSubObject(productoList)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td height=""35"">Volumen</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        volumenText = Me.__BuildControlCVolumen()
        __parser.AddParsedSubObject(volumenText)
        ' Whitespace literals keep the text box and its two validators in the same table cell, one
        ' after another.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        volumenRequerido = Me.__BuildControlRequiredfieldvalidator1()
        __parser.AddParsedSubObject(volumenRequerido)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(13, vbTab)))
        volumenRango = Me.__BuildControlRangevalidator1()
        __parser.AddParsedSubObject(volumenRango)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""2"">&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td></td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab)))
        aceptarButton = Me.__BuildControlBtnAceptar()
        __parser.AddParsedSubObject(aceptarButton)
        __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(13, vbTab)))
        cancelarButton = Me.__BuildControlBtnCancelar()
        __parser.AddParsedSubObject(cancelarButton)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUltimoMovimiento() As Label
        Dim __ctrl As New Label()
        Me.LUltimoMovimiento = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUltimoMovimiento"
        __ctrl.Font.Size = FontUnit.XXSmall
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As New HtmlForm()
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        __ctrl.Name = "forma"
        ' onsubmit calls subm(), which is defined in a script written at the end of the head by
        ' __Render__control1. Renaming either side leaves the submit handler undefined.
        CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim idenvalidarHidden As HtmlInputHidden
        Dim ultimoMovimientoLabel As Label
        Dim idenvalidar2Hidden, adaptadorHidden, opcionHidden As HtmlInputHidden
        Dim tituloLabel As Label
        Dim numUsuarioText As TextBox
        Dim avanceHidden, submiHidden As HtmlInputHidden
        Dim busquedaPanel As Panel
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' Children are added in render order: the four hidden inputs, a resource block, the title
        ' table row, the user text box and two more hidden inputs, the panel, and the
        ' last-movement label.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        idenvalidarHidden = Me.__BuildControlidenvalidar()
        __parser.AddParsedSubObject(idenvalidarHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        idenvalidar2Hidden = Me.__BuildControlidenvalidar2()
        __parser.AddParsedSubObject(idenvalidar2Hidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        adaptadorHidden = Me.__BuildControladaptador()
        __parser.AddParsedSubObject(adaptadorHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        opcionHidden = Me.__BuildControlopcion()
        __parser.AddParsedSubObject(opcionHidden)
        ' Inserts the string-resource block at offset 0 with size 1003, flagged as ASCII-only. Its
        ' text lives only in the resource, so edits to it are made there and not here.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
        tituloLabel = Me.__BuildControlTitulo()
        __parser.AddParsedSubObject(tituloLabel)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
        numUsuarioText = Me.__BuildControlCNumUsuario()
        __parser.AddParsedSubObject(numUsuarioText)
        avanceHidden = Me.__BuildControlAvance()
        __parser.AddParsedSubObject(avanceHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        submiHidden = Me.__BuildControlsubmi()
        __parser.AddParsedSubObject(submiHidden)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(6, vbTab)))
        ' The panel builder also creates and registers every input control inside it, so all of
        ' those fields are set by the time this call returns.
        busquedaPanel = Me.__BuildControlPanelBusqueda()
        __parser.AddParsedSubObject(busquedaPanel)
        __parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab)))
        ultimoMovimientoLabel = Me.__BuildControlLUltimoMovimiento()
        __parser.AddParsedSubObject(ultimoMovimientoLabel)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & vbTab & vbTab))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCuerpo() As HtmlGenericControl
        ' The body is a server control so its child rendering can be replaced. The message box
        ' goes in first and the form second, and __RenderCuerpo renders them by index 0 and 1, so
        ' the add order must not change.
        Dim __ctrl As New HtmlGenericControl("body")
        Me.Cuerpo = __ctrl
        __ctrl.ID = "Cuerpo"
        Dim mensajeBox As BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim formaForm As HtmlForm
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(mensajeBox)
        formaForm = Me.__BuildControlforma()
        __parser.AddParsedSubObject(formaForm)
        ' The delegate replaces only the body's child rendering; the body start and end tags are
        ' still written by the control itself.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderCuerpo))
        Return __ctrl
    End Function

    Private Sub __RenderCuerpo(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Writes the leading text inside the body, then the two children with line breaks between
        ' them.
        __w.Write(vbCrLf & vbTab & vbTab)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        ' The Application BD value is upper-cased and compared with a fixed name. For any other
        ' database, the name is written after a run of non-breaking spaces.
        If UCase(Application("BD")) <> "SELVOTO" Then
            ' This text goes through Response rather than through the writer __w that the rest of
            ' the method uses.
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        ' Index 0 is the message box and index 1 the form, following the add order in
        ' __BuildControlCuerpo.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbTab)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_ventascombustibles_ventas_manuales_contado_aspx)
        ' InitializeCulture runs before any control is built. The body then becomes the page's
        ' only parsed child, which __Render__control1 relies on when it renders Controls(0).
        Me.InitializeCulture()
        Dim cuerpoControl As HtmlGenericControl = Me.__BuildControlCuerpo()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(cuerpoControl)
        ' From here on the page's own output comes from __Render__control1, which wraps the body
        ' with the head, menu script and closing html tag.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Resource blocks sit back to back: each offset equals the previous offset plus size. For
        ' example, 0+1003 gives 1003, and 1003+431 gives 1434, which is the next block. A size
        ' change in the resource shifts every later offset in this method.
        Me.WriteUTF8ResourceString(__w, 1003, 431, True)
        ' Each OpcionNN flag records whether the user holds option code NN. All start False, and
        ' only the Select Case on the option rows sets them.
        Dim Opcion130, AccesoGeneral, Opcion137, Opcion87, Opcion150, Opcion67, Opcion81, Opcion85, Opcion23, Opcion13 As Boolean
        Dim Comando As SqlCommand
        Dim Conexion As SqlConnection
        Dim Opcion91, Opcion114, Opcion15, Opcion34, Opcion25, Opcion89, Opcion44, Opcion129, Opcion53 As Boolean
        Dim CortesPC As String
        Dim Opcion131, Opcion113, Opcion12, Opcion32, Opcion22, Opcion42, Opcion111, Opcion31, Opcion21, Opcion11, Opcion41, Opcion73, Opcion77, Opcion75, Opcion79, Opcion99, Opcion133, Opcion65 As Boolean
        ' The identifier comes from Session, not from the posted idenvalidar field. When it is
        ' missing, the user query below sends an empty string as its parameter.
        Dim Identificador As String = CStr(Session("idenvalidar"))
        Conexion = Nothing
        Comando = New SqlCommand()
        Dim Opcion61, Opcion69, Opcion107 As Boolean
        Dim MenuCentros As String
        Dim ModoDespacho, Opcion127, Opcion93, Opcion135 As Boolean
        Dim Lector As SqlDataReader = Nothing
        Dim Opcion101, Opcion83, Opcion57, Opcion59, Opcion63 As Boolean
        Dim Consulta As String
        ' Connection string from Application state, shared by all requests.
        Dim CadenaConexion As String = CStr(Application("Conexion"))
        Consulta = ""
        CortesPC = ""
        Opcion11 = False
        Opcion12 = False
        Opcion13 = False
        Dim Opcion33, Opcion24 As Boolean
        Dim Opcion14 As Boolean = False
        Opcion15 = False
        Opcion31 = False
        Opcion32 = False
        Opcion93 = False
        Opcion33 = False
        Opcion34 = False
        Opcion21 = False
        Opcion22 = False
        Opcion23 = False
        Opcion24 = False
        Opcion25 = False
        Opcion41 = False
        Opcion42 = False
        Dim Opcion43 As Boolean = False
        Opcion44 = False
        Dim HayCentros, Opcion139, Opcion112 As Boolean
        Dim Opcion95 As Boolean = False
        Opcion53 = False
        ModoDespacho = False
        AccesoGeneral = False
        Opcion111 = False
        Opcion112 = False
        Opcion113 = False
        Opcion114 = False
        Opcion91 = False
        Opcion101 = False
        Opcion139 = False
        Opcion65 = False
        Opcion67 = False
        Opcion107 = False
        Opcion57 = False
        Opcion59 = False
        Opcion61 = False
        Opcion63 = False
        Opcion73 = False
        Opcion75 = False
        Opcion77 = False
        Opcion79 = False
        Opcion99 = False
        Opcion133 = False
        Opcion81 = False
        Opcion83 = False
        Opcion85 = False
        Opcion87 = False
        Opcion89 = False
        Opcion130 = False
        Opcion131 = False
        Opcion135 = False
        Opcion137 = False
        Opcion69 = False
        HayCentros = False
        Opcion127 = False
        Opcion129 = False
        Opcion150 = False
        ' The connection is opened inside Try. Finally closes it even when a query throws, and the
        ' exception still leaves the render method.
        Conexion = New SqlConnection(CadenaConexion)
        Try
        Conexion.Open()
        Comando.Connection = Conexion
        ' The left outer join returns one row per authorized option. A user with no options gets
        ' one row whose opcion is null; Convert.ToString turns that null into an empty string,
        ' which matches no case, so no flag is set.
        Consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        Comando.CommandText = Consulta
        ' Parameterized, so the session identifier is sent as a value and never spliced into the
        ' SQL text.
        Comando.Parameters.AddWithValue("@identificador", If(Identificador, ""))
        Lector = Comando.ExecuteReader()
        While Lector.Read()
            ' Codes not listed are ignored, and a code repeated across rows just sets its flag
            ' again. For example, rows 13, 53 and 200 set Opcion13 and Opcion53 and nothing for
            ' 200.
            Select Case Convert.ToString(Lector("opcion"))
                Case "11"
                    Opcion11 = True
                Case "12"
                    Opcion12 = True
                Case "13"
                    Opcion13 = True
                Case "14"
                    Opcion14 = True
                Case "15"
                    Opcion15 = True
                Case "31"
                    Opcion31 = True
                Case "32"
                    Opcion32 = True
                Case "93"
                    Opcion93 = True
                Case "33"
                    Opcion33 = True
                Case "34"
                    Opcion34 = True
                Case "21"
                    Opcion21 = True
                Case "22"
                    Opcion22 = True
                Case "23"
                    Opcion23 = True
                Case "24"
                    Opcion24 = True
                Case "25"
                    Opcion25 = True
                Case "41"
                    Opcion41 = True
                Case "42"
                    Opcion42 = True
                Case "43"
                    Opcion43 = True
                Case "44"
                    Opcion44 = True
                Case "69"
                    Opcion69 = True
                Case "95"
                    Opcion95 = True
                Case "53"
                    Opcion53 = True
                Case "91"
                    Opcion91 = True
                Case "101"
                    Opcion101 = True
                Case "139"
                    Opcion139 = True
                Case "65"
                    Opcion65 = True
                Case "67"
                    Opcion67 = True
                Case "111"
                    Opcion111 = True
                Case "112"
                    Opcion112 = True
                Case "113"
                    Opcion113 = True
                Case "114"
                    Opcion114 = True
                Case "57"
                    Opcion57 = True
                Case "59"
                    Opcion59 = True
                Case "61"
                    Opcion61 = True
                Case "63"
                    Opcion63 = True
                Case "73"
                    Opcion73 = True
                Case "75"
                    Opcion75 = True
                Case "77"
                    Opcion77 = True
                Case "79"
                    Opcion79 = True
                Case "133"
                    Opcion133 = True
                Case "131"
                    Opcion131 = True
                Case "135"
                    Opcion135 = True
                Case "137"
                    Opcion137 = True
                Case "99"
                    Opcion99 = True
                Case "81"
                    Opcion81 = True
                Case "83"
                    Opcion83 = True
                Case "85"
                    Opcion85 = True
                Case "87"
                    Opcion87 = True
                Case "89"
                    Opcion89 = True
                Case "130"
                    Opcion130 = True
                Case "127"
                    Opcion127 = True
                Case "129"
                    Opcion129 = True
                Case "150"
                    Opcion150 = True
                Case "107"
                    Opcion107 = True
            End Select
        End While
        Lector.Close()
        ' The same command object is reused for each query. The @identificador parameter added
        ' earlier stays attached, and this text does not reference it. Only the fifth character of
        ' OpcionesEstacion from the first station with NumEs above 0 is read.
        Consulta = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
        Comando.CommandText = Consulta
        Lector = Comando.ExecuteReader()
        While Lector.Read()
            ' With no matching station the loop never runs: CortesPC stays empty and Session
            ' cortesPC is not written, so neither code-53 resource block below is emitted.
            If Lector("Opcion") = "1" Then
                CortesPC = "1"
                Session("cortesPC") = "1"
            Else
                CortesPC = "0"
                Session("cortesPC") = "0"
            End If
        End While
        Lector.Close()
        Consulta = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
        ' Reset to 0 before querying, so a missing configuration row leaves it at 0. In that case
        ' MetodoFacturacionE keeps whatever value Session already held.
        Session("FacturacionElectronica") = "0"
        Comando.CommandText = Consulta
        Lector = Comando.ExecuteReader()
        While Lector.Read()
            ' Character 13 of Valor decides the outcome: 1 sets the flag to 1 with a fixed method
            ' name, 2 sets it to 1 with an empty method, and anything else sets 0 with an empty
            ' method.
            If Lector("FE") = "1" Or Lector("FE") = "2" Then
                Session("FacturacionElectronica") = "1"
                If Lector("FE") = "1" Then
                    Session("MetodoFacturacionE") = "BUZONFISCAL"
                Else
                    Session("MetodoFacturacionE") = ""
                End If
            Else
                Session("FacturacionElectronica") = "0"
                Session("MetodoFacturacionE") = ""
            End If
        End While
        Lector.Close()
        Consulta = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
        Comando.CommandText = Consulta
        Lector = Comando.ExecuteReader()
        While Lector.Read()
            ' Any trimmed value other than 0 turns dispatch mode on. With several matching rows
            ' the last one read wins, and with none it stays False.
            If Lector("ModoDeDespacho") = "0" Then
                ModoDespacho = False
            Else
                ModoDespacho = True
            End If
        End While
        Lector.Close()
        MenuCentros = ""
        ' Centers with NumCentro 0 or below, and those described as 'BORRADO.', are excluded; each
        ' remaining row becomes one menu item string.
        Consulta = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        Comando.CommandText = Consulta
        Lector = Comando.ExecuteReader()
        While Lector.Read()
            ' The description goes through JavaScriptStringEncode because it lands inside a quoted
            ' aI argument; NumCentro is only trimmed. For example, description A and center 3 give
            ' aI with text=A and a redirect URL ending NumCentro=3.
            MenuCentros = MenuCentros & "aI(""text=" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(Lector("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(Lector("NumCentro")) & ";"");"
            ' HayCentros becomes True as soon as one center row is read and controls the two
            ' center items in the Operacion menu.
            HayCentros = True
        End While
        AccesoGeneral = True
        ' AccesoGeneral ends False only for a user holding 12 and 114 but none of 69, 95 and 53.
        ' For example, codes 12 and 114 alone give False, and adding 53 gives True.
        If Not Opcion69 And Not Opcion95 And Opcion12 And Not Opcion53 And Opcion114 Then
            AccesoGeneral = False
        End If
        ' This reader is closed inside Try, so the Finally only has the connection left to close.
        Lector.Close()
        Finally
        Conexion.Close()
        End Try
        ' Written after the connection closes, so a database error stops output before this block
        ' and before any menu script.
        Me.WriteUTF8ResourceString(__w, 1434, 2127, False)
        ' Opens the top-level menu list. Every entry below is an aI call, and the script loaded
        ' from menu.asp is included just before them.
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        ' Top-level headers: Consultas only with code 129, and Reportes for every user.
        If Opcion129 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        ' The Facturacion header appears when any of ten codes is held: 150, 73, 79, 99, 133, 81,
        ' 83, 85, 87 or 89.
        If Opcion150 Or Opcion73 Or Opcion79 Or Opcion99 Or Opcion133 Or Opcion81 Or Opcion83 Or Opcion85 Or Opcion87 Or Opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
        End If
        ' The Facturacion Empresas header uses nine codes. Unlike the previous list it includes 75
        ' and 77, and it leaves out 150, 99 and 133.
        If Opcion73 Or Opcion75 Or Opcion77 Or Opcion79 Or Opcion81 Or Opcion83 Or Opcion85 Or Opcion87 Or Opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
        End If
        ' Vales and Modulos headers are always written. The brace then closes the top-level list,
        ' and the Operacion submenu begins.
        __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Code 13 gives three items, or five when HayCentros is True, because the two center
        ' entries are slotted in after the ticket and manual sales items.
        If Opcion13 Then
            __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
            If HayCentros Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
            If HayCentros Then
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
        End If
        If Opcion87 Then
            __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If Opcion85 Then
            __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If Opcion107 Then
            ' Resource blocks for codes 107 and 23 are written in place as menu content.
            Me.WriteUTF8ResourceString(__w, 3561, 384, True)
        End If
        If Opcion23 Then
            Me.WriteUTF8ResourceString(__w, 3945, 350, True)
        End If
        ' CortesPC picks one of two blocks for code 53: 0 writes the block at 4295 (size 340), 1
        ' writes the one at 4635 (size 680), and an empty value writes neither.
        If Opcion53 And CortesPC = "0" Then
            Me.WriteUTF8ResourceString(__w, 4295, 340, True)
        End If
        If Opcion53 And CortesPC = "1" Then
            Me.WriteUTF8ResourceString(__w, 4635, 680, True)
        End If
        If Opcion101 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
        End If
        If Opcion139 Then
            __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
        End If
        If Opcion127 Then
            Me.WriteUTF8ResourceString(__w, 5315, 333, True)
        End If
        If Opcion65 Then
            __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
        End If
        ' Needs both code 53 and a dispatch mode other than 0.
        If Opcion53 And ModoDespacho Then
            __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
        End If
        ' Written for every user. The items that follow it all point at report pages.
        Me.WriteUTF8ResourceString(__w, 5648, 1038, True)
        If Opcion57 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
        End If
        If Opcion59 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
            ' The center items built from TCentrosSelvoto are shown only here, under the Reportes
            ' menu and only for code 59.
            __w.Write(MenuCentros)
            __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
        End If
        If Opcion61 Then
            __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
        End If
        If Opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
        End If
        If Opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
        End If
        ' Closes the previous submenu and starts Facturacion, whose items are each gated by their
        ' own code.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If Opcion79 Then
            __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
        End If
        If Opcion99 Then
            __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
        End If
        If Opcion150 Then
            __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
        End If
        ' Code 59 also adds the monthly invoice report here, besides its items in the reports
        ' menu.
        If Opcion59 Then
            __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
        End If
        If Opcion83 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
        End If
        If Opcion87 Then
            __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
        End If
        If Opcion73 Or Opcion75 Or Opcion77 Or Opcion79 Or Opcion99 Or Opcion81 Or Opcion83 Or Opcion85 Or Opcion87 Or Opcion89 Then
            ' Block at 6686 when any of ten codes is held: 73, 75, 77, 79, 99, 81, 83, 85, 87 or
            ' 89. The list includes 75 and 77, and it leaves out 150 and 133.
            Me.WriteUTF8ResourceString(__w, 6686, 456, True)
        End If
        If Opcion81 Then
            __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
        End If
        ' Facturacion Empresas submenu: 77 adds a resource block, 75 two deposit and prepaid
        ' items, and 73 the cash item.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If Opcion77 Then
            Me.WriteUTF8ResourceString(__w, 7142, 289, True)
        End If
        If Opcion75 Then
            __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
        End If
        If Opcion73 Then
            __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
        End If
        ' Automatic invoicing is listed for either 73 or 77.
        If Opcion73 Or Opcion77 Then
            __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Consultar Vales appears for any of the four voucher codes. The actions after it each
        ' need a specific code: 131 to create and print, 133 to invoice, 135 to change state, and
        ' 137 to expire and view inventory.
        If Opcion131 Or Opcion133 Or Opcion135 Or Opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
        End If
        If Opcion131 Then
            __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
        End If
        If Opcion131 Then
            __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
        End If
        If Opcion133 Then
            __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
        End If
        If Opcion135 Then
            __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
        End If
        If Opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
        End If
        If Opcion137 Then
            ' The report path and its parameters ride inside the liga value of the
            ' abrir_pagina.htm query string.
            __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
        End If
        ' Closes the Vales submenu and the menu script element together.
        __w.Write(vbCrLf & "}</script>")
        ' Resource block written between the menu script and the helper scripts.
        Me.WriteUTF8ResourceString(__w, 7431, 1305, False)
        ' espere adds a div with the given text plus three dots as the body's first child and
        ' switches the page cursor to wait.
        __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function espere(texto)" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & "var aviso = document.createElement(""div"");" & vbCrLf & vbTab & vbTab & vbTab & "aviso.innerHTML = texto + ""..."";" & vbCrLf & vbTab & vbTab & vbTab & "document.body.insertBefore(aviso, document.body.firstChild);" & vbCrLf & vbTab & vbTab & vbTab & "document.body.style.cursor = ""wait"";" & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>")
        ' subm is the function the form's onsubmit calls. This write also closes the head, so the
        ' body rendered next follows it.
        __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & "espere(""Procesando"");" & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab)
        ' Controls(0) is the body added in __BuildControlTree, the page's only parsed child.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The order matters: the resource pointer is set before the tree is built, because the
        ' tree creates resource-based literals.
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Dependencies are attached per instance from the shared list built in the constructor.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so later reads of form, query string and cookie values are
        ' checked for markup-like input.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed constant for this page type.
        Return -2094800768
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        ' Runs the page through the asynchronous page pipeline. EndProcessRequest must receive the
        ' returned result to finish the request.
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' The synchronous path defers entirely to the base page implementation.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
