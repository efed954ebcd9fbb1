Option Strict On
Option Explicit On

Partial Public Class presupuesto_vehiculo_remoto

    '''<summary>
    '''Titulo control.
    '''</summary>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CNumEmpresa control.
    '''</summary>
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CNumVehiculo control.
    '''</summary>
    Protected WithEvents CNumVehiculo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CTipoSaldo control.
    '''</summary>
    Protected WithEvents CTipoSaldo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CNumDepto control.
    '''</summary>
    Protected WithEvents CNumDepto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LUsuario control.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LIdentificador control.
    '''</summary>
    Protected WithEvents LIdentificador As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LEstadoOper control.
    '''</summary>
    Protected WithEvents LEstadoOper As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LDescripcion control.
    '''</summary>
    Protected WithEvents LDescripcion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTipoSaldo control.
    '''</summary>
    Protected WithEvents LTipoSaldo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LPlacas control.
    '''</summary>
    Protected WithEvents LPlacas As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LPresupuesto control.
    '''</summary>
    Protected WithEvents LPresupuesto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NoAplica control.
    '''</summary>
    Protected WithEvents NoAplica As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LDepto control.
    '''</summary>
    Protected WithEvents LDepto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCreditoMax control.
    '''</summary>
    Protected WithEvents LCreditoMax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LDisponible1 control.
    '''</summary>
    Protected WithEvents LDisponible1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LDisponible2 control.
    '''</summary>
    Protected WithEvents LDisponible2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CPresupuestoManual control.
    '''</summary>
    Protected WithEvents CPresupuestoManual As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LUnidadDeSaldo control.
    '''</summary>
    Protected WithEvents LUnidadDeSaldo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CUnidadDeSaldo control.
    '''</summary>
    Protected WithEvents CUnidadDeSaldo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''VCreditoMax control.
    '''</summary>
    Protected WithEvents VCreditoMax As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''RECreditoMax control.
    '''</summary>
    Protected WithEvents RECreditoMax As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''ChkImprimir control.
    '''</summary>
    Protected WithEvents ChkImprimir As Global.System.Web.UI.WebControls.CheckBox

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
