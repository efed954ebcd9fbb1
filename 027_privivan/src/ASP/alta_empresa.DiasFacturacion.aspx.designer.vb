Option Strict On
Option Explicit On

Imports privivan
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
Partial Public Class empresas_alta_empresa_aspx
    Inherits Global.privivan.alta_empresa

    <DebuggerNonUserCode()>
    Private Function __BuildControlCCodAccesoRem() As TextBox
        Dim ctrl As New TextBox()
        CCodAccesoRem = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCodAccesoRem"
        ctrl.MaxLength = 6
        ctrl.TabIndex = 14
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRCodAccesoRem() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RCodAccesoRem = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RCodAccesoRem"
        ctrl.ControlToValidate = "CCodAccesoRem"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVCodAccesoRem() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        VCodAccesoRem = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCodAccesoRem"
        ctrl.ControlToValidate = "CCodAccesoRem"
        ctrl.ErrorMessage = "6 Caracteres"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCEstadoOper() As DropDownList
        Dim ctrl As New DropDownList()
        CEstadoOper = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CEstadoOper"
        ctrl.TabIndex = 15
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCTipoEmpresa() As DropDownList
        Dim ctrl As New DropDownList()
        CTipoEmpresa = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTipoEmpresa"
        ctrl.TabIndex = 16
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumFactVencidas() As TextBox
        Dim ctrl As New TextBox()
        CNumFactVencidas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumFactVencidas"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 15
        ctrl.MaxLength = 20
        ctrl.TabIndex = 17
        ctrl.Text = "0"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVNumFactVencidas() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VNumFactVencidas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VNumFactVencidas"
        ctrl.ControlToValidate = "CNumFactVencidas"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRENumFactVencidas() As RangeValidator
        Dim ctrl As New RangeValidator()
        RENumFactVencidas = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RENumFactVencidas"
        ctrl.ControlToValidate = "CNumFactVencidas"
        ctrl.ErrorMessage = "Hasta 255"
        ctrl.Type = ValidationDataType.Integer
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "255"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCDiasCreditoFact() As TextBox
        Dim ctrl As New TextBox()
        CDiasCreditoFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDiasCreditoFact"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.MaxLength = 3
        ctrl.TabIndex = 18
        ctrl.Text = "0"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRDiasCreditoFact() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RDiasCreditoFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RDiasCreditoFact"
        ctrl.ControlToValidate = "CDiasCreditoFact"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlVDiasCreditoFact() As RangeValidator
        Dim ctrl As New RangeValidator()
        VDiasCreditoFact = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VDiasCreditoFact"
        ctrl.ControlToValidate = "CDiasCreditoFact"
        ctrl.ErrorMessage = "Hasta 255"
        ctrl.Type = ValidationDataType.Integer
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "255"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCNumeroCuenta() As TextBox
        Dim ctrl As New TextBox()
        CNumeroCuenta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CNumeroCuenta"
        ctrl.MaxLength = 15
        ctrl.TabIndex = 19
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRegularexpressionvalidator1() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        Regularexpressionvalidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "Regularexpressionvalidator1"
        ctrl.ErrorMessage = "1107-362-0000"
        ctrl.ControlToValidate = "CNumeroCuenta"
        ctrl.ValidationExpression = "((-)*\d*)*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCEmail() As TextBox
        Dim ctrl As New TextBox()
        CEmail = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CEmail"
        ctrl.TabIndex = 19
        ctrl.MaxLength = 70
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCPermitirVentasCTD() As CheckBox
        Dim ctrl As New CheckBox()
        CPermitirVentasCTD = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CPermitirVentasCTD"
        ctrl.Text = "Permitir Ventas CTD"
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.Font.Size = FontUnit.XSmall
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.TabIndex = 20
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTodosS1() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        TodosS1 = ctrl
        ctrl.ID = "TodosS1"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoS1.checked=false;SeleccionarTodos(1)")
        ctrl.Name = "TodosS1"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLSemana1() As Label
        Dim ctrl As New Label()
        LSemana1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LSemana1"
        ctrl.EnableViewState = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlNingunoS1() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        NingunoS1 = ctrl
        ctrl.ID = "NingunoS1"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosS1.checked=false;QuitarTodos(1)")
        ctrl.Name = "NingunoS1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS11() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S11 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S11"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S11"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS12() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S12 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S12"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S12"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS13() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S13 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S13"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S13"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS14() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S14 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S14"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S14"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS15() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S15 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S15"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S15"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS16() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S16 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S16"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S16"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS17() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        S17 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "1"
        ctrl.Name = "S17"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(1)")
        ctrl.ID = "S17"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTodosM1() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        TodosM1 = ctrl
        ctrl.ID = "TodosM1"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoM1.checked=false;SeleccionarTodos(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "TodosM1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLMes1() As Label
        Dim ctrl As New Label()
        LMes1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LMes1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlNingunoM1() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        NingunoM1 = ctrl
        ctrl.ID = "NingunoM1"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosM1.checked=false;QuitarTodos(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "NingunoM1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM11() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M11 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M11"
        ctrl.ID = "M11"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM12() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M12 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M12"
        ctrl.ID = "M12"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM13() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M13 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M13"
        ctrl.ID = "M13"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM14() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M14 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M14"
        ctrl.ID = "M14"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM15() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M15 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M15"
        ctrl.ID = "M15"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM16() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M16 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M16"
        ctrl.ID = "M16"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM17() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M17 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M17"
        ctrl.ID = "M17"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM18() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M18 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M18"
        ctrl.ID = "M18"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM19() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M19 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M19"
        ctrl.ID = "M19"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM110() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M110 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M110"
        ctrl.ID = "M110"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM111() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M111 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M111"
        ctrl.ID = "M111"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM112() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M112 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M112"
        ctrl.ID = "M112"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM113() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M113 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M113"
        ctrl.ID = "M113"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM114() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M114 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M114"
        ctrl.ID = "M114"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM115() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M115 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M115"
        ctrl.ID = "M115"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM116() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M116 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M116"
        ctrl.ID = "M116"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM117() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M117 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M117"
        ctrl.ID = "M117"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM118() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M118 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M118"
        ctrl.ID = "M118"
        Return ctrl
    End Function
End Class
End Namespace
