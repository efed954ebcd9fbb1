Option Strict On
Option Explicit On

Partial Public Class estado_vales
    
    '''<summary>
    '''Control Mensaje.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    
    '''<summary>
    '''Control idenvalidar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    
    '''<summary>
    '''Control idenvalidar2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    
    '''<summary>
    '''Control adaptador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    
    '''<summary>
    '''Control opcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    
    '''<summary>
    '''Control Titulo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control CNumUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control RadioEstadoVale.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RadioEstadoVale As Global.System.Web.UI.WebControls.RadioButtonList
    
    '''<summary>
    '''Control CCodigoBarras.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CCodigoBarras As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Control Requiredfieldvalidator1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Requiredfieldvalidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''Control RegularExpressionValidator1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    
    '''<summary>
    '''Control PanelCodigoBarras.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PanelCodigoBarras As Global.System.Web.UI.WebControls.Panel
    
    '''<summary>
    '''Control CProducto.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CProducto As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''Control CNumVale.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumVale As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Control Requiredfieldvalidator3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Requiredfieldvalidator3 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''Control PanelTeclado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PanelTeclado As Global.System.Web.UI.WebControls.Panel
    
    '''<summary>
    '''Control CFecha.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CFecha As Global.System.Web.UI.HtmlControls.HtmlInputText
    
    '''<summary>
    '''Control CHora.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CHora As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Control VFechaCaducidad.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VFechaCaducidad As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''Control VHoraDeEjecucion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents VHoraDeEjecucion As Global.System.Web.UI.WebControls.RequiredFieldValidator
    
    '''<summary>
    '''Control REHora.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents REHora As Global.System.Web.UI.WebControls.RangeValidator
    
    '''<summary>
    '''Control BtnBuscarPorTeclado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnBuscarPorTeclado As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''Control BtnCancela.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnCancela As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''Control BtnBuscarPorTipo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnBuscarPorTipo As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''Control PanelBusqueda.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PanelBusqueda As Global.System.Web.UI.WebControls.Panel
    
    '''<summary>
    '''Control LNumVale.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LNumVale As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LTipoVale.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LTipoVale As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LEstadoVale.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LEstadoVale As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LFechaCreado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFechaCreado As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LFechaTransito.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFechaTransito As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LFechaRecibido.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFechaRecibido As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LFechaCancelado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFechaCancelado As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LFechaCaducado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LFechaCaducado As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LNumFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LNumFactura As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LRazonSocial.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LRazonSocial As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control LMontoFactura.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LMontoFactura As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control PanelInformacion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PanelInformacion As Global.System.Web.UI.WebControls.Panel
    
    '''<summary>
    '''Control LError.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LError As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Control PanelError.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PanelError As Global.System.Web.UI.WebControls.Panel
    
    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''Control Cuerpo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificar la declaración del campo para mover el campo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Cuerpo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    
    '''<summary>
    '''Propiedad Profile generada automáticamente.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''</remarks>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property
    
    '''<summary>
    '''Propiedad ApplicationInstance generada automáticamente.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente.
    '''</remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance,Global.ASP.global_asax)
        End Get
    End Property
End Class
