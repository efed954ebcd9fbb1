Partial Public Class presupuesto_vehiculo

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumVehiculo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LIdentificador As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LDescripcion As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LPlacas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LDepto As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTipoSaldo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCreditoMax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CPresupuestoManual As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CUnidadDeSaldo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ChkImprimir As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
