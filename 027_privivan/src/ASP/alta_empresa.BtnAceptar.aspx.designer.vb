Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP
Partial Public Class empresas_alta_empresa_aspx
    Inherits Global.privivan.alta_empresa
    Implements Global.System.Web.IHttpAsyncHandler

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlH124() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        H124 = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "Verificar(5)")
        ctrl.Value = "5"
        ctrl.Name = "H124"
        ctrl.ID = "H124"
        ctrl.Checked = True
        Return ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnAceptar() As Global.System.Web.UI.WebControls.Button
        Dim ctrl As Global.System.Web.UI.WebControls.Button = New Global.System.Web.UI.WebControls.Button()
        BtnAceptar = ctrl
        ctrl.ApplyStyleSheetSkin(CType(Me, Global.System.Web.UI.Page))
        ctrl.ID = "BtnAceptar"
        ctrl.Text = "Aceptar"
        Return ctrl
    End Function
End Class
End Namespace
