Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP
Partial Public Class empresas_alta_empresa_aspx
    Inherits Global.privivan.alta_empresa
    Implements System.Web.SessionState.IRequiresSessionState

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion2Cond() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion2Cond = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion2Cond"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion4Cond() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion4Cond = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion4Cond"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion6Cond() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion6Cond = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion6Cond"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion8Cond() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion8Cond = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion8Cond"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion10Cond() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion10Cond = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion10Cond"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion1Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion1Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion1Vehi"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("title", "0-NO, 1-Opcional, 2-Obligatorio, 3-Obligatorio y Mayor")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion3Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion3Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion3Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion5Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion5Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion5Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion7Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion7Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion7Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion9Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion9Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion9Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion2Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion2Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion2Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion4Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion4Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion4Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion6Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion6Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion6Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion8Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion8Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion8Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCOpcion10Vehi() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
        Me.COpcion10Vehi = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion10Vehi"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadioDiasAutorizados1() As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton = New Global.System.Web.UI.HtmlControls.HtmlInputRadioButton()
        Me.RadioDiasAutorizados1 = ctrl
        ctrl.Value = "31"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "radio")
        ctrl.Name = "RadioDiasAutorizados"
        ctrl.ID = "RadioDiasAutorizados1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadioDiasAutorizados2() As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton = New Global.System.Web.UI.HtmlControls.HtmlInputRadioButton()
        Me.RadioDiasAutorizados2 = ctrl
        ctrl.Value = "7"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "radio")
        ctrl.Name = "RadioDiasAutorizados"
        ctrl.ID = "RadioDiasAutorizados2"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnDiasAutorizados() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.BtnDiasAutorizados = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "BtnDiasAutorizados"
        ctrl.Value = "Dias Autorizados Semanal"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnProductosAutorizados() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.BtnProductosAutorizados = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "BtnProductosAutorizados"
        ctrl.Value = "Productos Autorizados"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnHorasAutorizadas() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.BtnHorasAutorizadas = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "BtnHorasAutorizadas"
        ctrl.Value = "Horas Autorizadas"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTodosS2() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.TodosS2 = ctrl
        ctrl.ID = "TodosS2"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "NingunoS2.checked=false;SeleccionarTodos(2)")
        ctrl.Name = "TodosS2"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLSemana2() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
        Me.LSemana2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LSemana2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlNingunoS2() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.NingunoS2 = ctrl
        ctrl.ID = "NingunoS2"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "TodosS2.checked=false;QuitarTodos(2)")
        ctrl.Name = "NingunoS2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS21() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S21 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S21"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S21"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS22() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S22 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S22"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S22"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS23() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S23 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S23"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S23"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS24() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S24 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S24"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S24"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS25() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S25 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S25"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S25"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS26() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S26 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S26"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S26"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlS27() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.S27 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "2"
        ctrl.Name = "S27"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(2)")
        ctrl.ID = "S27"
        ctrl.Checked = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTodosM2() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.TodosM2 = ctrl
        ctrl.ID = "TodosM2"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "NingunoM2.checked=false;SeleccionarTodos(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "TodosM2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLMes2() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
        Me.LMes2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LMes2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlNingunoM2() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.NingunoM2 = ctrl
        ctrl.ID = "NingunoM2"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "TodosM2.checked=false;QuitarTodos(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "NingunoM2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM21() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M21 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M21"
        ctrl.ID = "M21"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM22() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M22 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M22"
        ctrl.ID = "M22"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM23() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M23 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M23"
        ctrl.ID = "M23"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM24() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M24 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M24"
        ctrl.ID = "M24"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM25() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M25 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M25"
        ctrl.ID = "M25"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM26() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M26 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M26"
        ctrl.ID = "M26"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM27() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M27 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M27"
        ctrl.ID = "M27"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM28() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M28 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M28"
        ctrl.ID = "M28"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM29() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M29 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M29"
        ctrl.ID = "M29"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM210() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M210 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M210"
        ctrl.ID = "M210"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM211() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M211 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M211"
        ctrl.ID = "M211"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM212() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M212 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M212"
        ctrl.ID = "M212"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM213() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M213 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M213"
        ctrl.ID = "M213"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlM214() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        Me.M214 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M214"
        ctrl.ID = "M214"
        Return ctrl
    End Function
End Class
End Namespace
