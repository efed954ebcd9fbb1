Partial Public Class controles_control_pos_carga

    '''<summary>
    '''lblNumPosCarga control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNumPosCarga As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEstadoActual control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEstadoActual As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnPC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPC As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''imgPC1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPC1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgPC2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPC2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMonto1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMonto1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMonto2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMonto2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMonto3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMonto3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMonto4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMonto4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoD1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoD1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoD2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoD2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumen1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumen1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumen2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumen2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumen3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumen3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumen4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumen4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenD1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenD1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenD2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenD2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDescripcion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEstadoPC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEstadoPC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblInfoExtra control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInfoExtra As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''imgMontoG1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoG1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoG2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoG2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoG3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoG3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoG4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoG4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoGD1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoGD1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgMontoGD2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgMontoGD2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenG1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenG1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenG2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenG2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenG3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenG3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenG4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenG4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenGD1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenGD1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgVolumenGD2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVolumenGD2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgPrecio1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPrecio1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgPrecio2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPrecio2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgPrecioD1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPrecioD1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgPrecioD2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPrecioD2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''tblPrecio control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tblPrecio As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''txtKilometraje control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtKilometraje As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnAceptarKilometraje control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAceptarKilometraje As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''txtCantidadDolares control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCantidadDolares As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnAceptarDolares control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAceptarDolares As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblPC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnCancelar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCancelar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlPC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlPC As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''mpeSeleccion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mpeSeleccion As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

End Class
