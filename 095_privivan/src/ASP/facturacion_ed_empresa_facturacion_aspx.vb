Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Builds and renders a page for editing an organization's data, titled "Modificacion de
    ''' Empresas". The page is a single HtmlForm that holds hidden inputs, text boxes with required
    ''' and pattern validators, a state drop-down, a multi-select list that the browser fills, and
    ''' Accept and Cancel buttons, all added in the order they appear in the output. At render time,
    ''' one database connection is used to read the current user's authorized option codes, using
    ''' the session identifier, and a few configuration values. Those results decide which entries
    ''' of a JavaScript menu get written, and some of them are stored in Session.
    ''' FrameworkInitialize points the string resource, builds the control tree and attaches the
    ''' custom render method, which then writes the menu and renders the form itself.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class facturacion_ed_empresa_facturacion_aspx
        Inherits privivan.ed_empresa_facturacion
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared by every instance of the page: it becomes True once the first instance has built
        ''' the dependency list, so later constructions skip that block.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Shared string-resource holder. The constructor sets it to Nothing and
        ''' FrameworkInitialize hands it to SetStringResourcePointer before any resource-based
        ''' literal or WriteUTF8ResourceString call uses it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped file-dependency object, built once from the path list and then re-attached by
        ''' FrameworkInitialize on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the page's virtual path and builds the shared dependency list on first use. It also
        ''' sets the script timeout and ASP compatibility mode on every instance.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Relative paths, including the entries of the dependency list, are resolved against
            ' this application-relative location.
            Me.AppRelativeVirtualPath = "~/facturacion/ed_empresa_facturacion.aspx"
            If (__initialized = False) Then
                __stringResource = Nothing
                ' VB array bounds are inclusive, so dependencies(7) holds eight slots, indexes 0
                ' through 7, one for each assignment below.
                Dim dependencies(7) As String
                dependencies(0) = "~/facturacion/ed_empresa_facturacion.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/facturacion/ed_empresa_facturacion.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba_operacion.aspx"
                dependencies(5) = "~/comunes/arriba.asp"
                dependencies(6) = "~/comunes/idents.asp"
                dependencies(7) = "~/comunes/bandamagnetica.htm"
                ' Only the wrapped form of the list is kept. AddWrappedFileDependencies takes this
                ' object back in FrameworkInitialize.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This runs outside the initialization guard, so the timeout is applied again on every
            ' request. HttpServerUtility.ScriptTimeout is expressed in seconds.
            Me.Server.ScriptTimeout = 30000000
            ' AspCompatMode runs the request on a single-threaded apartment thread, as classic COM
            ' components require.
            Me.AspCompatMode = True
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events such as Page_Load, so any
        ''' such handler must be attached explicitly to run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Creates the hidden input idenvalidar. Every builder below follows the same order: assign
        ''' the page field first, then set the properties, then return the control so the caller can
        ''' add it to its parent.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.idenvalidar = ctrl
            ' Writes the type attribute explicitly, so the rendered tag carries type="hidden".
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ' Name is the key the value is posted under, so Request.Form("idenvalidar") finds this
            ' field.
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ' Stores the control in the page field idenvalidar2 before configuring it, the same
            ' way the other builders do.
            Me.idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ' The hidden input adaptador is posted under its own name, like the other hidden
            ' fields of the form.
            Me.adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ' The hidden input opcion is posted under the name "opcion".
            Me.opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates the title label. Its text is added as a parsed child literal instead of through
        ''' the Text property, so the label renders that literal as its content.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Me.Titulo = ctrl
            ' ApplyStyleSheetSkin applies any theme skin before the local properties are set, so
            ' the properties set below win over the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Modificacion de Empresas"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates a text box hidden from the user. With Visible False it is left out of the HTML
        ''' entirely, so the browser neither shows nor posts it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEmpresa() As TextBox
            Dim ctrl As New TextBox()
            Me.CNumEmpresa = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEmpresa"
            ctrl.Visible = False
            ' Columns only sets the rendered width. It does not limit the value length.
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            ' CNumUsuario is set up the same way as CNumEmpresa: invisible, never rendered, and
            ' one column wide.
            Dim ctrl As New TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates an invisible text box that starts with the text "0" until server code changes
        ''' it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBanderaBM() As TextBox
            Dim ctrl As New TextBox()
            Me.BanderaBM = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BanderaBM"
            ctrl.Visible = False
            ctrl.Columns = 1
            ' "0" is the starting value. Being invisible, the control never shows it or receives
            ' it from the browser.
            ctrl.Text = "0"
            Return ctrl
        End Function

        ''' <summary>
        ''' Label that shows the user next to the "Usuario:" heading. It reads "Undefined" until
        ''' server code replaces the text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ' CssClass renders as the class attribute "Labels" on the generated span.
            ctrl.CssClass = "Labels"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRazonSocial() As TextBox
            Dim ctrl As New TextBox()
            Me.CRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRazonSocial"
            ctrl.Columns = 40
            ctrl.MaxLength = 60
            ' TabIndex 1 makes this the first stop in the keyboard tab order. The fields below
            ' continue the sequence.
            ctrl.TabIndex = 1S
            Return ctrl
        End Function

        ''' <summary>
        ''' Required check for CRazonSocial, showing "*". Regular-expression validators skip empty
        ''' input, so this validator is the only thing that rejects a blank value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRRazonSocial() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.RRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RRazonSocial"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CRazonSocial"
            Return ctrl
        End Function

        ''' <summary>
        ''' Pattern check for CRazonSocial. The whole value must match the expression, not just a
        ''' part of it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVRazonSocial() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.VRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VRazonSocial"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CRazonSocial"
            ' The character class allows ASCII letters, accented vowels, ñ, digits and the
            ' characters [ _ . - # & @ +, plus runs of whitespace. For example, "Gas & Diesel #2"
            ' matches, while "Gas, S.A." fails on the comma.
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#&@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCSiglas() As TextBox
            Dim ctrl As New TextBox()
            Me.CSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSiglas"
            ctrl.MaxLength = 10
            ctrl.TabIndex = 2S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRSiglas() As RequiredFieldValidator
            ' Required check for CSiglas, showing "*" when the box is empty.
            Dim ctrl As New RequiredFieldValidator()
            Me.RSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RSiglas"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CSiglas"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVSiglas() As RegularExpressionValidator
            ' Pattern check for CSiglas, using a character class like the one for CRazonSocial.
            Dim ctrl As New RegularExpressionValidator()
            Me.VSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VSiglas"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CSiglas"
            ' This class has no '&'. For example, "A&B" passes VRazonSocial but fails here.
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDireccion() As TextBox
            Dim ctrl As New TextBox()
            Me.CDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDireccion"
            ctrl.Columns = 40
            ctrl.MaxLength = 50
            ctrl.TabIndex = 3S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRDireccion() As RequiredFieldValidator
            ' Required check for CDireccion, showing "*".
            Dim ctrl As New RequiredFieldValidator()
            Me.RDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RDireccion"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CDireccion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVDireccion() As RegularExpressionValidator
            ' CDireccion uses the same pattern as CSiglas, so '&' and commas are rejected.
            Dim ctrl As New RegularExpressionValidator()
            Me.VDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VDireccion"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CDireccion"
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCColonia() As TextBox
            Dim ctrl As New TextBox()
            Me.CColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CColonia"
            ctrl.MaxLength = 40
            ' SetAttribute writes the raw style attribute unchanged into the rendered tag.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.TabIndex = 4S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRColonia() As RequiredFieldValidator
            ' Required check for CColonia. It carries the same inline Z-INDEX style as its input.
            Dim ctrl As New RequiredFieldValidator()
            Me.RColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RColonia"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CColonia"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVColonia() As RegularExpressionValidator
            ' Pattern check for CColonia, with the same character set as CDireccion.
            Dim ctrl As New RegularExpressionValidator()
            Me.VColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VColonia"
            ctrl.ErrorMessage = "Error"
            ctrl.ControlToValidate = "CColonia"
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCCiudad() As TextBox
            Dim ctrl As New TextBox()
            Me.CCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CCiudad"
            ctrl.TabIndex = 5S
            ctrl.Columns = 40
            ctrl.MaxLength = 20
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRCiudad() As RequiredFieldValidator
            ' Required check for CCiudad. The style attribute is set before the ID here, which
            ' makes no difference to the rendered output.
            Dim ctrl As New RequiredFieldValidator()
            Me.RCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "RCiudad"
            ctrl.ControlToValidate = "CCiudad"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVCiudad() As RegularExpressionValidator
            ' Pattern check for CCiudad, with the same character set as CDireccion.
            Dim ctrl As New RegularExpressionValidator()
            Me.VCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "VCiudad"
            ctrl.ControlToValidate = "CCiudad"
            ctrl.ErrorMessage = "Error"
            ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCEstado() As DropDownList
            Dim ctrl As New DropDownList()
            Me.CEstado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEstado"
            ctrl.TabIndex = 6S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREstado() As RequiredFieldValidator
            ' A RequiredFieldValidator on a DropDownList fails when the selected value equals
            ' InitialValue, which is empty by default. An item whose value is empty therefore
            ' counts as "not chosen".
            Dim ctrl As New RequiredFieldValidator()
            Me.REstado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "REstado"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CEstado"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCCodigoPostal() As TextBox
            Dim ctrl As New TextBox()
            Me.CCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCodigoPostal"
            ctrl.MaxLength = 5
            ctrl.TabIndex = 7S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRCodigoPostal() As RequiredFieldValidator
            ' Required check for CCodigoPostal, showing "*".
            Dim ctrl As New RequiredFieldValidator()
            Me.RCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RCodigoPostal"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CCodigoPostal"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVCodigoPostal() As RegularExpressionValidator
            ' Digits-only check for CCodigoPostal, with the message "Numeros".
            Dim ctrl As New RegularExpressionValidator()
            Me.VCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VCodigoPostal"
            ctrl.ErrorMessage = "Numeros"
            ctrl.ControlToValidate = "CCodigoPostal"
            ' The whole value must be digits. For example, "06600" passes and "0660A" fails.
            ' Length is limited only by MaxLength in the browser.
            ctrl.ValidationExpression = "\d*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRFC() As TextBox
            Dim ctrl As New TextBox()
            Me.CRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRFC"
            ctrl.MaxLength = 13
            ctrl.TabIndex = 8S
            ctrl.Columns = 15
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRFC2() As TextBox
            Dim ctrl As New TextBox()
            Me.CRFC2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRFC2"
            ctrl.Columns = 1
            ctrl.MaxLength = 5
            ctrl.TabIndex = 9S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRRFC() As RequiredFieldValidator
            ' Required check for CRFC only. CRFC2 has no required validator.
            Dim ctrl As New RequiredFieldValidator()
            Me.RRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RRFC"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CRFC"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVRFC() As RegularExpressionValidator
            ' Format check for CRFC. The error message shows a sample value in the expected shape.
            Dim ctrl As New RegularExpressionValidator()
            Me.VRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VRFC"
            ctrl.ErrorMessage = "XAXX010101000"
            ctrl.ControlToValidate = "CRFC"
            ' This pattern needs 3 or 4 letters (or '&' or a space), then 6 digits, then 3
            ' letters, digits or '&', for 12 or 13 characters in all. For example, "ABC010101XY1"
            ' (3+6+3) passes, and "ABC01010XY1" fails because it has only five digits.
            ctrl.ValidationExpression = "[A-Za-z& ]{3,4}[0-9]{6}[A-Za-z0-9&]{3}"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVRFC2() As RegularExpressionValidator
            ' Pattern check for CRFC2, with the message "SIST".
            Dim ctrl As New RegularExpressionValidator()
            Me.VRFC2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VRFC2"
            ctrl.ErrorMessage = "SIST"
            ctrl.ControlToValidate = "CRFC2"
            ' Only letters, digits, '[' and whitespace pass. For example, "A1B2" passes and "A-1"
            ' fails.
            ctrl.ValidationExpression = "([[a-zA-Z0-9]*\d*\s*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTelefono() As TextBox
            Dim ctrl As New TextBox()
            Me.CTelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTelefono"
            ctrl.MaxLength = 15
            ctrl.TabIndex = 10S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVTelefono() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.VTelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VTelefono"
            ctrl.ErrorMessage = "555-000-00-00"
            ctrl.ControlToValidate = "CTelefono"
            ' Only digits and hyphens are allowed, in any mix. For example, "555-123-4567" passes
            ' and "(555) 1234" fails. Empty input is skipped, so an empty field is accepted.
            ctrl.ValidationExpression = "((-)*\d*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCCURP() As TextBox
            Dim ctrl As New TextBox()
            Me.CCURP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCURP"
            ctrl.Columns = 15
            ctrl.MaxLength = 18
            ctrl.TabIndex = 11S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRECURP() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.RECURP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RECURP"
            ctrl.ErrorMessage = "XEXX010101HNEXXXA4"
            ctrl.ControlToValidate = "CCURP"
            ' \w* allows letters, digits and underscore only. For example, "ABCD010101HDFXYZ09"
            ' passes and any value with a hyphen or space fails.
            ctrl.ValidationExpression = "\w*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFax() As TextBox
            Dim ctrl As New TextBox()
            Me.CFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFax"
            ctrl.MaxLength = 15
            ctrl.TabIndex = 12S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVFax() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.VFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VFax"
            ctrl.ErrorMessage = "555-000-00-00"
            ctrl.ControlToValidate = "CFax"
            ' Same digits-and-hyphens rule as VTelefono, checked against CFax.
            ctrl.ValidationExpression = "((-)*\d*)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCCodAccesoRem() As TextBox
            Dim ctrl As New TextBox()
            Me.CCodAccesoRem = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCodAccesoRem"
            ctrl.Columns = 15
            ' FromArgb(224, 224, 224) is an opaque light grey, rendered as an inline
            ' background-color style.
            ctrl.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCEmail() As TextBox
            Dim ctrl As New TextBox()
            Me.CEmail = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEmail"
            ctrl.MaxLength = 70
            ctrl.TabIndex = 14S
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVFax0() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Me.VFax0 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VFax0"
            ctrl.ErrorMessage = "mi_correo@servidor.example"
            ctrl.ControlToValidate = "CEmail"
            ctrl.ValidationExpression = "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlIDBandasMagneticas() As HtmlSelect
            Dim ctrl As New HtmlSelect()
            Me.IDBandasMagneticas = ctrl
            ctrl.ID = "IDBandasMagneticas"
            ' With Multiple True, the browser posts only the selected options. This is why subm()
            ' selects every option before the form is submitted.
            ctrl.Multiple = True
            ctrl.Size = 6
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLError() As Label
            Dim ctrl As New Label()
            Me.LError = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LError"
            ctrl.ForeColor = System.Drawing.Color.Red
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As New Button()
            Me.BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ' New Unit(70.0, Pixel) renders as a 70px width style.
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            ctrl.Text = "Aceptar"
            ctrl.TabIndex = 14S
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            ' Cancel button, the last stop in the tab order.
            Dim ctrl As New Button()
            Me.BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            ctrl.Text = "Cancelar"
            ' Skipping validation lets Cancel post back even when required fields are empty or
            ' fail their patterns.
            ctrl.CausesValidation = False
            ctrl.TabIndex = 15S
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ' The name "forma" is what lets the closing script reach document.forma.CRazonSocial.
            ctrl.Name = "forma"
            ' subm() is defined in the script that the render method writes. It selects every
            ' option of IDBandasMagneticas so all of them are posted.
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            Dim ctlIdenvalidar As HtmlInputHidden = Me.__BuildControlidenvalidar()
            parser.AddParsedSubObject(ctlIdenvalidar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlIdenvalidar2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(ctlIdenvalidar2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlAdaptador As HtmlInputHidden = Me.__BuildControladaptador()
            parser.AddParsedSubObject(ctlAdaptador)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim ctlOpcion As HtmlInputHidden = Me.__BuildControlopcion()
            parser.AddParsedSubObject(ctlOpcion)
            ' Inserts static markup from the page's string resource, taken from the given offset
            ' and length.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(ctlTitulo)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            Dim ctlCNumEmpresa As TextBox = Me.__BuildControlCNumEmpresa()
            parser.AddParsedSubObject(ctlCNumEmpresa)
            Dim ctlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctlCNumUsuario)
            Dim ctlBanderaBM As TextBox = Me.__BuildControlBanderaBM()
            parser.AddParsedSubObject(ctlBanderaBM)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctlLUsuario)
            ' The inner table gets the id T1, which the closing script passes to ver() to clear
            ' its display style.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Razon Social</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCRazonSocial As TextBox = Me.__BuildControlCRazonSocial()
            parser.AddParsedSubObject(ctlCRazonSocial)
            Dim ctlRRazonSocial As RequiredFieldValidator = Me.__BuildControlRRazonSocial()
            parser.AddParsedSubObject(ctlRRazonSocial)
            Dim ctlVRazonSocial As RegularExpressionValidator = Me.__BuildControlVRazonSocial()
            parser.AddParsedSubObject(ctlVRazonSocial)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Nombre Corto</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCSiglas As TextBox = Me.__BuildControlCSiglas()
            parser.AddParsedSubObject(ctlCSiglas)
            Dim ctlRSiglas As RequiredFieldValidator = Me.__BuildControlRSiglas()
            parser.AddParsedSubObject(ctlRSiglas)
            Dim ctlVSiglas As RegularExpressionValidator = Me.__BuildControlVSiglas()
            parser.AddParsedSubObject(ctlVSiglas)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Direccion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCDireccion As TextBox = Me.__BuildControlCDireccion()
            parser.AddParsedSubObject(ctlCDireccion)
            Dim ctlRDireccion As RequiredFieldValidator = Me.__BuildControlRDireccion()
            parser.AddParsedSubObject(ctlRDireccion)
            Dim ctlVDireccion As RegularExpressionValidator = Me.__BuildControlVDireccion()
            parser.AddParsedSubObject(ctlVDireccion)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Colonia</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCColonia As TextBox = Me.__BuildControlCColonia()
            parser.AddParsedSubObject(ctlCColonia)
            Dim ctlRColonia As RequiredFieldValidator = Me.__BuildControlRColonia()
            parser.AddParsedSubObject(ctlRColonia)
            Dim ctlVColonia As RegularExpressionValidator = Me.__BuildControlVColonia()
            parser.AddParsedSubObject(ctlVColonia)
            ' The CCiudad row is padded with newline-and-tab literals between its controls. That
            ' changes only whitespace, not layout.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Municipio/Delegacion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(12, vbTab)))
            Dim ctlCCiudad As TextBox = Me.__BuildControlCCiudad()
            parser.AddParsedSubObject(ctlCCiudad)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
            Dim ctlRCiudad As RequiredFieldValidator = Me.__BuildControlRCiudad()
            parser.AddParsedSubObject(ctlRCiudad)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab)))
            Dim ctlVCiudad As RegularExpressionValidator = Me.__BuildControlVCiudad()
            parser.AddParsedSubObject(ctlVCiudad)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Estado</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCEstado As DropDownList = Me.__BuildControlCEstado()
            parser.AddParsedSubObject(ctlCEstado)
            Dim ctlREstado As RequiredFieldValidator = Me.__BuildControlREstado()
            parser.AddParsedSubObject(ctlREstado)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Código Postal</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCCodigoPostal As TextBox = Me.__BuildControlCCodigoPostal()
            parser.AddParsedSubObject(ctlCCodigoPostal)
            Dim ctlRCodigoPostal As RequiredFieldValidator = Me.__BuildControlRCodigoPostal()
            parser.AddParsedSubObject(ctlRCodigoPostal)
            Dim ctlVCodigoPostal As RegularExpressionValidator = Me.__BuildControlVCodigoPostal()
            parser.AddParsedSubObject(ctlVCodigoPostal)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>RFC</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            ' Both RFC boxes share one cell. The required and pattern validators follow them,
            ' separated by a whitespace literal.
            Dim ctlCRFC As TextBox = Me.__BuildControlCRFC()
            parser.AddParsedSubObject(ctlCRFC)
            Dim ctlCRFC2 As TextBox = Me.__BuildControlCRFC2()
            parser.AddParsedSubObject(ctlCRFC2)
            Dim ctlRRFC As RequiredFieldValidator = Me.__BuildControlRRFC()
            parser.AddParsedSubObject(ctlRRFC)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim ctlVRFC As RegularExpressionValidator = Me.__BuildControlVRFC()
            parser.AddParsedSubObject(ctlVRFC)
            Dim ctlVRFC2 As RegularExpressionValidator = Me.__BuildControlVRFC2()
            parser.AddParsedSubObject(ctlVRFC2)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Teléfono</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCTelefono As TextBox = Me.__BuildControlCTelefono()
            parser.AddParsedSubObject(ctlCTelefono)
            Dim ctlVTelefono As RegularExpressionValidator = Me.__BuildControlVTelefono()
            parser.AddParsedSubObject(ctlVTelefono)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>CURP</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCCURP As TextBox = Me.__BuildControlCCURP()
            parser.AddParsedSubObject(ctlCCURP)
            Dim ctlRECURP As RegularExpressionValidator = Me.__BuildControlRECURP()
            parser.AddParsedSubObject(ctlRECURP)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Fax</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCFax As TextBox = Me.__BuildControlCFax()
            parser.AddParsedSubObject(ctlCFax)
            Dim ctlVFax As RegularExpressionValidator = Me.__BuildControlVFax()
            parser.AddParsedSubObject(ctlVFax)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Contraseña</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            ' CCodAccesoRem sits under the "Contraseña" heading and has no validator after it.
            Dim ctlCCodAccesoRem As TextBox = Me.__BuildControlCCodAccesoRem()
            parser.AddParsedSubObject(ctlCCodAccesoRem)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Email</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlCEmail As TextBox = Me.__BuildControlCEmail()
            parser.AddParsedSubObject(ctlCEmail)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim ctlVFax0 As RegularExpressionValidator = Me.__BuildControlVFax0()
            parser.AddParsedSubObject(ctlVFax0)
            ' Two more slices of static resource markup follow the email validator, before the
            ' band-entry inputs.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1003, 275, True))
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1278, 1978, False))
            ' The CIDBanda box and the two buttons are plain HTML without a name attribute, so
            ' nothing from them is posted. They only drive agregar_banda and quitar in the
            ' browser.
            parser.AddParsedSubObject(New LiteralControl("<input type=""text"" id=""CIDBanda"" maxlength=""40"" /><input type=""button"" value=""Agregar"" onclick=""agregar_banda();"" /><input type=""button"" value=""Quitar"" onclick=""quitar('IDBandasMagneticas');"" />"))
            Dim ctlIDBandasMagneticas As HtmlSelect = Me.__BuildControlIDBandasMagneticas()
            parser.AddParsedSubObject(ctlIDBandasMagneticas)
            ' Closes the band-entry cell, its row and a table, before the outer rows resume.
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(2, vbTab) & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf))
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td align=""right"" colspan=""2"">" & vbCrLf & StrDup(12, vbTab)))
            ' The error label sits in a right-aligned cell spanning two columns, above the
            ' buttons.
            Dim ctlLError As Label = Me.__BuildControlLError()
            parser.AddParsedSubObject(ctlLError)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            Dim ctlBtnAceptar As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(ctlBtnAceptar)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(12, vbTab)))
            Dim ctlBtnCancelar As Button = Me.__BuildControlBtnCancelar()
            parser.AddParsedSubObject(ctlBtnCancelar)
            ' Closes every nested table and cell opened above, down to the outer TablaPrincipal.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As facturacion_ed_empresa_facturacion_aspx)
            Me.InitializeCulture()
            Dim ctlForma As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(ctlForma)
            ' With a render delegate set, the page does not render its children by itself.
            ' __Render__control1 writes all of the output and must call RenderControl on the form.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page around the form. It first runs every query on one connection, setting
        ''' option flags, the cortesPC, FacturacionElectronica, MetodoFacturacionE and modoDespacho
        ''' values, and the menu text for the centers. It then writes the menu script from those
        ''' flags, the client-side helper functions and the form. All database work finishes before
        ''' most of the menu is written.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 3256, 431, True)
            ' The user is found by the identifier kept in session. When it is missing, an empty
            ' string is sent instead of Nothing, so the parameter always has a value.
            Dim identificador As String = CStr(Session("idenvalidar"))
            Dim conexion As SqlConnection = Nothing
            Dim comando As New SqlCommand()
            Dim lector As SqlDataReader = Nothing
            ' The connection string comes from application state under "Conexion".
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            Dim sql As String = ""
            Dim cortesPC As String = ""
            ' Every option flag starts False and turns True only when a matching code is read for
            ' the user. A user with no matching rows gets only the menu entries that need no flag.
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
            Dim modoDespacho As Boolean = False
            Dim menuCompleto As Boolean = False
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
            ' One connection and one SqlCommand serve all five queries. Each reader is closed
            ' before the next ExecuteReader, because the connection allows one open reader at a
            ' time.
            conexion = New SqlConnection(cadenaConexion)
            conexion.Open()
            comando.Connection = conexion
            ' The left outer join returns one row per authorized option of the user, or one row
            ' with no option when the user has none. Only the code column opcion is used.
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
            lector = comando.ExecuteReader()
            While lector.Read()
                ' Each row sets at most one flag. For example, a row with "53" sets opcion53. A
                ' code with no matching Case changes nothing, and a repeated code just sets the
                ' same flag again.
                Select Case lector("opcion")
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
            lector.Close()
            ' Takes the 5th character of OpcionesEstacion (SQL positions start at 1) from the
            ' single row with NumEs > 0 that Top 1 returns. "1" gives cortesPC "1"; any other
            ' character gives "0".
            sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            ' If no station row exists, cortesPC stays "" and Session("cortesPC") is left as it
            ' was. Later, neither of the two opcion53 cut entries is written, since each needs "0"
            ' or "1".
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
            ' Takes the 13th character of the CodigoProducto value. "1" turns electronic invoicing
            ' on and sets a fixed method name, "2" turns it on with an empty method, and anything
            ' else turns it off.
            sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            ' The flag is set to "0" before the read, so it ends up "0" if no row is found. In
            ' that case MetodoFacturacionE keeps whatever the session held before.
            Session("FacturacionElectronica") = "0"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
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
            ' Both the variable name and the value are trimmed before comparing. A value of "0"
            ' means False and anything else means True. If no row exists, modoDespacho stays
            ' False; if several rows exist, the last one wins.
            sql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                If lector("ModoDeDespacho") = "0" Then
                    modoDespacho = False
                Else
                    modoDespacho = True
                End If
            End While
            lector.Close()
            Dim menuCentros As String = ""
            ' Reads the active centers, skipping NumCentro 0 and rows whose description is
            ' 'BORRADO.'. Each row becomes one menu item in menuCentros, and hayCentros becomes
            ' True if at least one row exists.
            sql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                ' For example, Descripcion "Norte " with NumCentro 3 gives
                ' aI("text=Norte;url=/privivan/.../redirigir_a_centro.aspx?NumCentro=3;").
                ' JavaScriptStringEncode escapes quotes and backslashes so the generated string
                ' literal stays well formed.
                menuCentros = menuCentros & "aI(""text=" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(lector("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(lector("NumCentro")) & ";"");"
                hayCentros = True
            End While
            ' menuCompleto becomes False only when the user has options 12 and 114 and none of 69,
            ' 95 or 53. Every other mix leaves it True.
            menuCompleto = True
            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
                menuCompleto = False
            End If
            ' The centers reader is closed before the connection. No further queries run after
            ' this point.
            lector.Close()
            conexion.Close()
            ' Writes static page markup from the resource string before the menu scripts.
            Me.WriteUTF8ResourceString(__w, 3687, 2127, False)
            ' Loads the menu script from menu.asp, then opens the block that holds the top-level
            ' menu items.
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            ' Each top-level item refers by name, through showmenu, to a submenu block written
            ' below. Consultas is added only for option 129, while Reportes is always present.
            If opcion129 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            ' The two invoicing menus use different code lists. For example, a user with only
            ' option 75 sees "Facturación Empresas" but not "Facturación", and a user with only
            ' option 150 sees the reverse.
            If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            ' Vales and Modulos are always shown. The block is then closed and the Operacion
            ' submenu is opened.
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Option 13 unlocks the ticket, manual and bulk-credit entries. The per-center
            ' variants are added only when hayCentros is True.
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
            ' Some conditional entries come from slices of the resource string instead of inline
            ' text, but they are added to the same Operacion submenu.
            If opcion107 Then
                Me.WriteUTF8ResourceString(__w, 5814, 384, True)
            End If
            If opcion23 Then
                Me.WriteUTF8ResourceString(__w, 6198, 350, True)
            End If
            ' The cortesPC value picks which of two resource entries a user with option 53 sees.
            ' When cortesPC is "", neither is written.
            If opcion53 And cortesPC = "0" Then
                Me.WriteUTF8ResourceString(__w, 6548, 340, True)
            End If
            If opcion53 And cortesPC = "1" Then
                Me.WriteUTF8ResourceString(__w, 6888, 680, True)
            End If
            If opcion101 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If opcion139 Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If opcion127 Then
                Me.WriteUTF8ResourceString(__w, 7568, 333, True)
            End If
            If opcion65 Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            ' This entry needs both option 53 and a dispatch mode other than "0".
            If opcion53 And modoDespacho Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            ' Static resource text that closes the Operacion submenu and opens the next block.
            Me.WriteUTF8ResourceString(__w, 7901, 1038, True)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion59 Then
                ' Option 59 unlocks the station and credit/debit reports. The center entries from
                ' menuCentros are added in between, and nothing is added when the list is empty.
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
            If opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            ' Closes the previous submenu and opens the Facturacion submenu. The same block-header
            ' pattern repeats for each submenu.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' The opcion query-string values (4, 5, 8 here, and 1, 2, 7, 9 below) tell the shared
            ' listar_empresas_factura page which kind of invoice to start.
            If opcion79 Then
                __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If opcion99 Then
                __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If opcion150 Then
                __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If opcion83 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If opcion87 Then
                __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            ' This resource entry is shown to users holding any of these ten invoicing-related
            ' codes. Option 150 alone does not show it.
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                Me.WriteUTF8ResourceString(__w, 8939, 456, True)
            End If
            If opcion81 Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            ' Closes the Facturacion submenu and opens Facturacion Empresas.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion77 Then
                Me.WriteUTF8ResourceString(__w, 9395, 289, True)
            End If
            If opcion75 Then
                __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If opcion73 Then
                __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            ' Automatic invoicing is offered when the user holds either option 73 or option 77.
            If opcion73 Or opcion77 Then
                __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            ' Closes Facturacion Empresas and opens the Vales submenu.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Consultar Vales needs any of options 131, 133, 135 or 137. Each of the other Vales
            ' entries needs one specific code.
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
                ' The report URL travels as the liga parameter of abrir_pagina.htm. Its own '&'
                ' separators are part of the outer query string, so they are not encoded.
                __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            ' Closes the last submenu block and the script element.
            __w.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(__w, 9684, 1305, False)
            ' ver clears an element's display style, quitar removes selected options until none
            ' remain, and agregar_banda adds the typed text as a new option. For example, typing
            ' "A1" adds text "A1" with value "-1#A1#0#0#0", and empty input adds nothing.
            __w.Write("<script language=""JavaScript"">" & vbCrLf & "function ver(t) { document.getElementById(t).style.display = ''; }" & vbCrLf & "function quitar(l) { var s = document.getElementById(l); while (s.selectedIndex >= 0) s.remove(s.selectedIndex); }" & vbCrLf & "function agregar_banda() { var b = document.getElementById('CIDBanda').value; if (b != '') document.getElementById('IDBandasMagneticas').options.add(new Option(b, '-1#' + b + '#0#0#0')); }" & vbCrLf & "function subm() { var s = document.getElementById('IDBandasMagneticas'); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }" & vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 10989, 285, True)
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            ' When the application's BD value, compared in upper case, differs from the fixed
            ' name, that value is written after a run of non-breaking spaces.
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            __w.Write("<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
            ' Controls(0) is the form, because __BuildControlTree added it as the page's only
            ' child. Rendering it here places the form after the menu and the heading markup.
            parameterContainer.Controls(0).RenderControl(__w)
            ' After the form, a script makes table T1 visible and puts focus on CRazonSocial
            ' through the form name "forma", then closes the body and html elements.
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "    ver('T1');" & vbCrLf & StrDup(2, vbTab) & "    document.forma.CRazonSocial.focus();" & vbCrLf & StrDup(3, vbTab) & "</script>" & vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation, so form, query-string or cookie values
            ' that look like markup raise an error when they are first read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -2009831633
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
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
