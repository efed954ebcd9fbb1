Option Strict On
Option Explicit On


Partial Public Class gasolinera_operacion_capturadatosextra_captura_datos_extra

    '''<summary>
    '''control ToolkitScriptManager1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ToolkitScriptManager1 As Global.AjaxControlToolkit.ToolkitScriptManager

    '''<summary>
    '''control idenvalidar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''control idenvalidar2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''control adaptador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''control opcion.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''control Titulo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''control BtnActualizar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents BtnActualizar As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''control CNumEmpresa.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''control CNumUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''control LUsuario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''control PC1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC1 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC2.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC2 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC3.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC3 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC4.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC4 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC5.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC5 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC6.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC6 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC7.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC7 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC8.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC8 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC9.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC9 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC10.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC10 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC11.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC11 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC12.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC12 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC13.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC13 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC14.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC14 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC15.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC15 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC16.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC16 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC17.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC17 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC18.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC18 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC19.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC19 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC20.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC20 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC21.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC21 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC22.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC22 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC23.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC23 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC24.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC24 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC25.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC25 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC26.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC26 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC27.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC27 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control PC28.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents PC28 As Global.ASP.controles_control_pos_carga_ascx

    '''<summary>
    '''control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Modificación: mover la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
