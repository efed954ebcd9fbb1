Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class abono_cargo_empresa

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
    '''CNumEmpresa control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox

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
    '''CRazonSocial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CRazonSocial As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CSiglas control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CSiglas As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CRFC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CRFC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CSaldo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CSaldo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CCreditoMaximo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CCreditoMaximo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CMonto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CMonto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VMonto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VMonto As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''REMonto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents REMonto As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''CDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VDescripcion As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''REDescripcion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents REDescripcion As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''TipoMovimiento control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TipoMovimiento As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''ChkImprimir control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ChkImprimir As Global.System.Web.UI.WebControls.CheckBox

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
