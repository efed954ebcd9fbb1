Partial Public Class consulta_vehiculo

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LIdentificador As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LDescripcion As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LPlacas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LDepto As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LEstadoOper As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCargaMax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LPresupuesto As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCreditoMax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTipoSaldo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSecDespacho As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LFechaCaducidad As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LProductos As Global.System.Web.UI.WebControls.Label
    Protected WithEvents BtnRegresar As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
