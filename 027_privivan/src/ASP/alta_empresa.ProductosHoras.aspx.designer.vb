Imports privivan
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Partial Public Class empresas_alta_empresa_aspx
    Inherits privivan.alta_empresa

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM215() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M215 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M215"
        ctrl.ID = "M215"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM216() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M216 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M216"
        ctrl.ID = "M216"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM217() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M217 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M217"
        ctrl.ID = "M217"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM218() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M218 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M218"
        ctrl.ID = "M218"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM219() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M219 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M219"
        ctrl.ID = "M219"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM220() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M220 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M220"
        ctrl.ID = "M220"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM221() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M221 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M221"
        ctrl.ID = "M221"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM222() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M222 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M222"
        ctrl.ID = "M222"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM223() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M223 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M223"
        ctrl.ID = "M223"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM224() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M224 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M224"
        ctrl.ID = "M224"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM225() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M225 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M225"
        ctrl.ID = "M225"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM226() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M226 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M226"
        ctrl.ID = "M226"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM227() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M227 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M227"
        ctrl.ID = "M227"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM228() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M228 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M228"
        ctrl.ID = "M228"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM229() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M229 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M229"
        ctrl.ID = "M229"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM230() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M230 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M230"
        ctrl.ID = "M230"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlM231() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        M231 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(4)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Value = "4"
        ctrl.Name = "M231"
        ctrl.ID = "M231"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlProductosDisp() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        ProductosDisp = ctrl
        ctrl.ID = "ProductosDisp"
        ctrl.Multiple = True
        ctrl.Size = 6
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlProductosAut() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        ProductosAut = ctrl
        ctrl.ID = "ProductosAut"
        ctrl.Multiple = True
        ctrl.Size = 6
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTodosH1() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        TodosH1 = ctrl
        ctrl.ID = "TodosH1"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "NingunoH1.checked=false;SeleccionarTodos(5)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "TodosH1"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLHoras1() As Label
        Dim ctrl As New Label()
        LHoras1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LHoras1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlNingunoH1() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        NingunoH1 = ctrl
        ctrl.ID = "NingunoH1"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TodosH1.checked=false;QuitarTodos(5)")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "NingunoH1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH11() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H11 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H11"
        ctrl.ID = "H11"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH12() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H12 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H12"
        ctrl.ID = "H12"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH13() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H13 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H13"
        ctrl.ID = "H13"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH14() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H14 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H14"
        ctrl.ID = "H14"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH15() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H15 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H15"
        ctrl.ID = "H15"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH16() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H16 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H16"
        ctrl.ID = "H16"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH17() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H17 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H17"
        ctrl.ID = "H17"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH18() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H18 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H18"
        ctrl.ID = "H18"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH19() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H19 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H19"
        ctrl.ID = "H19"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH110() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H110 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H110"
        ctrl.ID = "H110"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH111() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H111 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H111"
        ctrl.ID = "H111"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH112() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H112 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H112"
        ctrl.ID = "H112"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH113() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H113 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H113"
        ctrl.ID = "H113"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH114() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H114 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H114"
        ctrl.ID = "H114"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH115() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H115 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H115"
        ctrl.ID = "H115"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH116() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H116 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H116"
        ctrl.ID = "H116"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH117() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H117 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H117"
        ctrl.ID = "H117"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH118() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H118 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H118"
        ctrl.ID = "H118"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH119() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H119 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H119"
        ctrl.ID = "H119"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH120() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H120 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H120"
        ctrl.ID = "H120"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH121() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H121 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H121"
        ctrl.ID = "H121"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH122() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H122 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H122"
        ctrl.ID = "H122"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH123() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        H123 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H123"
        ctrl.ID = "H123"
        ctrl.Checked = True
        Return ctrl
    End Function
End Class
End Namespace
