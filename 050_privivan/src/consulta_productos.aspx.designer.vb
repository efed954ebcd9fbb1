'------------------------------------------------------------------------------
' Campos de los controles de la página consulta_productos.aspx. Los construye la clase compilada
' ASP.gasolinera_administracion_productos_consulta_productos_aspx (ASP/consulta_productos.aspx.designer.vb),
' que no los vuelve a declarar.
'------------------------------------------------------------------------------

Option Strict Off
Option Explicit On

Partial Public Class consulta_productos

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
    '''Control CProducto.
    '''</summary>
    Protected WithEvents CProducto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumUsuario.
    '''</summary>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CTipoAnt.
    '''</summary>
    Protected WithEvents CTipoAnt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCodigo.
    '''</summary>
    Protected WithEvents LCodigo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CCodigo.
    '''</summary>
    Protected WithEvents CCodigo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VCodigo.
    '''</summary>
    Protected WithEvents VCodigo As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RECodigo.
    '''</summary>
    Protected WithEvents RECodigo As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control LPrecio.
    '''</summary>
    Protected WithEvents LPrecio As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CPrecio.
    '''</summary>
    Protected WithEvents CPrecio As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VPrecio.
    '''</summary>
    Protected WithEvents VPrecio As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REPrecio.
    '''</summary>
    Protected WithEvents REPrecio As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control LDescripcion.
    '''</summary>
    Protected WithEvents LDescripcion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CDescripcion.
    '''</summary>
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VDescripcion.
    '''</summary>
    Protected WithEvents VDescripcion As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REDescripcion.
    '''</summary>
    Protected WithEvents REDescripcion As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control LPrecioFact.
    '''</summary>
    Protected WithEvents LPrecioFact As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CPrecioFact.
    '''</summary>
    Protected WithEvents CPrecioFact As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VPrecioFact.
    '''</summary>
    Protected WithEvents VPrecioFact As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REPrecioFact.
    '''</summary>
    Protected WithEvents REPrecioFact As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control LClavePemex.
    '''</summary>
    Protected WithEvents LClavePemex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CClavePemex.
    '''</summary>
    Protected WithEvents CClavePemex As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Requiredfieldvalidator1.
    '''</summary>
    Protected WithEvents Requiredfieldvalidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control Rangevalidator1.
    '''</summary>
    Protected WithEvents Rangevalidator1 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control LIEPS.
    '''</summary>
    Protected WithEvents LIEPS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CIEPS.
    '''</summary>
    Protected WithEvents CIEPS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Requiredfieldvalidator2.
    '''</summary>
    Protected WithEvents Requiredfieldvalidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control Rangevalidator2.
    '''</summary>
    Protected WithEvents Rangevalidator2 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control LImageName.
    '''</summary>
    Protected WithEvents LImageName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control Archivo.
    '''</summary>
    Protected WithEvents Archivo As Global.System.Web.UI.HtmlControls.HtmlInputFile

    '''<summary>
    '''Control PanelArchivo.
    '''</summary>
    Protected WithEvents PanelArchivo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control LIEPSFact.
    '''</summary>
    Protected WithEvents LIEPSFact As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CIEPSFact.
    '''</summary>
    Protected WithEvents CIEPSFact As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control Requiredfieldvalidator3.
    '''</summary>
    Protected WithEvents Requiredfieldvalidator3 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control Rangevalidator3.
    '''</summary>
    Protected WithEvents Rangevalidator3 As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control RadioAsignarDespachadores.
    '''</summary>
    Protected WithEvents RadioAsignarDespachadores As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Control LUnidad.
    '''</summary>
    Protected WithEvents LUnidad As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control ChkModificarIEPS.
    '''</summary>
    Protected WithEvents ChkModificarIEPS As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Control LTipo.
    '''</summary>
    Protected WithEvents LTipo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CTipo.
    '''</summary>
    Protected WithEvents CTipo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LManejoInventari.
    '''</summary>
    Protected WithEvents LManejoInventari As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LManejoInventario.
    '''</summary>
    Protected WithEvents LManejoInventario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CManejoInventario.
    '''</summary>
    Protected WithEvents CManejoInventario As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control LFormatoVale.
    '''</summary>
    Protected WithEvents LFormatoVale As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LFormatoVales.
    '''</summary>
    Protected WithEvents LFormatoVales As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CFormatoVales.
    '''</summary>
    Protected WithEvents CFormatoVales As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control BtnModificar.
    '''</summary>
    Protected WithEvents BtnModificar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnGuardar.
    '''</summary>
    Protected WithEvents BtnGuardar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control forma.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
