Partial Public Class abono_cargo_despachador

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
    '''CNumDespachador control.
    '''</summary>
    Protected WithEvents CNumDespachador As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CNumUsuario control.
    '''</summary>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LUsuario control.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CNombre control.
    '''</summary>
    Protected WithEvents CNombre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CSobreNombre control.
    '''</summary>
    Protected WithEvents CSobreNombre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CSaldo control.
    '''</summary>
    Protected WithEvents CSaldo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CCreditoMax control.
    '''</summary>
    Protected WithEvents CCreditoMax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CMonto control.
    '''</summary>
    Protected WithEvents CMonto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VMonto control.
    '''</summary>
    Protected WithEvents VMonto As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''REMonto control.
    '''</summary>
    Protected WithEvents REMonto As Global.System.Web.UI.WebControls.RangeValidator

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
    '''TipoMovimiento control.
    '''</summary>
    Protected WithEvents TipoMovimiento As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''chkImprimir control.
    '''</summary>
    Protected WithEvents chkImprimir As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ChkAjuste control.
    '''</summary>
    Protected WithEvents ChkAjuste As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''BtnAceptar control.
    '''</summary>
    Protected WithEvents BtnAceptar As Global.BtnCADISA.BotonEnviar

    '''<summary>
    '''forma control.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
