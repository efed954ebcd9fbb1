Partial Public Class consulta_despachador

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
    '''Control VarHorasAutorizadas.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VarHorasAutorizadas As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control VarDiasAutorizadosMensual.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VarDiasAutorizadosMensual As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control VarDiasAutorizadosSemanal.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VarDiasAutorizadosSemanal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control CNumDespachador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumDespachador As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CIdentificador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CIdentificador As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CEstadoOper.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CEstadoOper As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNombre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CTipoVenta.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CTipoVenta As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CSobreNombre.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CSobreNombre As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CCreditoMax.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CCreditoMax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CCargaMax.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CCargaMax As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CFechaCaducidad.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CFechaCaducidad As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control CSaldo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CSaldo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control RadioDiasAutorizados1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RadioDiasAutorizados1 As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton

    '''<summary>
    '''Control RadioDiasAutorizados2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RadioDiasAutorizados2 As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton

    '''<summary>
    '''Control BtnDiasAutorizados.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnDiasAutorizados As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''Control BtnProductosAutorizados.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnProductosAutorizados As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''Control BtnHorasAutorizadas.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnHorasAutorizadas As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''Control DiasAutorizados.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents DiasAutorizados As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control TodosS2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TodosS2 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control LSemana2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LSemana2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control NingunoS2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents NingunoS2 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S21.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S21 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S22.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S22 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S23.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S23 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S24.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S24 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S25.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S25 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S26.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S26 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control S27.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents S27 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control TodosM2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TodosM2 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control LMes2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LMes2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control NingunoM2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents NingunoM2 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M21.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M21 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M22.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M22 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M23.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M23 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M24.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M24 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M25.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M25 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M26.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M26 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M27.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M27 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M28.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M28 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M29.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M29 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M210.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M210 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M211.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M211 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M212.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M212 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M213.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M213 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M214.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M214 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M215.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M215 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M216.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M216 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M217.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M217 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M218.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M218 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M219.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M219 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M220.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M220 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M221.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M221 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M222.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M222 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M223.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M223 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M224.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M224 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M225.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M225 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M226.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M226 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M227.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M227 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M228.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M228 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M229.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M229 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M230.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M230 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control M231.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents M231 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control ProductosAut.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ProductosAut As Global.System.Web.UI.WebControls.ListBox

    '''<summary>
    '''Control TodosH1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents TodosH1 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control LHoras1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LHoras1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control NingunoH1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents NingunoH1 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H11.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H11 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H12 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H13.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H13 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H14.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H14 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H15.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H15 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H16.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H16 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H17.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H17 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H18.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H18 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H19.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H19 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H110.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H110 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H111.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H111 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H112.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H112 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H113.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H113 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H114.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H114 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H115.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H115 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H116.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H116 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H117.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H117 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H118.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H118 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H119.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H119 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H120.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H120 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H121.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H121 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H122.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H122 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H123.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H123 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control H124.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents H124 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control ChkOpcionesKiosco.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ChkOpcionesKiosco As Global.System.Web.UI.WebControls.CheckBoxList

    '''<summary>
    '''Control PanelKiosco.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PanelKiosco As Global.System.Web.UI.WebControls.Panel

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
    '''Control CDepto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CDepto As Global.System.Web.UI.WebControls.Label
End Class
