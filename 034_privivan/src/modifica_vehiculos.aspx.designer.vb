Partial Public Class modifica_vehiculos

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumDepto As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CEstadoOper As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CCargaMax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CCargaMaxPeriodo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CCreditoMax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DatosVehiculo As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnCambiarEmpresa As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
