Partial Public Class listar_alta_vehiculo

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBusqueda As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnBuscar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents DatosEmpresa As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
