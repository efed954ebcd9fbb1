Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP
Partial Public Class empresas_alta_empresa_aspx
    Inherits privivan.alta_empresa

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM119() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M119 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M119"
        ctrl.ID = "M119"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM120() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M120 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M120"
        ctrl.ID = "M120"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM121() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M121 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M121"
        ctrl.ID = "M121"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM122() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M122 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M122"
        ctrl.ID = "M122"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM123() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M123 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M123"
        ctrl.ID = "M123"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM124() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M124 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M124"
        ctrl.ID = "M124"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM125() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M125 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M125"
        ctrl.ID = "M125"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM126() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M126 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M126"
        ctrl.ID = "M126"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM127() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M127 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M127"
        ctrl.ID = "M127"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM128() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M128 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M128"
        ctrl.ID = "M128"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM129() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M129 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M129"
        ctrl.ID = "M129"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM130() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M130 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M130"
        ctrl.ID = "M130"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlM131() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        M131 = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(3)")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "3"
        ctrl.Name = "M131"
        ctrl.ID = "M131"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDeptos() As System.Web.UI.HtmlControls.HtmlSelect
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlSelect()
        Deptos = ctrl
        ctrl.ID = "Deptos"
        ctrl.Multiple = True
        ctrl.Size = 6
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlIDBandasMagneticas() As System.Web.UI.HtmlControls.HtmlSelect
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlSelect()
        IDBandasMagneticas = ctrl
        ctrl.ID = "IDBandasMagneticas"
        ctrl.Multiple = True
        ctrl.Size = 6
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDefinible1() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        CDefinible1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CDefinible1"
        ctrl.Columns = 20
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCTipoPago() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList()
        CTipoPago = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTipoPago"
        ctrl.DataTextField = "Descripcion"
        ctrl.DataValueField = "TipoPago"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDefinible2() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        CDefinible2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CDefinible2"
        ctrl.Columns = 20
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtNumCtaPago() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        txtNumCtaPago = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtNumCtaPago"
        ctrl.Columns = 10
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRegularExpressionValidator2() As System.Web.UI.WebControls.RegularExpressionValidator
        Dim ctrl As New System.Web.UI.WebControls.RegularExpressionValidator()
        RegularExpressionValidator2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RegularExpressionValidator2"
        ctrl.ControlToValidate = "txtNumCtaPago"
        ctrl.Display = System.Web.UI.WebControls.ValidatorDisplay.Dynamic
        ctrl.ErrorMessage = "*"
        ctrl.ValidationExpression = "[A-Za-z0-9&amp;]{4}"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCDefinible3() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        CDefinible3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "CDefinible3"
        ctrl.Columns = 20
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion1() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion1"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion3() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion3"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion5() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion5 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion5"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion7() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion7 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion7"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion10() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion10 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion10"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion2() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion2"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion4() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion4 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion4"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion6() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion6 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion6"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion8() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion8 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion8"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion9() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        COpcion9 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "COpcion9"
        ctrl.Columns = 2
        ctrl.MaxLength = 1
        ctrl.Text = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCSecDespCond() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList()
        CSecDespCond = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CSecDespCond"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCTipoPeriodo() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList()
        CTipoPeriodo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTipoPeriodo"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCargaMaxPeriodo() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        CCargaMaxPeriodo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCargaMaxPeriodo"
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 8
        ctrl.MaxLength = 10
        ctrl.Text = "100"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRCargaMaxPeriodo() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As New System.Web.UI.WebControls.RequiredFieldValidator()
        RCargaMaxPeriodo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RCargaMaxPeriodo"
        ctrl.ControlToValidate = "CCargaMaxPeriodo"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCUnidadDeSaldo() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList()
        CUnidadDeSaldo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CUnidadDeSaldo"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVCargaMaxPeriodo() As System.Web.UI.WebControls.RangeValidator
        Dim ctrl As New System.Web.UI.WebControls.RangeValidator()
        VCargaMaxPeriodo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCargaMaxPeriodo"
        ctrl.ControlToValidate = "CCargaMaxPeriodo"
        ctrl.ErrorMessage = "5600.99"
        ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        ctrl.MinimumValue = "0"
        ctrl.MaximumValue = "922337203685477.5807"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCSecDespVehi() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList()
        CSecDespVehi = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CSecDespVehi"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCTipoSaldo() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList()
        CTipoSaldo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CTipoSaldo"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCFechaCaducidad() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        CFechaCaducidad = ctrl
        ctrl.ID = "CFechaCaducidad"
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ctrl.Size = 10
        ctrl.Name = "CFechaCaducidad"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRFechaCaducidad() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As New System.Web.UI.WebControls.RequiredFieldValidator()
        RFechaCaducidad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RFechaCaducidad"
        ctrl.ControlToValidate = "CFechaCaducidad"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVFechaCaducidad() As System.Web.UI.WebControls.CompareValidator
        Dim ctrl As New System.Web.UI.WebControls.CompareValidator()
        VFechaCaducidad = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFechaCaducidad"
        ctrl.ControlToValidate = "CFechaCaducidad"
        ctrl.ErrorMessage = "dd-mm-aaaa"
        ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Date
        ctrl.ValueToCompare = "01-01-2003"
        ctrl.Operator = System.Web.UI.WebControls.ValidationCompareOperator.GreaterThan
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCCargaMaxpVenta() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        CCargaMaxpVenta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CCargaMaxpVenta"
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        ctrl.Columns = 8
        ctrl.MaxLength = 10
        ctrl.Text = "100"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRCargaMaxpVenta() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim ctrl As New System.Web.UI.WebControls.RequiredFieldValidator()
        RCargaMaxpVenta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RCargaMaxpVenta"
        ctrl.ControlToValidate = "CCargaMaxpVenta"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCUnidadSald() As System.Web.UI.WebControls.TextBox
        Dim ctrl As New System.Web.UI.WebControls.TextBox()
        CUnidadSald = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CUnidadSald"
        ctrl.Columns = 5
        ctrl.ReadOnly = True
        ctrl.Text = "Litros"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVCargaMaxpVenta() As System.Web.UI.WebControls.RangeValidator
        Dim ctrl As New System.Web.UI.WebControls.RangeValidator()
        VCargaMaxpVenta = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VCargaMaxpVenta"
        ctrl.ErrorMessage = "5600.99"
        ctrl.ControlToValidate = "CCargaMaxpVenta"
        ctrl.MaximumValue = "922337203685477.5807"
        ctrl.MinimumValue = "0"
        ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion1Cond() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        COpcion1Cond = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion1Cond"
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")
        ctrl.Disabled = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion3Cond() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        COpcion3Cond = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion3Cond"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion5Cond() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        COpcion5Cond = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion5Cond"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion7Cond() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        COpcion7Cond = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion7Cond"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCOpcion9Cond() As System.Web.UI.HtmlControls.HtmlInputText
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        COpcion9Cond = ctrl
        DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Value = "0"
        ctrl.MaxLength = 1
        ctrl.Size = 1
        ctrl.ID = "COpcion9Cond"
        Return ctrl
    End Function

End Class
End Namespace
