Partial Public Class gasolinera_operacion_cancelarnotas_cancelar_movimientos_masivo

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
    '''Control CNumUsuario.
    '''</summary>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumES.
    '''</summary>
    Protected WithEvents CNumES As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumDeptoDestino.
    '''</summary>
    Protected WithEvents CNumDeptoDestino As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lblBusquedaEmpresa.
    '''</summary>
    Protected WithEvents lblBusquedaEmpresa As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CBusqueda.
    '''</summary>
    Protected WithEvents CBusqueda As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control btnBuscarEmpresa.
    '''</summary>
    Protected WithEvents btnBuscarEmpresa As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control lblSeleccioneEmpresa.
    '''</summary>
    Protected WithEvents lblSeleccioneEmpresa As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lblMensajeEmpresas.
    '''</summary>
    Protected WithEvents lblMensajeEmpresas As Global.System.Web.UI.WebControls.Label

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
    '''Control CNumEmpresa.
    '''</summary>
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LSiglas.
    '''</summary>
    Protected WithEvents LSiglas As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LRFC.
    '''</summary>
    Protected WithEvents LRFC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lblRazonSocialDestino.
    '''</summary>
    Protected WithEvents lblRazonSocialDestino As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumEmpresaDestino.
    '''</summary>
    Protected WithEvents CNumEmpresaDestino As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control lblSiglasDestino.
    '''</summary>
    Protected WithEvents lblSiglasDestino As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lblRFCDestino.
    '''</summary>
    Protected WithEvents lblRFCDestino As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lblNumMovs.
    '''</summary>
    Protected WithEvents lblNumMovs As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Panel.
    '''</summary>
    Protected WithEvents Panel As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control CBusquedaMov.
    '''</summary>
    Protected WithEvents CBusquedaMov As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control RegularExpressionValidator1.
    '''</summary>
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control BtnBuscar.
    '''</summary>
    Protected WithEvents BtnBuscar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancel.
    '''</summary>
    Protected WithEvents BtnCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control lblMensaje.
    '''</summary>
    Protected WithEvents lblMensaje As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control DatosTicketsFacturar.
    '''</summary>
    Protected WithEvents DatosTicketsFacturar As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Control BtnTransferir.
    '''</summary>
    Protected WithEvents BtnTransferir As Global.BtnVELLARO.BotonEnviar

    '''<summary>
    '''Control pnlTransferencia.
    '''</summary>
    Protected WithEvents pnlTransferencia As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control forma.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
