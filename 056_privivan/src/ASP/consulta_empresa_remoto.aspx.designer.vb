Option Explicit On

Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class remoto_empresasremoto_consulta_empresa_remoto_aspx
        Inherits privivan.consulta_empresa_remoto
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/remoto/empresasremoto/consulta_empresa_remoto.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(15) As String
                dependencies(0) = "~/remoto/comunesremoto/arriba.asp"
                dependencies(1) = "~/comunes/semana1.htm"
                dependencies(2) = "~/remoto/comunesremoto/session_remoto.asp"
                dependencies(3) = "~/remoto/empresasremoto/consulta_empresa_remoto.aspx"
                dependencies(4) = "~/remoto/empresasremoto/consulta_empresa_remoto.aspx.vb"
                dependencies(5) = "~/comunes/mes2.htm"
                dependencies(6) = "~/remoto/comunesremoto/menu_arriba.aspx"
                dependencies(7) = "~/comunes/opcionesConVeh.htm"
                dependencies(8) = "~/comunes/mes1.htm"
                dependencies(9) = "~/comunes/horas1.htm"
                dependencies(10) = "~/remoto/selvoto_remoto.aspx"
                dependencies(11) = "~/comunes/semana2.htm"
                dependencies(12) = "~/remoto/comunesremoto/cuadro_mensaje.asp"
                dependencies(13) = "~/comunes/sql.aspx"
                dependencies(14) = "~/comunes/sql.aspx.vb"
                dependencies(15) = "~/remoto/selvoto_remoto.aspx.vb"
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

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlTitulo() As Label
            Dim ctrl As Label = New Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            ctrl.EnableViewState = False
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Consulta de Empresas"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlVarHorasAutorizadas() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.VarHorasAutorizadas = ctrl
            ctrl.ID = "VarHorasAutorizadas"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Name = "VarHorasAutorizadas"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlVarDiasAutorizadosMensual() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.VarDiasAutorizadosMensual = ctrl
            ctrl.ID = "VarDiasAutorizadosMensual"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Name = "VarDiasAutorizadosMensual"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlVarDiasAutorizadosSemanal() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.VarDiasAutorizadosSemanal = ctrl
            ctrl.ID = "VarDiasAutorizadosSemanal"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Name = "VarDiasAutorizadosSemanal"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlVarDiasFacturacionMensual() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.VarDiasFacturacionMensual = ctrl
            ctrl.ID = "VarDiasFacturacionMensual"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Name = "VarDiasFacturacionMensual"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlVarDiasFacturacionSemanal() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.VarDiasFacturacionSemanal = ctrl
            ctrl.ID = "VarDiasFacturacionSemanal"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Name = "VarDiasFacturacionSemanal"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlLUsuario() As Label
            Dim ctrl As Label = New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCRazonSocial() As Label
            Dim ctrl As Label = New Label()
            Me.CRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRazonSocial"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCSiglas() As Label
            Dim ctrl As Label = New Label()
            Me.CSiglas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSiglas"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCDireccion() As Label
            Dim ctrl As Label = New Label()
            Me.CDireccion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDireccion"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCCiudad() As Label
            Dim ctrl As Label = New Label()
            Me.CCiudad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCiudad"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCColonia() As Label
            Dim ctrl As Label = New Label()
            Me.CColonia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CColonia"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCEstado() As Label
            Dim ctrl As Label = New Label()
            Me.CEstado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEstado"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCCodigoPostal() As Label
            Dim ctrl As Label = New Label()
            Me.CCodigoPostal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCodigoPostal"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCRFC() As Label
            Dim ctrl As Label = New Label()
            Me.CRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CRFC"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCTelefono() As Label
            Dim ctrl As Label = New Label()
            Me.CTelefono = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTelefono"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCFax() As Label
            Dim ctrl As Label = New Label()
            Me.CFax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFax"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCCodAccesoRem() As Label
            Dim ctrl As Label = New Label()
            Me.CCodAccesoRem = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCodAccesoRem"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCCreditoMaximo() As Label
            Dim ctrl As Label = New Label()
            Me.CCreditoMaximo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCreditoMaximo"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCTipoEmpresa() As Label
            Dim ctrl As Label = New Label()
            Me.CTipoEmpresa = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoEmpresa"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCSaldo() As Label
            Dim ctrl As Label = New Label()
            Me.CSaldo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSaldo"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCDiasCreditoFact() As Label
            Dim ctrl As Label = New Label()
            Me.CDiasCreditoFact = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDiasCreditoFact"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCSaldoEnProceso() As Label
            Dim ctrl As Label = New Label()
            Me.CSaldoEnProceso = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSaldoEnProceso"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCNumConductores() As Label
            Dim ctrl As Label = New Label()
            Me.CNumConductores = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumConductores"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCEstadoOper() As Label
            Dim ctrl As Label = New Label()
            Me.CEstadoOper = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEstadoOper"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCNumVehiculos() As Label
            Dim ctrl As Label = New Label()
            Me.CNumVehiculos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumVehiculos"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCPermitirVentasCTD() As CheckBox
            Dim ctrl As CheckBox = New CheckBox()
            Me.CPermitirVentasCTD = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPermitirVentasCTD"
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Text = "Permitir Ventas CTD"
            ctrl.Enabled = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlBtnDF() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnDF = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtnDF"
            ctrl.Name = "BtnDF"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlDiasFacturacion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.DiasFacturacion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DiasFacturacion"
            ctrl.Visible = False
            ctrl.Columns = 1
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlButton1() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.Button1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "Departamentos"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',13);")
            ctrl.ID = "Button1"
            ctrl.Name = "Button1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlTodosS1() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.TodosS1 = ctrl
            ctrl.ID = "TodosS1"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoS1.checked=false;SeleccionarTodos(1)")
            ctrl.Name = "TodosS1"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlLSemana1() As Label
            Dim ctrl As Label = New Label()
            Me.LSemana1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LSemana1"
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlNingunoS1() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.NingunoS1 = ctrl
            ctrl.ID = "NingunoS1"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosS1.checked=false;QuitarTodos(1)")
            ctrl.Name = "NingunoS1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS11() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S11 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S11"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S11"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS12() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S12 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S12"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S12"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS13() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S13 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S13"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S13"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS14() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S14 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S14"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S14"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS15() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S15 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S15"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S15"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS16() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S16 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S16"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S16"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS17() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S17 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "1"
            ctrl.Name = "S17"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
            ctrl.ID = "S17"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlTodosM1() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.TodosM1 = ctrl
            ctrl.ID = "TodosM1"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoM1.checked=false;SeleccionarTodos(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Name = "TodosM1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlLMes1() As Label
            Dim ctrl As Label = New Label()
            Me.LMes1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LMes1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlNingunoM1() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.NingunoM1 = ctrl
            ctrl.ID = "NingunoM1"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosM1.checked=false;QuitarTodos(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Name = "NingunoM1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM11() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M11 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M11"
            ctrl.ID = "M11"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM12() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M12 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M12"
            ctrl.ID = "M12"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM13() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M13 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M13"
            ctrl.ID = "M13"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM14() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M14 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M14"
            ctrl.ID = "M14"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM15() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M15 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M15"
            ctrl.ID = "M15"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM16() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M16 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M16"
            ctrl.ID = "M16"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM17() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M17 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M17"
            ctrl.ID = "M17"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM18() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M18 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M18"
            ctrl.ID = "M18"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM19() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M19 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M19"
            ctrl.ID = "M19"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM110() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M110 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M110"
            ctrl.ID = "M110"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM111() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M111 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M111"
            ctrl.ID = "M111"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM112() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M112 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M112"
            ctrl.ID = "M112"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM113() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M113 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M113"
            ctrl.ID = "M113"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM114() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M114 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M114"
            ctrl.ID = "M114"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM115() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M115 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M115"
            ctrl.ID = "M115"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM116() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M116 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M116"
            ctrl.ID = "M116"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM117() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M117 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M117"
            ctrl.ID = "M117"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM118() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M118 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M118"
            ctrl.ID = "M118"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM119() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M119 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M119"
            ctrl.ID = "M119"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM120() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M120 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M120"
            ctrl.ID = "M120"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM121() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M121 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M121"
            ctrl.ID = "M121"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM122() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M122 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M122"
            ctrl.ID = "M122"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM123() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M123 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M123"
            ctrl.ID = "M123"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM124() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M124 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M124"
            ctrl.ID = "M124"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM125() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M125 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M125"
            ctrl.ID = "M125"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM126() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M126 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M126"
            ctrl.ID = "M126"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM127() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M127 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M127"
            ctrl.ID = "M127"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM128() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M128 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M128"
            ctrl.ID = "M128"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM129() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M129 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M129"
            ctrl.ID = "M129"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM130() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M130 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M130"
            ctrl.ID = "M130"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM131() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M131 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "3"
            ctrl.Name = "M131"
            ctrl.ID = "M131"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(70, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControl__control5() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            Me.__BuildControl__control6(column.HeaderStyle)
            Me.__BuildControl__control7(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(15, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControl__control8() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NumConductores"
            column.HeaderText = "No. Conductores"
            Me.__BuildControl__control9(column.HeaderStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(15, UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControl__control10() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.DataField = "NumVehiculos"
            column.HeaderText = "No. Vehículos"
            Me.__BuildControl__control11(column.HeaderStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControl__control12() As BoundColumn
            Dim column As BoundColumn = New BoundColumn()
            column.Visible = False
            column.DataField = "CodAccesoRem"
            column.HeaderText = "Codigo Acceso Remoto"
            Me.__BuildControl__control13(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control4(ByVal __ctrl As DataGridColumnCollection)
            Dim columnDescripcion As BoundColumn = Me.__BuildControl__control5()
            __ctrl.Add(columnDescripcion)
            Dim columnConductores As BoundColumn = Me.__BuildControl__control8()
            __ctrl.Add(columnConductores)
            Dim columnVehiculos As BoundColumn = Me.__BuildControl__control10()
            __ctrl.Add(columnVehiculos)
            Dim columnCodAcceso As BoundColumn = Me.__BuildControl__control12()
            __ctrl.Add(columnCodAcceso)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControl__control14(ByVal __ctrl As DataGridPagerStyle)
            __ctrl.Mode = PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlDeptos() As DataGrid
            Dim ctrl As DataGrid = New DataGrid()
            Me.Deptos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Deptos"
            ctrl.Width = New Unit(80, UnitType.Percentage)
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.AutoGenerateColumns = False
            ctrl.PageSize = 5
            ctrl.AllowPaging = True
            ctrl.EnableViewState = False
            Me.__BuildControl__control2(ctrl.ItemStyle)
            Me.__BuildControl__control3(ctrl.HeaderStyle)
            Me.__BuildControl__control4(ctrl.Columns)
            Me.__BuildControl__control14(ctrl.PagerStyle)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCSecDespCond() As Label
            Dim ctrl As Label = New Label()
            Me.CSecDespCond = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSecDespCond"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCTipoPeriodo() As Label
            Dim ctrl As Label = New Label()
            Me.CTipoPeriodo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoPeriodo"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCCargaMaxPeriodo() As Label
            Dim ctrl As Label = New Label()
            Me.CCargaMaxPeriodo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCargaMaxPeriodo"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCUnidadDeSaldo() As Label
            Dim ctrl As Label = New Label()
            Me.CUnidadDeSaldo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CUnidadDeSaldo"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCSecDespVehi() As Label
            Dim ctrl As Label = New Label()
            Me.CSecDespVehi = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CSecDespVehi"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCTipoSaldo() As Label
            Dim ctrl As Label = New Label()
            Me.CTipoSaldo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTipoSaldo"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCFechaCaducidad() As Label
            Dim ctrl As Label = New Label()
            Me.CFechaCaducidad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFechaCaducidad"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlCCargaMaxpVenta() As Label
            Dim ctrl As Label = New Label()
            Me.CCargaMaxpVenta = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCargaMaxpVenta"
            ctrl.Font.Bold = True
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlRadioDiasAutorizados1() As HtmlInputRadioButton
            Dim ctrl As HtmlInputRadioButton = New HtmlInputRadioButton()
            Me.RadioDiasAutorizados1 = ctrl
            ctrl.Value = "31"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            ctrl.Name = "RadioDiasAutorizados"
            ctrl.ID = "RadioDiasAutorizados1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlRadioDiasAutorizados2() As HtmlInputRadioButton
            Dim ctrl As HtmlInputRadioButton = New HtmlInputRadioButton()
            Me.RadioDiasAutorizados2 = ctrl
            ctrl.Value = "7"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            ctrl.Name = "RadioDiasAutorizados"
            ctrl.ID = "RadioDiasAutorizados2"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlBtnDiasAutorizados() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnDiasAutorizados = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtnDiasAutorizados"
            ctrl.Value = "Dias Autorizados Semanal"
            CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlBtnProductosAutorizados() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnProductosAutorizados = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtnProductosAutorizados"
            ctrl.Value = "Productos Autorizados"
            CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlBtnHorasAutorizadas() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnHorasAutorizadas = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtnHorasAutorizadas"
            ctrl.Value = "Horas Autorizadas"
            CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlDiasAutorizados() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.DiasAutorizados = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DiasAutorizados"
            ctrl.Visible = False
            ctrl.Columns = 1
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlTodosS2() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.TodosS2 = ctrl
            ctrl.ID = "TodosS2"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoS2.checked=false;SeleccionarTodos(2)")
            ctrl.Name = "TodosS2"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlLSemana2() As Label
            Dim ctrl As Label = New Label()
            Me.LSemana2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LSemana2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlNingunoS2() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.NingunoS2 = ctrl
            ctrl.ID = "NingunoS2"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosS2.checked=false;QuitarTodos(2)")
            ctrl.Name = "NingunoS2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS21() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S21 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S21"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S21"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS22() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S22 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S22"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S22"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS23() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S23 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S23"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S23"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS24() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S24 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S24"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S24"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS25() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S25 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S25"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S25"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS26() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S26 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S26"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S26"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlS27() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.S27 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "2"
            ctrl.Name = "S27"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
            ctrl.ID = "S27"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlTodosM2() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.TodosM2 = ctrl
            ctrl.ID = "TodosM2"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoM2.checked=false;SeleccionarTodos(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Name = "TodosM2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlLMes2() As Label
            Dim ctrl As Label = New Label()
            Me.LMes2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LMes2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlNingunoM2() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.NingunoM2 = ctrl
            ctrl.ID = "NingunoM2"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosM2.checked=false;QuitarTodos(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Name = "NingunoM2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM21() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M21 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M21"
            ctrl.ID = "M21"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM22() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M22 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M22"
            ctrl.ID = "M22"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM23() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M23 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M23"
            ctrl.ID = "M23"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM24() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M24 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M24"
            ctrl.ID = "M24"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM25() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M25 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M25"
            ctrl.ID = "M25"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM26() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M26 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M26"
            ctrl.ID = "M26"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM27() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M27 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M27"
            ctrl.ID = "M27"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM28() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M28 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M28"
            ctrl.ID = "M28"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM29() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M29 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M29"
            ctrl.ID = "M29"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM210() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M210 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M210"
            ctrl.ID = "M210"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM211() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M211 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M211"
            ctrl.ID = "M211"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM212() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M212 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M212"
            ctrl.ID = "M212"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM213() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M213 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M213"
            ctrl.ID = "M213"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM214() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M214 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M214"
            ctrl.ID = "M214"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM215() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M215 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M215"
            ctrl.ID = "M215"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM216() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M216 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M216"
            ctrl.ID = "M216"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM217() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M217 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M217"
            ctrl.ID = "M217"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM218() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M218 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M218"
            ctrl.ID = "M218"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM219() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M219 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M219"
            ctrl.ID = "M219"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM220() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M220 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M220"
            ctrl.ID = "M220"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM221() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M221 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M221"
            ctrl.ID = "M221"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM222() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M222 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M222"
            ctrl.ID = "M222"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM223() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M223 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M223"
            ctrl.ID = "M223"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM224() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M224 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M224"
            ctrl.ID = "M224"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM225() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M225 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M225"
            ctrl.ID = "M225"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM226() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M226 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M226"
            ctrl.ID = "M226"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM227() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M227 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M227"
            ctrl.ID = "M227"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM228() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M228 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M228"
            ctrl.ID = "M228"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM229() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M229 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M229"
            ctrl.ID = "M229"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM230() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M230 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M230"
            ctrl.ID = "M230"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlM231() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.M231 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "4"
            ctrl.Name = "M231"
            ctrl.ID = "M231"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlProductosAut() As ListBox
            Dim ctrl As ListBox = New ListBox()
            Me.ProductosAut = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ProductosAut"
            ctrl.Rows = 6
            ctrl.EnableViewState = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlTodosH1() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.TodosH1 = ctrl
            ctrl.ID = "TodosH1"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoH1.checked=false;SeleccionarTodos(5)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Name = "TodosH1"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlLHoras1() As Label
            Dim ctrl As Label = New Label()
            Me.LHoras1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LHoras1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlNingunoH1() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.NingunoH1 = ctrl
            ctrl.ID = "NingunoH1"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosH1.checked=false;QuitarTodos(5)")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Name = "NingunoH1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH11() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H11 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H11"
            ctrl.ID = "H11"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH12() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H12 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H12"
            ctrl.ID = "H12"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH13() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H13 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H13"
            ctrl.ID = "H13"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH14() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H14 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H14"
            ctrl.ID = "H14"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH15() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H15 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H15"
            ctrl.ID = "H15"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH16() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H16 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H16"
            ctrl.ID = "H16"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH17() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H17 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H17"
            ctrl.ID = "H17"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH18() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H18 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H18"
            ctrl.ID = "H18"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH19() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H19 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H19"
            ctrl.ID = "H19"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH110() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H110 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H110"
            ctrl.ID = "H110"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH111() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H111 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H111"
            ctrl.ID = "H111"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH112() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H112 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H112"
            ctrl.ID = "H112"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH113() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H113 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H113"
            ctrl.ID = "H113"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH114() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H114 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H114"
            ctrl.ID = "H114"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH115() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H115 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H115"
            ctrl.ID = "H115"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH116() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H116 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H116"
            ctrl.ID = "H116"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH117() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H117 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H117"
            ctrl.ID = "H117"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH118() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H118 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H118"
            ctrl.ID = "H118"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH119() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H119 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H119"
            ctrl.ID = "H119"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH120() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H120 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H120"
            ctrl.ID = "H120"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH121() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H121 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H121"
            ctrl.ID = "H121"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH122() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H122 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H122"
            ctrl.ID = "H122"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH123() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H123 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H123"
            ctrl.ID = "H123"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlH124() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.H124 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
            ctrl.Value = "5"
            ctrl.Name = "H124"
            ctrl.ID = "H124"
            ctrl.Checked = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.__BuildControlTitulo())
            parser.AddParsedSubObject(Me.__BuildControlVarHorasAutorizadas())
            parser.AddParsedSubObject(Me.__BuildControlVarDiasAutorizadosMensual())
            parser.AddParsedSubObject(Me.__BuildControlVarDiasAutorizadosSemanal())
            parser.AddParsedSubObject(Me.__BuildControlVarDiasFacturacionMensual())
            parser.AddParsedSubObject(Me.__BuildControlVarDiasFacturacionSemanal())
            parser.AddParsedSubObject(Me.__BuildControlLUsuario())
            parser.AddParsedSubObject(Me.__BuildControlCRazonSocial())
            parser.AddParsedSubObject(Me.__BuildControlCSiglas())
            parser.AddParsedSubObject(Me.__BuildControlCDireccion())
            parser.AddParsedSubObject(Me.__BuildControlCCiudad())
            parser.AddParsedSubObject(Me.__BuildControlCColonia())
            parser.AddParsedSubObject(Me.__BuildControlCEstado())
            parser.AddParsedSubObject(Me.__BuildControlCCodigoPostal())
            parser.AddParsedSubObject(Me.__BuildControlCRFC())
            parser.AddParsedSubObject(Me.__BuildControlCTelefono())
            parser.AddParsedSubObject(Me.__BuildControlCFax())
            parser.AddParsedSubObject(Me.__BuildControlCCodAccesoRem())
            parser.AddParsedSubObject(Me.__BuildControlCCreditoMaximo())
            parser.AddParsedSubObject(Me.__BuildControlCTipoEmpresa())
            parser.AddParsedSubObject(Me.__BuildControlCSaldo())
            parser.AddParsedSubObject(Me.__BuildControlCDiasCreditoFact())
            parser.AddParsedSubObject(Me.__BuildControlCSaldoEnProceso())
            parser.AddParsedSubObject(Me.__BuildControlCNumConductores())
            parser.AddParsedSubObject(Me.__BuildControlCEstadoOper())
            parser.AddParsedSubObject(Me.__BuildControlCNumVehiculos())
            parser.AddParsedSubObject(Me.__BuildControlCPermitirVentasCTD())
            parser.AddParsedSubObject(Me.__BuildControlBtnDF())
            parser.AddParsedSubObject(Me.__BuildControlDiasFacturacion())
            parser.AddParsedSubObject(Me.__BuildControlButton1())
            parser.AddParsedSubObject(Me.__BuildControlTodosS1())
            parser.AddParsedSubObject(Me.__BuildControlLSemana1())
            parser.AddParsedSubObject(Me.__BuildControlNingunoS1())
            parser.AddParsedSubObject(Me.__BuildControlS11())
            parser.AddParsedSubObject(Me.__BuildControlS12())
            parser.AddParsedSubObject(Me.__BuildControlS13())
            parser.AddParsedSubObject(Me.__BuildControlS14())
            parser.AddParsedSubObject(Me.__BuildControlS15())
            parser.AddParsedSubObject(Me.__BuildControlS16())
            parser.AddParsedSubObject(Me.__BuildControlS17())
            parser.AddParsedSubObject(Me.__BuildControlTodosM1())
            parser.AddParsedSubObject(Me.__BuildControlLMes1())
            parser.AddParsedSubObject(Me.__BuildControlNingunoM1())
            parser.AddParsedSubObject(Me.__BuildControlM11())
            parser.AddParsedSubObject(Me.__BuildControlM12())
            parser.AddParsedSubObject(Me.__BuildControlM13())
            parser.AddParsedSubObject(Me.__BuildControlM14())
            parser.AddParsedSubObject(Me.__BuildControlM15())
            parser.AddParsedSubObject(Me.__BuildControlM16())
            parser.AddParsedSubObject(Me.__BuildControlM17())
            parser.AddParsedSubObject(Me.__BuildControlM18())
            parser.AddParsedSubObject(Me.__BuildControlM19())
            parser.AddParsedSubObject(Me.__BuildControlM110())
            parser.AddParsedSubObject(Me.__BuildControlM111())
            parser.AddParsedSubObject(Me.__BuildControlM112())
            parser.AddParsedSubObject(Me.__BuildControlM113())
            parser.AddParsedSubObject(Me.__BuildControlM114())
            parser.AddParsedSubObject(Me.__BuildControlM115())
            parser.AddParsedSubObject(Me.__BuildControlM116())
            parser.AddParsedSubObject(Me.__BuildControlM117())
            parser.AddParsedSubObject(Me.__BuildControlM118())
            parser.AddParsedSubObject(Me.__BuildControlM119())
            parser.AddParsedSubObject(Me.__BuildControlM120())
            parser.AddParsedSubObject(Me.__BuildControlM121())
            parser.AddParsedSubObject(Me.__BuildControlM122())
            parser.AddParsedSubObject(Me.__BuildControlM123())
            parser.AddParsedSubObject(Me.__BuildControlM124())
            parser.AddParsedSubObject(Me.__BuildControlM125())
            parser.AddParsedSubObject(Me.__BuildControlM126())
            parser.AddParsedSubObject(Me.__BuildControlM127())
            parser.AddParsedSubObject(Me.__BuildControlM128())
            parser.AddParsedSubObject(Me.__BuildControlM129())
            parser.AddParsedSubObject(Me.__BuildControlM130())
            parser.AddParsedSubObject(Me.__BuildControlM131())
            parser.AddParsedSubObject(Me.__BuildControlDeptos())
            parser.AddParsedSubObject(Me.__BuildControlCSecDespCond())
            parser.AddParsedSubObject(Me.__BuildControlCTipoPeriodo())
            parser.AddParsedSubObject(Me.__BuildControlCCargaMaxPeriodo())
            parser.AddParsedSubObject(Me.__BuildControlCUnidadDeSaldo())
            parser.AddParsedSubObject(Me.__BuildControlCSecDespVehi())
            parser.AddParsedSubObject(Me.__BuildControlCTipoSaldo())
            parser.AddParsedSubObject(Me.__BuildControlCFechaCaducidad())
            parser.AddParsedSubObject(Me.__BuildControlCCargaMaxpVenta())
            parser.AddParsedSubObject(Me.__BuildControlRadioDiasAutorizados1())
            parser.AddParsedSubObject(Me.__BuildControlRadioDiasAutorizados2())
            parser.AddParsedSubObject(Me.__BuildControlBtnDiasAutorizados())
            parser.AddParsedSubObject(Me.__BuildControlBtnProductosAutorizados())
            parser.AddParsedSubObject(Me.__BuildControlBtnHorasAutorizadas())
            parser.AddParsedSubObject(Me.__BuildControlDiasAutorizados())
            parser.AddParsedSubObject(Me.__BuildControlTodosS2())
            parser.AddParsedSubObject(Me.__BuildControlLSemana2())
            parser.AddParsedSubObject(Me.__BuildControlNingunoS2())
            parser.AddParsedSubObject(Me.__BuildControlS21())
            parser.AddParsedSubObject(Me.__BuildControlS22())
            parser.AddParsedSubObject(Me.__BuildControlS23())
            parser.AddParsedSubObject(Me.__BuildControlS24())
            parser.AddParsedSubObject(Me.__BuildControlS25())
            parser.AddParsedSubObject(Me.__BuildControlS26())
            parser.AddParsedSubObject(Me.__BuildControlS27())
            parser.AddParsedSubObject(Me.__BuildControlTodosM2())
            parser.AddParsedSubObject(Me.__BuildControlLMes2())
            parser.AddParsedSubObject(Me.__BuildControlNingunoM2())
            parser.AddParsedSubObject(Me.__BuildControlM21())
            parser.AddParsedSubObject(Me.__BuildControlM22())
            parser.AddParsedSubObject(Me.__BuildControlM23())
            parser.AddParsedSubObject(Me.__BuildControlM24())
            parser.AddParsedSubObject(Me.__BuildControlM25())
            parser.AddParsedSubObject(Me.__BuildControlM26())
            parser.AddParsedSubObject(Me.__BuildControlM27())
            parser.AddParsedSubObject(Me.__BuildControlM28())
            parser.AddParsedSubObject(Me.__BuildControlM29())
            parser.AddParsedSubObject(Me.__BuildControlM210())
            parser.AddParsedSubObject(Me.__BuildControlM211())
            parser.AddParsedSubObject(Me.__BuildControlM212())
            parser.AddParsedSubObject(Me.__BuildControlM213())
            parser.AddParsedSubObject(Me.__BuildControlM214())
            parser.AddParsedSubObject(Me.__BuildControlM215())
            parser.AddParsedSubObject(Me.__BuildControlM216())
            parser.AddParsedSubObject(Me.__BuildControlM217())
            parser.AddParsedSubObject(Me.__BuildControlM218())
            parser.AddParsedSubObject(Me.__BuildControlM219())
            parser.AddParsedSubObject(Me.__BuildControlM220())
            parser.AddParsedSubObject(Me.__BuildControlM221())
            parser.AddParsedSubObject(Me.__BuildControlM222())
            parser.AddParsedSubObject(Me.__BuildControlM223())
            parser.AddParsedSubObject(Me.__BuildControlM224())
            parser.AddParsedSubObject(Me.__BuildControlM225())
            parser.AddParsedSubObject(Me.__BuildControlM226())
            parser.AddParsedSubObject(Me.__BuildControlM227())
            parser.AddParsedSubObject(Me.__BuildControlM228())
            parser.AddParsedSubObject(Me.__BuildControlM229())
            parser.AddParsedSubObject(Me.__BuildControlM230())
            parser.AddParsedSubObject(Me.__BuildControlM231())
            parser.AddParsedSubObject(Me.__BuildControlProductosAut())
            parser.AddParsedSubObject(Me.__BuildControlTodosH1())
            parser.AddParsedSubObject(Me.__BuildControlLHoras1())
            parser.AddParsedSubObject(Me.__BuildControlNingunoH1())
            parser.AddParsedSubObject(Me.__BuildControlH11())
            parser.AddParsedSubObject(Me.__BuildControlH12())
            parser.AddParsedSubObject(Me.__BuildControlH13())
            parser.AddParsedSubObject(Me.__BuildControlH14())
            parser.AddParsedSubObject(Me.__BuildControlH15())
            parser.AddParsedSubObject(Me.__BuildControlH16())
            parser.AddParsedSubObject(Me.__BuildControlH17())
            parser.AddParsedSubObject(Me.__BuildControlH18())
            parser.AddParsedSubObject(Me.__BuildControlH19())
            parser.AddParsedSubObject(Me.__BuildControlH110())
            parser.AddParsedSubObject(Me.__BuildControlH111())
            parser.AddParsedSubObject(Me.__BuildControlH112())
            parser.AddParsedSubObject(Me.__BuildControlH113())
            parser.AddParsedSubObject(Me.__BuildControlH114())
            parser.AddParsedSubObject(Me.__BuildControlH115())
            parser.AddParsedSubObject(Me.__BuildControlH116())
            parser.AddParsedSubObject(Me.__BuildControlH117())
            parser.AddParsedSubObject(Me.__BuildControlH118())
            parser.AddParsedSubObject(Me.__BuildControlH119())
            parser.AddParsedSubObject(Me.__BuildControlH120())
            parser.AddParsedSubObject(Me.__BuildControlH121())
            parser.AddParsedSubObject(Me.__BuildControlH122())
            parser.AddParsedSubObject(Me.__BuildControlH123())
            parser.AddParsedSubObject(Me.__BuildControlH124())
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return ctrl
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab)
            __w.Write("<input type=""hidden"" name=""CRFC"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CRFC")))
            __w.Write("""> <input type=""hidden"" name=""CCodAccesoRem"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CCodAccesoRem")))
            __w.Write(""">" & vbCrLf)
            If Session("Empresa_Remoto") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 0, 687, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbCrLf & vbTab & vbTab & "document.forma.submit();" & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & vbTab & vbTab & "location='/privivan/comunes/salir.asp';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Datos Generales</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" id=""T1"" align=""center"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Razon Social</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Nombre Corto</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Direccion</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Ciudad</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Colonia</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Estado</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Código Postal</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>RFC</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Teléfono</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Fax</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Cod. Acceso R.</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Crédito Maximo</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(18).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Tipo Empresa</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Saldo</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Días Crédito Facturas</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(21).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Saldo en Proceso</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td height=""17"">No. Conductores</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td height=""17"">")
            parameterContainer.Controls(23).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td height=""17"">Edo. Operacion</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td height=""17"">")
            parameterContainer.Controls(24).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>No. Vehiculos</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(25).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">")
            parameterContainer.Controls(26).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table width=""100%"" align=""center"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" width=""50%"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(27).RenderControl(__w)
            parameterContainer.Controls(28).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" width=""50%"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(29).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""DiasCorteSemanal"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            __w.Write("<table class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(30).RenderControl(__w)
            __w.Write("Todos&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td colSpan=""5"" align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(31).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(32).RenderControl(__w)
            __w.Write("Ninguno</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(33).RenderControl(__w)
            __w.Write("Domingo</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(34).RenderControl(__w)
            __w.Write("Lunes</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(35).RenderControl(__w)
            __w.Write("Martes</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(36).RenderControl(__w)
            __w.Write("Miercoles</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(37).RenderControl(__w)
            __w.Write("Jueves</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(38).RenderControl(__w)
            __w.Write("Viernes</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(39).RenderControl(__w)
            __w.Write("Sabado&nbsp;</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""DiasCorteMensual"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            __w.Write("<table class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td colSpan=""11"">" & vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(40).RenderControl(__w)
            __w.Write("Todos&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(41).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(42).RenderControl(__w)
            __w.Write("Ninguno</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(43).RenderControl(__w)
            __w.Write("1&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(44).RenderControl(__w)
            __w.Write("2&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(45).RenderControl(__w)
            __w.Write("3&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(46).RenderControl(__w)
            __w.Write("4&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(47).RenderControl(__w)
            __w.Write("5&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(48).RenderControl(__w)
            __w.Write("6&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(49).RenderControl(__w)
            __w.Write("7&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(50).RenderControl(__w)
            __w.Write("8&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(51).RenderControl(__w)
            __w.Write("9&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(52).RenderControl(__w)
            __w.Write("10</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle""></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(53).RenderControl(__w)
            __w.Write("11</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(54).RenderControl(__w)
            __w.Write("12</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(55).RenderControl(__w)
            __w.Write("13</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(56).RenderControl(__w)
            __w.Write("14</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(57).RenderControl(__w)
            __w.Write("15</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(58).RenderControl(__w)
            __w.Write("16</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(59).RenderControl(__w)
            __w.Write("17</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(60).RenderControl(__w)
            __w.Write("18</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(61).RenderControl(__w)
            __w.Write("19</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(62).RenderControl(__w)
            __w.Write("20</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle""></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(63).RenderControl(__w)
            __w.Write("21</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(64).RenderControl(__w)
            __w.Write("22</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(65).RenderControl(__w)
            __w.Write("23</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(66).RenderControl(__w)
            __w.Write("24</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(67).RenderControl(__w)
            __w.Write("25</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(68).RenderControl(__w)
            __w.Write("26</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(69).RenderControl(__w)
            __w.Write("27</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(70).RenderControl(__w)
            __w.Write("28</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(71).RenderControl(__w)
            __w.Write("29</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(72).RenderControl(__w)
            __w.Write("30</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(73).RenderControl(__w)
            __w.Write("31</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""Departamentos"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""4""><font size=""3""><strong>Departamentos</strong></font><br />" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(74).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 687, 561, True)
            parameterContainer.Controls(75).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAngosta"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Presupuesto&nbsp;</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(76).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(77).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(78).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Sec. para desp. a Veh.</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(79).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">")
            parameterContainer.Controls(80).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Fecha de Caducidad</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(81).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAngosta"" width=""100%"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Carga Maxima por Venta&nbsp;</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            parameterContainer.Controls(82).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            __w.Write("<table class=""TablaAncha"" width=""100%"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>Días Autorizados</td>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(83).RenderControl(__w)
            __w.Write("<font size=""2"">Mensual " & vbCrLf & vbTab & vbTab & vbTab & vbTab & "ó</font><br />" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(84).RenderControl(__w)
            __w.Write("<font size=""2"">Semanal</font></td>" & vbCrLf & vbTab & vbTab & "<td>")
            parameterContainer.Controls(85).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td>")
            parameterContainer.Controls(86).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td>")
            parameterContainer.Controls(87).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
            parameterContainer.Controls(88).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""DiasAutorizadosSemana"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            __w.Write("<table class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(89).RenderControl(__w)
            __w.Write("Todos&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td colSpan=""5"" align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(90).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(91).RenderControl(__w)
            __w.Write("Ninguno</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(92).RenderControl(__w)
            __w.Write("Domingo</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(93).RenderControl(__w)
            __w.Write("Lunes</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(94).RenderControl(__w)
            __w.Write("Martes</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(95).RenderControl(__w)
            __w.Write("Miercoles</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(96).RenderControl(__w)
            __w.Write("Jueves</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(97).RenderControl(__w)
            __w.Write("Viernes</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(98).RenderControl(__w)
            __w.Write("Sabado&nbsp;</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""DiasAutorizadosMes"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            __w.Write("<table class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td colSpan=""11"">" & vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaAncha"" width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(99).RenderControl(__w)
            __w.Write("Todos&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(100).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(101).RenderControl(__w)
            __w.Write("Ninguno</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(102).RenderControl(__w)
            __w.Write("1&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(103).RenderControl(__w)
            __w.Write("2&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(104).RenderControl(__w)
            __w.Write("3&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(105).RenderControl(__w)
            __w.Write("4&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(106).RenderControl(__w)
            __w.Write("5&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(107).RenderControl(__w)
            __w.Write("6&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(108).RenderControl(__w)
            __w.Write("7&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(109).RenderControl(__w)
            __w.Write("8&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(110).RenderControl(__w)
            __w.Write("9&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(111).RenderControl(__w)
            __w.Write("10</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle""></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(112).RenderControl(__w)
            __w.Write("11</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(113).RenderControl(__w)
            __w.Write("12</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(114).RenderControl(__w)
            __w.Write("13</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(115).RenderControl(__w)
            __w.Write("14</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(116).RenderControl(__w)
            __w.Write("15</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(117).RenderControl(__w)
            __w.Write("16</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(118).RenderControl(__w)
            __w.Write("17</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(119).RenderControl(__w)
            __w.Write("18</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(120).RenderControl(__w)
            __w.Write("19</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(121).RenderControl(__w)
            __w.Write("20</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle""></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(122).RenderControl(__w)
            __w.Write("21</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(123).RenderControl(__w)
            __w.Write("22</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(124).RenderControl(__w)
            __w.Write("23</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(125).RenderControl(__w)
            __w.Write("24</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(126).RenderControl(__w)
            __w.Write("25</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(127).RenderControl(__w)
            __w.Write("26</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(128).RenderControl(__w)
            __w.Write("27</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(129).RenderControl(__w)
            __w.Write("28</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(130).RenderControl(__w)
            __w.Write("29</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(131).RenderControl(__w)
            __w.Write("30</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">")
            parameterContainer.Controls(132).RenderControl(__w)
            __w.Write("31</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""Productos"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""4""><font size=""3""><strong>Productos Autorizados</strong></font><br />" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(133).RenderControl(__w)
            __w.Write("</td>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr id=""Horas"" class=""Oculto"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""4"">" &
                      vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            __w.Write("<table class=""TablaAncha"" align=""center"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(134).RenderControl(__w)
            __w.Write("Todas</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(135).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab)
            parameterContainer.Controls(136).RenderControl(__w)
            __w.Write("Ninguna</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & "<table CLASS=""TablaAncha"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(137).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>00:00 - 00:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(138).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>01:00 - 01:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(139).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>02:00 - 02:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(140).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>03:00 - 03:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(141).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>04:00 - 04:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(142).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>05:00 - 05:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(143).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>06:00 - 06:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(144).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>07:00 - 07:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(145).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>08:00 - 08:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(146).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>09:00 - 09:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(147).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>10:00 - 10:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(148).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>11:00 - 11:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(149).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>12:00 - 12:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(150).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>13:00 - 13:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(151).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>14:00 - 14:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(152).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>15:00 - 15:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(153).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>16:00 - 16:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(154).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>17:00 - 17:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(155).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>18:00 - 18:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(156).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>19:00 - 19:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(157).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>20:00 - 20:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(158).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>21:00 - 21:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(159).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>22:00 - 22:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            parameterContainer.Controls(160).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>23:00 - 23:59</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 1248, 544, True)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Private Sub __BuildControlTree(ByVal __ctrl As remoto_empresasremoto_consulta_empresa_remoto_aspx)
            Me.InitializeCulture()
            Dim formaCtrl As HtmlForm = Me.__BuildControlforma()
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(formaCtrl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<title>Sistema Selvoto REMOTO</title>" & vbCrLf & vbTab & vbTab & "<LINK href=""/privivan/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab)
            If IsNumeric(Session("Empresa_Remoto")) AndAlso Session("Empresa_Remoto") > 0 Then
                Dim Cmd As SqlCommand
                Dim conexion As SqlConnection = Nothing
                Cmd = New SqlCommand()
                Dim rsTempo As SqlDataReader = Nothing
                Dim strSQL As String
                Dim strConection As String = CStr(Application("Conexion"))
                strSQL = ""
                conexion = New SqlConnection(strConection)
                Try
                    conexion.Open()
                    Cmd.Connection = conexion
                    strSQL = "Select Definible1 = isnull(Definible1, 'Kilometraje') from TEmpresas Where NumEmpresa = @NumEmpresa"
                    Cmd.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
                    Cmd.CommandText = strSQL
                    rsTempo = Cmd.ExecuteReader()
                    If rsTempo.Read() Then
                        Session("Kilometraje") = rsTempo("Definible1")
                    End If
                Finally
                    If rsTempo IsNot Nothing Then rsTempo.Close()
                    conexion.Close()
                End Try
            End If
            Me.WriteUTF8ResourceString(__w, 1792, 1408, True)
            __w.Write(Session("Kilometraje"))
            Me.WriteUTF8ResourceString(__w, 3200, 2337, True)
            __w.Write("<script language=""JavaScript"">" & vbCrLf & "function subm() {")
            If Session("Empresa_Remoto") <= 0 Then
                __w.Write(" document.forma.action = """)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""; ")
            End If
            __w.Write("}" & vbCrLf & "function ver(t, n) { var r = document.getElementById(t).rows[n]; r.style.display = r.style.display == 'none' ? '' : 'none'; }" & vbCrLf & "var grupos = {1: ['S1', 7, 'VarDiasFacturacionSemanal'], 2: ['S2', 7, 'VarDiasAutorizadosSemanal'], 3: ['M1', 31, 'VarDiasFacturacionMensual'], 4: ['M2', 31, 'VarDiasAutorizadosMensual'], 5: ['H1', 24, 'VarHorasAutorizadas']};" & vbCrLf & "function casilla(n, i) { return document.getElementById(grupos[n][0] + i); }" & vbCrLf & "function Verificar(n) { var v = ''; for (var i = 1; i <= grupos[n][1]; i++) v += casilla(n, i).checked ? '1' : '0'; document.getElementById(grupos[n][2]).value = v; document.getElementById('Todos' + grupos[n][0]).checked = v.indexOf('0') < 0; document.getElementById('Ninguno' + grupos[n][0]).checked = v.indexOf('1') < 0; }" & vbCrLf & "function marcar(n, v) { for (var i = 1; i <= grupos[n][1]; i++) casilla(n, i).checked = v.charAt(i - 1) == '1'; Verificar(n); }" & vbCrLf & "function SeleccionarTodos(n) { marcar(n, Array(grupos[n][1] + 1).join('1')); }" & vbCrLf & "function QuitarTodos(n) { marcar(n, ''); }" & vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 5537, 312, True)
            __w.Write("<div id=""Div1"" style=""LEFT: 130px; POSITION: absolute; TOP: 1px""><img src=""/privivan/design/selvoto2.gif""></div>")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Public Overrides Function GetTypeHashCode() As Integer
            Return -505332795
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
