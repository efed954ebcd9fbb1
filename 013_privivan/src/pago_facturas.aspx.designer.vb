Option Strict On
Option Explicit On

Partial Public Class pago_facturas

    '''<summary>
    '''Control idenvalidar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control idenvalidar2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control adaptador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control opcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control Titulo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumEmpresa.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumFactura As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumSerie.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumSerie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CPasarPago.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CPasarPago As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LRazonSocial.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LRazonSocial As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LRFC.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LRFC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LDireccion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LDireccion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCiudad.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LCiudad As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFactura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCancelada.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LCancelada As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LConcepto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LConcepto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LInfoAdicional.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LInfoAdicional As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LTipoPago.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LTipoPago As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LFecha_Emision.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFecha_Emision As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LMonto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LMonto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LTipoFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LTipoFactura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LFecha_Real.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFecha_Real As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LMontoPagado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LMontoPagado As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LUsuarioF.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuarioF As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LFecha_Pago.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFecha_Pago As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LAdeudo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LAdeudo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control rbTipoPago.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents rbTipoPago As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Control CMonto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CMonto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control RCreditoMaximo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RCreditoMaximo As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REMonto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REMonto As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control pnlMonto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents pnlMonto As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control ddNumSerieNC.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ddNumSerieNC As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control txtNumNotaCredito.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txtNumNotaCredito As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control pnlNotaCredito.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents pnlNotaCredito As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control CDescripcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CFecha.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CFecha As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control CHora.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CHora As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VFechaCaducidad.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VFechaCaducidad As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control VHoraDeEjecucion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VHoraDeEjecucion As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REHora.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REHora As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control REFechaCaducidadMayor.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REFechaCaducidadMayor As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''Control REFechaCaducidadMenor.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REFechaCaducidadMenor As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''Control lblMensajeAplicarNotaCredito.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblMensajeAplicarNotaCredito As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control BtnAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnAceptar As Global.BtnCADISA.BotonEnviar

    '''<summary>
    '''Control BtnCancelar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Se hace referencia a la propiedad Profile.
    '''</summary>
    '''<remarks>
    '''Se trata de una propiedad en tiempo de ejecución proporcionada para facilitar el acceso
    '''Se fuertemente escrita de System.Web.Profile.ProfileManager.Profile.
    '''</remarks>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Se hace referencia a la propiedad ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Se trata de una propiedad en tiempo de ejecución proporcionada para facilitar el acceso
    '''Se fuertemente escrita de System.Web.HttpContext.ApplicationInstance.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
End Class
