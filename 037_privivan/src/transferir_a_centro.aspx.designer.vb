Option Strict On
Option Explicit On


Partial Public Class transferir_a_centro

    '''<summary>
    '''Mensaje control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox

    '''<summary>
    '''idenvalidar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''idenvalidar2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''adaptador control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''opcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Titulo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CSiglas control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CSiglas As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CNumUsuario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LUsuario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''EmpresaOrigen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents EmpresaOrigen As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''VEmpresaOrigen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VEmpresaOrigen As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''DeptoOrigen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DeptoOrigen As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''VDeptoOrigen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VDeptoOrigen As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''DatosConductores control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DatosConductores As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''DatosVehiculos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DatosVehiculos As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''RadioDestino control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadioDestino As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''LCentroSelvoto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCentroSelvoto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CNumCentro control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumCentro As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ChkSeguirUtilizando control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ChkSeguirUtilizando As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''PanelNotas control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PanelNotas As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblArchivoTXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArchivoTXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblArchivoTXT0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblArchivoTXT0 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMensaje control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMensaje As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnDescargarArchivo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDescargarArchivo As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BtnAceptar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''forma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
