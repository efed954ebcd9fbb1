Partial Public Class alta_vehiculo

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CIdentificador As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnLeer As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CPlacas As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumDepto As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CEstadoOper As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CCargaMax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CCargaMaxPeriodo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CTipoPeriodo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CCreditoMax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CUnidadDeSaldo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CTipoSaldo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CSecDespacho As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CFechaCaducidad As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ProductosAut As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents VarDiasAutorizadosSemanal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VarDiasAutorizadosMensual As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VarHorasAutorizadas As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
