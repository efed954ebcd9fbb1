Option Strict On
Option Explicit On

Imports privivan
Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Partial Public Class empresas_alta_empresa_aspx
    Inherits privivan.alta_empresa
    Implements System.Web.IHttpAsyncHandler

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/empresas/alta_empresa.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(15) As String
            dependencies(0) = "~/comunes/mes2.htm"
            dependencies(1) = "~/comunes/semana1.htm"
            dependencies(2) = "~/comunes/OpcionesEspecialesCond.htm"
            dependencies(3) = "~/comunes/productos.htm"
            dependencies(4) = "~/comunes/OpcionesEspecialesVehi.htm"
            dependencies(5) = "~/comunes/menu_arriba.aspx"
            dependencies(6) = "~/empresas/alta_empresa.aspx.vb"
            dependencies(7) = "~/comunes/opcionesConVeh.htm"
            dependencies(8) = "~/empresas/alta_empresa.aspx"
            dependencies(9) = "~/comunes/horas1.htm"
            dependencies(10) = "~/comunes/arriba.asp"
            dependencies(11) = "~/comunes/bandamagnetica.htm"
            dependencies(12) = "~/comunes/semana2.htm"
            dependencies(13) = "~/comunes/mes1.htm"
            dependencies(14) = "~/comunes/deptos.htm"
            dependencies(15) = "~/comunes/idents.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Me.Server.ScriptTimeout = 30000000
        Me.AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
        Dim ctrl As Global.BunnyBear.msgBox = New Global.BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.idenvalidar = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.idenvalidar2 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.adaptador = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.opcion = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As Global.System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Alta de Empresas"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVarHorasAutorizadas() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.VarHorasAutorizadas = ctrl
        ctrl.ID = "VarHorasAutorizadas"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVarDiasAutorizadosMensual() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.VarDiasAutorizadosMensual = ctrl
        ctrl.ID = "VarDiasAutorizadosMensual"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVarDiasAutorizadosSemanal() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.VarDiasAutorizadosSemanal = ctrl
        ctrl.ID = "VarDiasAutorizadosSemanal"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVarDiasFacturacionMensual() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.VarDiasFacturacionMensual = ctrl
        ctrl.ID = "VarDiasFacturacionMensual"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVarDiasFacturacionSemanal() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.VarDiasFacturacionSemanal = ctrl
        ctrl.ID = "VarDiasFacturacionSemanal"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Visible = False
        ctrl.Columns = 1
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCRazonSocial() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CRazonSocial"
        ctrl.Columns = 35
        ctrl.MaxLength = 60
        ctrl.TabIndex = CShort(1)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRRazonSocial() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RRazonSocial"
        ctrl.ControlToValidate = "CRazonSocial"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRazonSocial() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VRazonSocial"
        ctrl.ControlToValidate = "CRazonSocial"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#&@+0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCSiglas() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CSiglas"
        ctrl.Columns = 15
        ctrl.MaxLength = 10
        ctrl.TabIndex = CShort(2)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRSiglas() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RSiglas"
        ctrl.ControlToValidate = "CSiglas"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVSiglas() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VSiglas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VSiglas"
        ctrl.ControlToValidate = "CSiglas"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDireccion() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDireccion"
        ctrl.Columns = 35
        ctrl.MaxLength = 50
        ctrl.TabIndex = CShort(3)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRDireccion() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RDireccion"
        ctrl.ControlToValidate = "CDireccion"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVDireccion() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VDireccion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VDireccion"
        ctrl.ControlToValidate = "CDireccion"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCColonia() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CColonia"
        ctrl.Columns = 15
        ctrl.MaxLength = 40
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.TabIndex = CShort(4)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRColonia() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RColonia"
        ctrl.ControlToValidate = "CColonia"
        ctrl.ErrorMessage = "*"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVColonia() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VColonia = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VColonia"
        ctrl.ControlToValidate = "CColonia"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCiudad() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CCiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCiudad"
        ctrl.TabIndex = CShort(5)
        ctrl.Columns = 35
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRCiudad() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RCiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "RCiudad"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CCiudad"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVCiudad() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VCiudad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "VCiudad"
        ctrl.ErrorMessage = "Error"
        ctrl.ControlToValidate = "CCiudad"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCEstado() As Global.System.Web.UI.WebControls.DropDownList
        Dim ctrl As Global.System.Web.UI.WebControls.DropDownList = New Global.System.Web.UI.WebControls.DropDownList()
        Me.CEstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CEstado"
        ctrl.TabIndex = CShort(6)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlREstado() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.REstado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REstado"
        ctrl.ControlToValidate = "CEstado"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCodigoPostal() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CCodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCodigoPostal"
        ctrl.MaxLength = 5
        ctrl.TabIndex = CShort(7)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRCodigoPostal() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RCodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RCodigoPostal"
        ctrl.ControlToValidate = "CCodigoPostal"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVCodigoPostal() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VCodigoPostal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCodigoPostal"
        ctrl.ControlToValidate = "CCodigoPostal"
        ctrl.ErrorMessage = "Numeros"
        ctrl.ValidationExpression = "\d*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCRFC() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CRFC"
        ctrl.Columns = 15
        ctrl.MaxLength = 13
        ctrl.TabIndex = CShort(8)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCRFC2() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CRFC2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CRFC2"
        ctrl.Columns = 1
        ctrl.MaxLength = 5
        ctrl.TabIndex = CShort(9)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRRFC() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RRFC"
        ctrl.ControlToValidate = "CRFC"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRFC() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VRFC = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VRFC"
        ctrl.ControlToValidate = "CRFC"
        ctrl.ErrorMessage = "ABCD800101"
        ctrl.ValidationExpression = "[A-Za-z& ]{3,4}[0-9]{6}[A-Za-z0-9&]{3}"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVRFC2() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VRFC2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VRFC2"
        ctrl.ControlToValidate = "CRFC2"
        ctrl.ErrorMessage = "SIST"
        ctrl.ValidationExpression = "([[a-zA-Z0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCTelefono() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CTelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTelefono"
        ctrl.MaxLength = 15
        ctrl.TabIndex = CShort(10)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRTelefono() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RTelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RTelefono"
        ctrl.ControlToValidate = "CTelefono"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVTelefono() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VTelefono = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VTelefono"
        ctrl.ControlToValidate = "CTelefono"
        ctrl.ErrorMessage = "555-01-00"
        ctrl.ValidationExpression = "((-)*\d*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCURP() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CCURP = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCURP"
        ctrl.Columns = 15
        ctrl.MaxLength = 18
        ctrl.TabIndex = CShort(11)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRECURP() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.RECURP = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RECURP"
        ctrl.ControlToValidate = "CCURP"
        ctrl.ErrorMessage = "ABCD800101HDFRRN09"
        ctrl.ValidationExpression = "\w*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCFax() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CFax"
        ctrl.MaxLength = 15
        ctrl.TabIndex = CShort(12)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRFax() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RFax"
        ctrl.ControlToValidate = "CFax"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVFax() As Global.System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RegularExpressionValidator = New Global.System.Web.UI.WebControls.RegularExpressionValidator()
        Me.VFax = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFax"
        ctrl.ControlToValidate = "CFax"
        ctrl.ErrorMessage = "555-01-00"
        ctrl.ValidationExpression = "((-)*\d*)*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCCreditoMaximo() As Global.System.Web.UI.WebControls.TextBox
        Dim ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
        Me.CCreditoMaximo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCreditoMaximo"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 15
        ctrl.MaxLength = 20
        ctrl.TabIndex = CShort(13)
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRCreditoMaximo() As Global.System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RequiredFieldValidator = New Global.System.Web.UI.WebControls.RequiredFieldValidator()
        Me.RCreditoMaximo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RCreditoMaximo"
        ctrl.ControlToValidate = "CCreditoMaximo"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlVCreditoMaximo() As Global.System.Web.UI.WebControls.RangeValidator
        Dim ctrl As Global.System.Web.UI.WebControls.RangeValidator = New Global.System.Web.UI.WebControls.RangeValidator()
        Me.VCreditoMaximo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCreditoMaximo"
        ctrl.ControlToValidate = "CCreditoMaximo"
        ctrl.ErrorMessage = "5600.99"
        ctrl.Type = Global.System.Web.UI.WebControls.ValidationDataType.Double
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "922337203685477.5807"
        Return ctrl
    End Function

End Class
End Namespace
