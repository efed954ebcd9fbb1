Partial Public Class gasolinera_configuracion_vf_terminal_vf

    '''<summary>
    '''idenvalidar control.
    '''</summary>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''idenvalidar2 control.
    '''</summary>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''adaptador control.
    '''</summary>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''opcion control.
    '''</summary>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Titulo control.
    '''</summary>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CNumUsuario control.
    '''</summary>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LUsuario control.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CNumTerminal control.
    '''</summary>
    Protected WithEvents CNumTerminal As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CPrograma control.
    '''</summary>
    Protected WithEvents CPrograma As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CDescripcion control.
    '''</summary>
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VDescripcion control.
    '''</summary>
    Protected WithEvents VDescripcion As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''REDescripcion control.
    '''</summary>
    Protected WithEvents REDescripcion As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''CVersion control.
    '''</summary>
    Protected WithEvents CVersion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CDireccionIP control.
    '''</summary>
    Protected WithEvents CDireccionIP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CTipoTerminal control.
    '''</summary>
    Protected WithEvents CTipoTerminal As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CNumSerie control.
    '''</summary>
    Protected WithEvents CNumSerie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VDescripcion0 control.
    '''</summary>
    Protected WithEvents VDescripcion0 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''CTipoTransaccion control.
    '''</summary>
    Protected WithEvents CTipoTransaccion As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CEstadoConexion control.
    '''</summary>
    Protected WithEvents CEstadoConexion As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CAutorizacion control.
    '''</summary>
    Protected WithEvents CAutorizacion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion1 control.
    '''</summary>
    Protected WithEvents COpcion1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion2 control.
    '''</summary>
    Protected WithEvents COpcion2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion3 control.
    '''</summary>
    Protected WithEvents COpcion3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion4 control.
    '''</summary>
    Protected WithEvents COpcion4 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion5 control.
    '''</summary>
    Protected WithEvents COpcion5 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion6 control.
    '''</summary>
    Protected WithEvents COpcion6 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion7 control.
    '''</summary>
    Protected WithEvents COpcion7 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion8 control.
    '''</summary>
    Protected WithEvents COpcion8 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion9 control.
    '''</summary>
    Protected WithEvents COpcion9 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion10 control.
    '''</summary>
    Protected WithEvents COpcion10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion11 control.
    '''</summary>
    Protected WithEvents COpcion11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion12 control.
    '''</summary>
    Protected WithEvents COpcion12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion13 control.
    '''</summary>
    Protected WithEvents COpcion13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion14 control.
    '''</summary>
    Protected WithEvents COpcion14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion15 control.
    '''</summary>
    Protected WithEvents COpcion15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion16 control.
    '''</summary>
    Protected WithEvents COpcion16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion17 control.
    '''</summary>
    Protected WithEvents COpcion17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion18 control.
    '''</summary>
    Protected WithEvents COpcion18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion19 control.
    '''</summary>
    Protected WithEvents COpcion19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''COpcion20 control.
    '''</summary>
    Protected WithEvents COpcion20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''BtnAceptar control.
    '''</summary>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BtnCancelar control.
    '''</summary>
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''forma control.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
