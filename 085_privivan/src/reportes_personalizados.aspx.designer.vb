Partial Public Class reportes_personalizados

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
    '''BtnReportesGasolinera control.
    '''</summary>
    Protected WithEvents BtnReportesGasolinera As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BtnReportesCreditoDebito control.
    '''</summary>
    Protected WithEvents BtnReportesCreditoDebito As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BtnReportesPersonalizados control.
    '''</summary>
    Protected WithEvents BtnReportesPersonalizados As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''PanelMenuRemoto control.
    '''</summary>
    Protected WithEvents PanelMenuRemoto As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Titulo control.
    '''</summary>
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CNumEs control.
    '''</summary>
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTipoReporte control.
    '''</summary>
    Protected WithEvents TTipoReporte As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RepCompletos control.
    '''</summary>
    Protected WithEvents RepCompletos As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RepSimplificados control.
    '''</summary>
    Protected WithEvents RepSimplificados As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LUsuario control.
    '''</summary>
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LRazonSocialEs control.
    '''</summary>
    Protected WithEvents LRazonSocialEs As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LSiglasEs control.
    '''</summary>
    Protected WithEvents LSiglasEs As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LRFC control.
    '''</summary>
    Protected WithEvents LRFC As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBD control.
    '''</summary>
    Protected WithEvents LBD As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''TipoReporte control.
    '''</summary>
    Protected WithEvents TipoReporte As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Condicion_reporte1 control.
    '''</summary>
    Protected WithEvents Condicion_reporte1 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''imgRPT control.
    '''</summary>
    Protected WithEvents imgRPT As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''imgWS control.
    '''</summary>
    Protected WithEvents imgWS As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblRPT control.
    '''</summary>
    Protected WithEvents lblRPT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Condicion_reporte2 control.
    '''</summary>
    Protected WithEvents Condicion_reporte2 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte3 control.
    '''</summary>
    Protected WithEvents Condicion_reporte3 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte4 control.
    '''</summary>
    Protected WithEvents Condicion_reporte4 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte5 control.
    '''</summary>
    Protected WithEvents Condicion_reporte5 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte6 control.
    '''</summary>
    Protected WithEvents Condicion_reporte6 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte7 control.
    '''</summary>
    Protected WithEvents Condicion_reporte7 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte8 control.
    '''</summary>
    Protected WithEvents Condicion_reporte8 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte9 control.
    '''</summary>
    Protected WithEvents Condicion_reporte9 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte10 control.
    '''</summary>
    Protected WithEvents Condicion_reporte10 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte11 control.
    '''</summary>
    Protected WithEvents Condicion_reporte11 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte12 control.
    '''</summary>
    Protected WithEvents Condicion_reporte12 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte13 control.
    '''</summary>
    Protected WithEvents Condicion_reporte13 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte14 control.
    '''</summary>
    Protected WithEvents Condicion_reporte14 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte15 control.
    '''</summary>
    Protected WithEvents Condicion_reporte15 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte16 control.
    '''</summary>
    Protected WithEvents Condicion_reporte16 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte17 control.
    '''</summary>
    Protected WithEvents Condicion_reporte17 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte18 control.
    '''</summary>
    Protected WithEvents Condicion_reporte18 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte19 control.
    '''</summary>
    Protected WithEvents Condicion_reporte19 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte20 control.
    '''</summary>
    Protected WithEvents Condicion_reporte20 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte21 control.
    '''</summary>
    Protected WithEvents Condicion_reporte21 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte22 control.
    '''</summary>
    Protected WithEvents Condicion_reporte22 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte23 control.
    '''</summary>
    Protected WithEvents Condicion_reporte23 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte24 control.
    '''</summary>
    Protected WithEvents Condicion_reporte24 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte25 control.
    '''</summary>
    Protected WithEvents Condicion_reporte25 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte26 control.
    '''</summary>
    Protected WithEvents Condicion_reporte26 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte27 control.
    '''</summary>
    Protected WithEvents Condicion_reporte27 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte28 control.
    '''</summary>
    Protected WithEvents Condicion_reporte28 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte29 control.
    '''</summary>
    Protected WithEvents Condicion_reporte29 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''Condicion_reporte30 control.
    '''</summary>
    Protected WithEvents Condicion_reporte30 As Global.ASP.controles_condicion_reporte_ascx

    '''<summary>
    '''chkDirectoPDF control.
    '''</summary>
    Protected WithEvents chkDirectoPDF As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CFechaInicial control.
    '''</summary>
    Protected WithEvents CFechaInicial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CHoraInicial control.
    '''</summary>
    Protected WithEvents CHoraInicial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CFechaFinal control.
    '''</summary>
    Protected WithEvents CFechaFinal As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CHoraFinal control.
    '''</summary>
    Protected WithEvents CHoraFinal As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VFechaInicial control.
    '''</summary>
    Protected WithEvents VFechaInicial As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''VHoraInicial control.
    '''</summary>
    Protected WithEvents VHoraInicial As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''REFechaInicial control.
    '''</summary>
    Protected WithEvents REFechaInicial As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''REHoraInicial control.
    '''</summary>
    Protected WithEvents REHoraInicial As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''VFechaFinal control.
    '''</summary>
    Protected WithEvents VFechaFinal As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''VHoraFinal control.
    '''</summary>
    Protected WithEvents VHoraFinal As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''REFechaFinal control.
    '''</summary>
    Protected WithEvents REFechaFinal As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''REHoraFinal control.
    '''</summary>
    Protected WithEvents REHoraFinal As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''PanelFechas control.
    '''</summary>
    Protected WithEvents PanelFechas As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''BtnAceptar control.
    '''</summary>
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''BtnCancelar control.
    '''</summary>
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''PanelTipoReporte control.
    '''</summary>
    Protected WithEvents PanelTipoReporte As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''forma control.
    '''</summary>
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
