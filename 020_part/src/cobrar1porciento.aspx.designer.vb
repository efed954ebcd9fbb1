Partial Public Class facturacion_cobrar1porciento_cobrar1porciento

    '''<summary>
    '''Control Mensaje.
    '''</summary>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox

    '''<summary>
    '''Control idenvalidar.
    '''</summary>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control idenvalidar2.
    '''</summary>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control adaptador.
    '''</summary>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control opcion.
    '''</summary>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control Titulo.
    '''</summary>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumEmpresa.
    '''</summary>
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumUsuario.
    '''</summary>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumFactura.
    '''</summary>
    Protected WithEvents CNumFactura As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CDescripcionSerie.
    '''</summary>
    Protected WithEvents CDescripcionSerie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumSerie.
    '''</summary>
    Protected WithEvents CNumSerie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CMontoAUX.
    '''</summary>
    Protected WithEvents CMontoAUX As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumEs.
    '''</summary>
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Avance.
    '''</summary>
    Protected WithEvents Avance As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control CFechaEmisionANT.
    '''</summary>
    Protected WithEvents CFechaEmisionANT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumFacturaANT.
    '''</summary>
    Protected WithEvents CNumFacturaANT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumSerieANT.
    '''</summary>
    Protected WithEvents CNumSerieANT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control lblEjecutar.
    '''</summary>
    Protected WithEvents lblEjecutar As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CBusqueda.
    '''</summary>
    Protected WithEvents CBusqueda As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control BtnBuscar.
    '''</summary>
    Protected WithEvents BtnBuscar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PanelBusqueda.
    '''</summary>
    Protected WithEvents PanelBusqueda As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control DatosEmpresa.
    '''</summary>
    Protected WithEvents DatosEmpresa As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Control PanelEmpresas.
    '''</summary>
    Protected WithEvents PanelEmpresas As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LRazonSocial.
    '''</summary>
    Protected WithEvents LRazonSocial As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LSiglas.
    '''</summary>
    Protected WithEvents LSiglas As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control PanelEmpresa.
    '''</summary>
    Protected WithEvents PanelEmpresa As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control CNumFacturaBuscar.
    '''</summary>
    Protected WithEvents CNumFacturaBuscar As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Rangevalidator1.
    '''</summary>
    Protected WithEvents Rangevalidator1 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control BtnBuscarFactura.
    '''</summary>
    Protected WithEvents BtnBuscarFactura As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnBuscarPorMonto.
    '''</summary>
    Protected WithEvents BtnBuscarPorMonto As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control LFactura.
    '''</summary>
    Protected WithEvents LFactura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CFechaEmision.
    '''</summary>
    Protected WithEvents CFechaEmision As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control VFechaEmision.
    '''</summary>
    Protected WithEvents VFechaEmision As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REFechaEmision.
    '''</summary>
    Protected WithEvents REFechaEmision As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''Control REFechaEmision2.
    '''</summary>
    Protected WithEvents REFechaEmision2 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''Control CTipoPago.
    '''</summary>
    Protected WithEvents CTipoPago As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control DatosFacturas.
    '''</summary>
    Protected WithEvents DatosFacturas As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Control PanelResultadosFacturas.
    '''</summary>
    Protected WithEvents PanelResultadosFacturas As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control DatosFacturasPorPagos.
    '''</summary>
    Protected WithEvents DatosFacturasPorPagos As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Control BtnPagarEstasFacturas.
    '''</summary>
    Protected WithEvents BtnPagarEstasFacturas As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control PanelResultadosMonto.
    '''</summary>
    Protected WithEvents PanelResultadosMonto As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control PanelMovimiento.
    '''</summary>
    Protected WithEvents PanelMovimiento As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LUltimoMovimiento.
    '''</summary>
    Protected WithEvents LUltimoMovimiento As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control forma.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Control Cuerpo.
    '''</summary>
    Protected WithEvents Cuerpo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

End Class
