Partial Public Class formato_factura

    '''<summary>
    '''Control Mensaje.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox

    '''<summary>
    '''Control idenvalidar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control idenvalidar2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control adaptador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control opcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control Titulo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNumEs.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumFormatoFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CNumFormatoFactura As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CNumUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control CIVA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CIVA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CFormatoFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CFormatoFactura As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VFormatoFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents VFormatoFactura As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control REFormatoFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents REFormatoFactura As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CTamanoFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CTamanoFact As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TextBox2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents TextBox2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VTamanoFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents VTamanoFact As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RETamanoFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents RETamanoFact As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CNumArtFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CNumArtFact As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VNumArtFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents VNumArtFact As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RENumArtFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents RENumArtFact As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control CInicio.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CInicio As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control REInicio.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents REInicio As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''Control CRenglonesTickets.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CRenglonesTickets As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control VRenglonesTickets.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents VRenglonesTickets As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control RERenglonesTickets.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents RERenglonesTickets As Global.System.Web.UI.WebControls.RangeValidator

    '''<summary>
    '''Control ChkClavePemex.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents ChkClavePemex As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Control ChkIVADesglosado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents ChkIVADesglosado As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Control ChkAjustarVolumen.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents ChkAjustarVolumen As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Control CElementoFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents CElementoFact As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control BtnAgregarElementoFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents BtnAgregarElementoFact As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnDuplicarFormato.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents BtnDuplicarFormato As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnAceptar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control BtnCancelar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control DatosElementosFact.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents DatosElementosFact As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Control LVistaPrevia.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents LVistaPrevia As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la palabra clave del campo desplazándola de disantos archivos de código al archivo de marcado del diseñador.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
