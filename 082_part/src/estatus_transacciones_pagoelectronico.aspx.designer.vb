Partial Public Class gasolinera_operacion_transaccionespagoelectronico_estatus_transacciones_pagoelectronico

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''Mensaje control.
    '''</summary>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox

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
    '''LUsuario control.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddTipoTransaccion control.
    '''</summary>
    Protected WithEvents ddTipoTransaccion As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CFechaInicial control.
    '''</summary>
    Protected WithEvents CFechaInicial As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''CHoraInicial control.
    '''</summary>
    Protected WithEvents CHoraInicial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''BtnCincoMinutos control.
    '''</summary>
    Protected WithEvents BtnCincoMinutos As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''CFechaFinal control.
    '''</summary>
    Protected WithEvents CFechaFinal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''CHoraFinal control.
    '''</summary>
    Protected WithEvents CHoraFinal As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''BtnUltimaHora control.
    '''</summary>
    Protected WithEvents BtnUltimaHora As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblOperacionPuntoClave control.
    '''</summary>
    Protected WithEvents lblOperacionPuntoClave As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddEstado control.
    '''</summary>
    Protected WithEvents ddEstado As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''BtnTodas control.
    '''</summary>
    Protected WithEvents BtnTodas As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblErrores control.
    '''</summary>
    Protected WithEvents lblErrores As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dgResultados control.
    '''</summary>
    Protected WithEvents dgResultados As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''forma control.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
