' Builds and renders an ASP.NET page for entering a new VF terminal. The form holds hidden fields,
' read-only and editable text boxes, validators, a connection-state list, twenty one-character
' option boxes and Aceptar/Cancelar buttons. FrameworkInitialize sets the shared string-resource
' pointer; BuildControlTree then has BuildControlForma call one Build function per control and
' place each between literal HTML fragments, and the form becomes the page's only child. Rendering
' goes through RenderPagina: it reads the session user's option codes from the database, writes
' the head and a JavaScript menu chosen by those codes, and renders the form inside the body.
' Larger blocks of static markup come from slices of one string resource, each addressed by
' absolute offset and length.
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace ASP
    ''' <summary>
    ''' Page handler for the VF terminal form. It fills fields declared in its base class, such as
    ''' CDescripcion and BtnAceptar. It implements IHttpAsyncHandler so the runtime can run it
    ''' through either the synchronous or the asynchronous entry point.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configuracion_vf_alta_vf_aspx
        Inherits Global.gasolinera_configuracion_vf_alta_vf
        Implements IHttpAsyncHandler


        ''' <summary>
        ''' Shared by every instance of the page. The first constructor run sets it, so the resource
        ''' and dependency setup happens once per application domain.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Passed to SetStringResourcePointer in FrameworkInitialize; the constructor sets it to
        ''' Nothing on first use. Every CreateResourceBasedLiteralControl and
        ''' WriteUTF8ResourceString call reads through that pointer.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped form of the four paths listed in the constructor; FrameworkInitialize registers
        ''' it on each request.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/vf/alta_vf.aspx"
            If Not initialized Then
                stringResource = Nothing
                ' An upper bound of 3 gives four slots, indexes 0 to 3, one for each path assigned
                ' below.
                Dim dependencias(3) As String
                dependencias(0) = "~/gasolinera/configuracion/vf/alta_vf.aspx"
                dependencias(1) = "~/gasolinera/configuracion/vf/alta_vf.aspx.vb"
                dependencias(2) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencias(3) = "~/comunes/idents.asp"
                ' Converted once and cached in the shared field, so every later instance reuses
                ' the same wrapped list.
                fileDependencies = Me.GetWrappedFileDependencies(dependencias)
                ' Set only after both shared fields are assigned, so a later instance never skips
                ' setup while they are still unset.
                initialized = True
            End If
            ' ScriptTimeout is measured in seconds and applies to the current request.
            Server.ScriptTimeout = 30000000
            ' Runs the page in ASP compatibility mode, which executes it on a single-threaded
            ' apartment thread.
            AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style handlers by method name,
        ''' so events reach only handlers that are attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildControlIdenvalidar() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            idenvalidar = ctl
            ' The type attribute is written through IAttributeAccessor, so it goes into the
            ' control's attribute collection just as a markup attribute would.
            DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "idenvalidar"
            ctl.Name = "idenvalidar"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlIdenvalidar2() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            idenvalidar2 = ctl
            DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "idenvalidar2"
            ctl.Name = "idenvalidar2"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlAdaptador() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            adaptador = ctl
            DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "adaptador"
            ctl.Name = "adaptador"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlOpcion() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            opcion = ctl
            DirectCast(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "opcion"
            ctl.Name = "opcion"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlTitulo() As Label
            Dim ctl As New Label()
            Titulo = ctl
            ' The skin is applied before any property is set, so the explicit settings below
            ' override whatever the theme's skin assigns. Every web-control Build function here
            ' keeps this order; the HTML controls skip the call.
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Titulo"
            Dim parser As IParserAccessor = ctl
            ' The caption is added as a child literal, which the Label renders as its content.
            parser.AddParsedSubObject(New LiteralControl(" Alta Terminal VF"))
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumUsuario() As TextBox
            Dim ctl As New TextBox()
            CNumUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumUsuario"
            ' Created but not rendered, so server code can read or set CNumUsuario while it stays
            ' out of the HTML.
            ctl.Visible = False
            ctl.Columns = 1
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlLUsuario() As Label
            Dim ctl As New Label()
            LUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LUsuario"
            ctl.CssClass = "Labels"
            Dim parser As IParserAccessor = ctl
            ' The label starts with the literal text Undefined as child content and shows it until
            ' server code gives it other text.
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumTerminal() As TextBox
            Dim ctl As New TextBox()
            CNumTerminal = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumTerminal"
            ctl.Columns = 20
            ctl.MaxLength = 20
            ' A ReadOnly TextBox ignores posted values. CNumTerminal keeps what the server put in
            ' it across postbacks, not what the browser sends.
            ctl.ReadOnly = True
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCPrograma() As TextBox
            Dim ctl As New TextBox()
            CPrograma = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CPrograma"
            ' MaxLength 16 limits typed input to 16 characters; Columns 40 only sets the displayed
            ' width.
            ctl.MaxLength = 16
            ctl.Columns = 40
            ctl.ReadOnly = True
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCDescripcion() As TextBox
            Dim ctl As New TextBox()
            CDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ' Editable description limited to 20 characters. VDescripcion and REDescripcion both
            ' refer to it by this ID, so renaming it breaks both.
            ctl.ID = "CDescripcion"
            ctl.Columns = 20
            ctl.MaxLength = 20
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlVDescripcion() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            VDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "VDescripcion"
            ctl.ErrorMessage = "*"
            ctl.ControlToValidate = "CDescripcion"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlREDescripcion() As RegularExpressionValidator
            Dim ctl As New RegularExpressionValidator()
            REDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "REDescripcion"
            ctl.ErrorMessage = "Error"
            ctl.ControlToValidate = "CDescripcion"
            ' The validator must match the whole value. Allowed characters are letters (including
            ' ñ and accented vowels), digits, underscore, dot, hyphen, #, @, +, a literal [ and
            ' whitespace. For example, Caja 1-A matches, while a,b fails because the comma is
            ' outside the class.
            ctl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCVersion() As TextBox
            Dim ctl As New TextBox()
            CVersion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CVersion"
            ctl.MaxLength = 16
            ctl.Columns = 40
            ' Read-only like CPrograma, so the version shown is the server's value on every
            ' postback.
            ctl.ReadOnly = True
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCDireccionIP() As TextBox
            Dim ctl As New TextBox()
            CDireccionIP = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CDireccionIP"
            ctl.Columns = 20
            ' No validator in this form targets this field, so only MaxLength 20 bounds what can
            ' be typed.
            ctl.MaxLength = 20
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCNumSerie() As TextBox
            Dim ctl As New TextBox()
            CNumSerie = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumSerie"
            ' No Columns setting, so the box uses the default width; typed input stops at 16
            ' characters.
            ctl.MaxLength = 16
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlVDescripcion0() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            VDescripcion0 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "VDescripcion0"
            ctl.ErrorMessage = "*"
            ctl.ControlToValidate = "CNumSerie"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlREDescripcion0() As RegularExpressionValidator
            Dim ctl As New RegularExpressionValidator()
            REDescripcion0 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "REDescripcion0"
            ctl.ErrorMessage = "Error"
            ctl.ControlToValidate = "CNumSerie"
            ' After whole-value matching, (\d*)* accepts only strings made entirely of digits:
            ' 00123 passes and 12A fails. Empty input is left to VDescripcion0.
            ctl.ValidationExpression = "(\d*)*"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildItemDesconectada() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "Desconectada"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildItemConexionOk() As ListItem
            Dim item As New ListItem()
            ' Conexion OK is the preselected item, so a fresh form posts value 1 unless the user
            ' changes the list.
            item.Selected = True
            item.Value = "1"
            item.Text = "Conexion OK"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildItemConexionError() As ListItem
            Dim item As New ListItem()
            item.Value = "2"
            item.Text = "Conexion Error"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildItemsEstadoConexion(ByVal items As ListItemCollection)
            Dim itemDesconectada As ListItem = BuildItemDesconectada()
            items.Add(itemDesconectada)
            Dim itemConexionOk As ListItem = BuildItemConexionOk()
            items.Add(itemConexionOk)
            Dim itemConexionError As ListItem = BuildItemConexionError()
            items.Add(itemConexionError)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlCEstadoConexion() As DropDownList
            Dim ctl As New DropDownList()
            CEstadoConexion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CEstadoConexion"
            BuildItemsEstadoConexion(ctl.Items)
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion1() As TextBox
            Dim ctl As New TextBox()
            COpcion1 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion1"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion2() As TextBox
            Dim ctl As New TextBox()
            COpcion2 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion2"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion3() As TextBox
            Dim ctl As New TextBox()
            COpcion3 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion3"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ' Read-only, so its default of 0 survives postback whatever the browser submits.
            ctl.ReadOnly = True
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion4() As TextBox
            Dim ctl As New TextBox()
            COpcion4 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion4"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion5() As TextBox
            Dim ctl As New TextBox()
            COpcion5 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion5"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion6() As TextBox
            Dim ctl As New TextBox()
            COpcion6 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion6"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion7() As TextBox
            Dim ctl As New TextBox()
            COpcion7 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion7"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion8() As TextBox
            Dim ctl As New TextBox()
            COpcion8 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion8"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion9() As TextBox
            Dim ctl As New TextBox()
            COpcion9 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion9"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion10() As TextBox
            Dim ctl As New TextBox()
            COpcion10 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion10"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion11() As TextBox
            Dim ctl As New TextBox()
            COpcion11 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion11"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion12() As TextBox
            Dim ctl As New TextBox()
            COpcion12 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion12"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion13() As TextBox
            Dim ctl As New TextBox()
            COpcion13 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion13"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion14() As TextBox
            Dim ctl As New TextBox()
            COpcion14 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion14"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion15() As TextBox
            Dim ctl As New TextBox()
            COpcion15 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion15"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion16() As TextBox
            Dim ctl As New TextBox()
            COpcion16 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion16"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion17() As TextBox
            Dim ctl As New TextBox()
            COpcion17 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion17"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion18() As TextBox
            Dim ctl As New TextBox()
            COpcion18 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion18"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion19() As TextBox
            Dim ctl As New TextBox()
            COpcion19 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion19"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlCOpcion20() As TextBox
            Dim ctl As New TextBox()
            COpcion20 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "COpcion20"
            ctl.Columns = 2
            ctl.MaxLength = 1
            ctl.Text = "0"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtnAceptar() As Button
            Dim ctl As New Button()
            BtnAceptar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnAceptar"
            ctl.Width = New Unit(70.0R, UnitType.Pixel)
            ctl.Text = "Aceptar"
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtnCancelar() As Button
            Dim ctl As New Button()
            BtnCancelar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnCancelar"
            ctl.Width = New Unit(70.0R, UnitType.Pixel)
            ctl.Text = "Cancelar"
            ' Cancelar skips validation, so it can post back even when the description or the
            ' serial number is empty or malformed.
            ctl.CausesValidation = False
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlForma() As HtmlForm
            Dim ctl As New HtmlForm()
            forma = ctl
            ctl.ID = "forma"
            ctl.Name = "forma"
            ' Submitting calls subm(), which RenderPagina defines in the head with an empty body,
            ' so the submission goes ahead unchanged.
            DirectCast(ctl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            parser.AddParsedSubObject(BuildControlIdenvalidar())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildControlIdenvalidar2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildControlAdaptador())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildControlOpcion())
            ' The first resource slice runs from offset 0 with length 1003. The next slice, at offset
            ' 1003, starts where it ends.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
            ' The outer TablaPrincipal table opened here is closed by the last literal in this
            ' function.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            parser.AddParsedSubObject(BuildControlTitulo())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlCNumUsuario())
            ' Opens the TablaSecAzul table; its header row holds Datos Generales and, after this
            ' literal, the user label.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            parser.AddParsedSubObject(BuildControlLUsuario())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Terminal</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCNumTerminal())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Programa</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlCPrograma())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCDescripcion())
            ' Both description validators follow the box directly, so their * and Error messages
            ' appear beside it.
            parser.AddParsedSubObject(BuildControlVDescripcion())
            parser.AddParsedSubObject(BuildControlREDescripcion())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Version</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlCVersion())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Direccion IP</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCDireccionIP())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td>&nbsp;</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>No. Serie</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlCNumSerie())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlVDescripcion0())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(48, " "c)))
            parser.AddParsedSubObject(BuildControlREDescripcion0())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Estado Conexion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlCEstadoConexion())
            ' This slice ends at 1003 + 482 = 1485, the first offset RenderPagina reads, so the
            ' form's two slices and the page's slices lie end to end.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1003, 482, True))
            parser.AddParsedSubObject(BuildControlCOpcion1())
            ' Each option box is followed by a literal that closes its cell and opens the next
            ' labelled cell. After every fifth box the literal also closes and reopens a row,
            ' which gives four rows of five boxes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Impresion de Tickets</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Reinicio</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Configuracion</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion4())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 5</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion5())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 6</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion6())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 7</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion7())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 8</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion8())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 9</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion9())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 10</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion10())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 11</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion11())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 12</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion12())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 13</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion13())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 14</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion14())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 15</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion15())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 16</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion16())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 17</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion17())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 18</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion18())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 19</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion19())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "<td>Opcion 20</td>" & vbCrLf & StrDup(10, vbTab) & "<td>" & vbCrLf & StrDup(44, " "c)))
            parser.AddParsedSubObject(BuildControlCOpcion20())
            ' Closes the options table and its fieldset, then opens the button row, where Aceptar
            ' and Cancelar share the second two-column cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(44, " "c) & "</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(10, vbTab) & "</fieldset></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">&nbsp;</td>" & vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
            parser.AddParsedSubObject(BuildControlBtnAceptar())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            parser.AddParsedSubObject(BuildControlBtnCancelar())
            ' Closes every table opened earlier in this function, back out to the outer
            ' TablaPrincipal.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
            Return ctl
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal pagina As gasolinera_configuracion_vf_alta_vf_aspx)
            InitializeCulture()
            Dim formulario As HtmlForm = BuildControlForma()
            Dim parser As IParserAccessor = pagina
            parser.AddParsedSubObject(formulario)
            ' From here on, the page renders through RenderPagina, and the form appears only where
            ' RenderPagina calls RenderControl on it.
            pagina.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPagina))
        End Sub

        ''' <summary>
        ''' Writes the whole response in this order: head resource slices, a permission query, a
        ''' script block of aI menu calls chosen by the permissions, more resource slices, then the
        ''' body with the form. Slices are addressed by absolute offset, so skipping the two
        ''' conditional ones does not shift the rest.
        ''' </summary>
        Private Sub RenderPagina(ByVal escritor As HtmlTextWriter, ByVal contenedor As Control)
            ' This slice covers 1485 + 431 = 1916, the start of the next unconditional slice.
            Me.WriteUTF8ResourceString(escritor, 1485, 431, True)
            ' A missing session entry gives Nothing here, which the parameter line below replaces.
            Dim identificador As String = CStr(Session("idenvalidar"))
            Dim conexion As SqlConnection = Nothing
            Dim comando As New SqlCommand()
            Dim lector As SqlDataReader = Nothing
            ' The connection string comes from application state under the key Conexion.
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            Dim sql As String = ""
            ' Each flag starts False and becomes True only when a matching option code appears in
            ' the query result. No code path sets a flag back to False.
            Dim permisoImportarEmpresas As Boolean = False
            Dim permisoTransferirDepto As Boolean = False
            Dim permisoBajaCentro As Boolean = False
            Dim permisoCentro112 As Boolean = False
            Dim permisoModificarCentro As Boolean = False
            Dim permisoConsultaCentro As Boolean = False
            Dim permisoConfiguracion As Boolean = False
            Dim permisoAjusteSaldo As Boolean = False
            Dim permiso57 As Boolean = False
            Dim permiso59 As Boolean = False
            Dim permiso61 As Boolean = False
            Dim permisoReportes As Boolean = False
            Dim permisoVales As Boolean = False
            Dim permiso130 As Boolean = False
            Dim permiso131 As Boolean = False
            Dim permiso69 As Boolean = False

            ' Created before the Try, so the Finally block can close it. An exception from the
            ' constructor itself never reaches the Finally.
            conexion = New SqlConnection(cadenaConexion)
            Try
            conexion.Open()
            comando.Connection = conexion
            ' The left outer join keeps the user row even when no TOpcionesAut row exists. In that
            ' case opcion is database null, its text matches no Case, and all flags stay False.
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = sql
            ' A missing session value is sent as an empty string, so the parameter always has a
            ' value and the identifier never enters the SQL text.
            comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
            lector = comando.ExecuteReader()
            ' One row arrives per granted option, and duplicates only set the same flag again. For
            ' example, rows with opcion 91 and 63 set permisoConfiguracion and permisoReportes,
            ' and the menu then gets the Configuracion, Reportes and Facturacion entries.
            While lector.Read()
                ' Codes are compared as text and map to flags: 12 importing companies, 95
                ' department transfer, 91 configuration, 111 removal, 112 the extra menu slice,
                ' 113 modification, 114 query, 63 reports, 137 vales and 107 balance adjustment.
                ' Codes 57, 59, 61, 69, 130 and 131 each set their own flag.
                Select Case lector("opcion").ToString()
                    Case "12"
                        permisoImportarEmpresas = True
                    Case "69"
                        permiso69 = True
                    Case "95"
                        permisoTransferirDepto = True
                    Case "91"
                        permisoConfiguracion = True
                    Case "111"
                        permisoBajaCentro = True
                    Case "112"
                        permisoCentro112 = True
                    Case "113"
                        permisoModificarCentro = True
                    Case "114"
                        permisoConsultaCentro = True
                    Case "57"
                        permiso57 = True
                    Case "59"
                        permiso59 = True
                    Case "61"
                        permiso61 = True
                    Case "63"
                        permisoReportes = True
                    Case "137"
                        permisoVales = True
                    Case "130"
                        permiso130 = True
                    Case "131"
                        permiso131 = True
                    Case "107"
                        permisoAjusteSaldo = True
                End Select
            End While
            Finally
            ' Runs whether or not the query throws: the reader is closed first when one was
            ' opened, then the connection.
            If lector IsNot Nothing Then lector.Close()
            conexion.Close()
            End Try

            ' This slice runs from 1916 to 3933. The script tags written after it load the menu
            ' library and open the block of aI calls.
            Me.WriteUTF8ResourceString(escritor, 1916, 2017, True)
            escritor.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            If permisoConfiguracion Then
                escritor.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If permisoReportes Then
                escritor.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            ' Centros Selvoto is written for every user, regardless of flags.
            escritor.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            ' permisoConfiguracion gates two entries: Configuracion above and Facturacion here.
            If permisoConfiguracion Then
                escritor.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If permisoVales Then
                escritor.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            ' The slice from 3933 to 5779 sits between the top-level entries and the centre
            ' entries.
            Me.WriteUTF8ResourceString(escritor, 3933, 1846, True)
            ' Alta here and Modificacion below both depend on permisoModificarCentro. Baja and
            ' Consulta pass their codes 111 and 114 on in the URL as opcion.
            If permisoModificarCentro Then
                escritor.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If permisoBajaCentro Then
                escritor.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If permisoConsultaCentro Then
                escritor.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If permisoModificarCentro Then
                escritor.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            ' Usuarios Remotos appears when any one of the three centre flags is set. Or evaluates
            ' all three operands, which gives the same result as OrElse for these Boolean locals.
            If permisoModificarCentro Or permisoBajaCentro Or permisoConsultaCentro Then
                escritor.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            ' This slice runs from 5779 to 6515, just before the department-transfer and import
            ' entries.
            Me.WriteUTF8ResourceString(escritor, 5779, 736, True)
            If permisoTransferirDepto Then
                escritor.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If permisoImportarEmpresas Then
                escritor.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            ' The two conditional slices, 6515 + 567 = 7082 and 7082 + 321 = 7403, are adjacent.
            ' When a flag is False its slice is skipped and nothing else moves, because each call
            ' gives its own start offset.
            If permisoCentro112 Then
                Me.WriteUTF8ResourceString(escritor, 6515, 567, True)
            End If
            If permisoConfiguracion Then
                Me.WriteUTF8ResourceString(escritor, 7082, 321, True)
            End If
            If permisoAjusteSaldo Then
                ' One flag adds two entries: the balance adjustment and the cut for credit
                ' companies.
                escritor.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            ' Closes the script block opened after the 1916 slice, so every aI call must stay
            ' above this line.
            escritor.Write(vbCrLf & "</script>")
            ' The last slice runs from 7403 to 7403 + 1140 = 8543; it is the only one written with
            ' False as the final argument.
            Me.WriteUTF8ResourceString(escritor, 7403, 1140, False)
            ' Defines subm(), the function the form's onsubmit calls, then closes the head and
            ' opens the body.
            escritor.Write(vbCrLf & StrDup(2, vbTab) & "<script language=""JavaScript"" src=""/privivan/js/ocultar.js""></script>" & vbCrLf & StrDup(2, vbTab) & "<SCRIPT language=""JavaScript"" src=""/privivan/js/listas3.js""></SCRIPT>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
            ' Index 0 is the form added in BuildControlTree, the page's only child. Adding another
            ' child before it would change what is rendered here.
            contenedor.Controls(0).RenderControl(escritor)
            escritor.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>")
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so form values, the query string and cookies are
            ' checked for markup-like content when they are read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1764125260
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
