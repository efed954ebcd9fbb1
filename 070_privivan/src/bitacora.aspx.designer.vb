Partial Public Class comunes_bitacora

    '''<summary>
    '''Control CFechaInicial.
    '''</summary>
    Protected WithEvents CFechaInicial As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control CHoraInicial.
    '''</summary>
    Protected WithEvents CHoraInicial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control chkSoloAutorizaciones.
    '''</summary>
    Protected WithEvents chkSoloAutorizaciones As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Control BtnCincoMinutos.
    '''</summary>
    Protected WithEvents BtnCincoMinutos As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control CFechaFinal.
    '''</summary>
    Protected WithEvents CFechaFinal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control CHoraFinal.
    '''</summary>
    Protected WithEvents CHoraFinal As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control BtnTodas.
    '''</summary>
    Protected WithEvents BtnTodas As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control txtDescripcion.
    '''</summary>
    Protected WithEvents txtDescripcion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control lblErrores.
    '''</summary>
    Protected WithEvents lblErrores As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control GResultados.
    '''</summary>
    Protected WithEvents GResultados As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Control form1.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
