<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.reportes_personalizados" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Reportes Personalizados</title>
<script type="text/javascript" src="/privivan/js/Calendar.js"></script></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Panel ID="PanelMenuRemoto" runat="server" Visible="False">
<asp:Button ID="BtnReportesGasolinera" runat="server" Text="Reportes Gasolinera" />
<asp:Button ID="BtnReportesCreditoDebito" runat="server" Text="Reportes Credito y Debito" />
<asp:Button ID="BtnReportesPersonalizados" runat="server" Text="Reportes Personalizados" />
</asp:Panel>
<asp:Label ID="Titulo" runat="server">Reportes Personalizados</asp:Label>
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="TTipoReporte" runat="server" Visible="False" />
<asp:TextBox ID="RepCompletos" runat="server" Visible="False" />
<asp:TextBox ID="RepSimplificados" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocialEs" runat="server" /> <asp:Label ID="LSiglasEs" runat="server" /> <asp:Label ID="LRFC" runat="server" />
<asp:LinkButton ID="LBD" runat="server" />
<asp:Panel ID="PanelTipoReporte" runat="server">
<asp:RadioButtonList ID="TipoReporte" runat="server" AutoPostBack="True" />
<asp:Image ID="imgRPT" runat="server" AlternateText="RPT" /> <asp:Label ID="lblRPT" runat="server" />
<asp:Image ID="imgWS" runat="server" AlternateText="WS" />
</asp:Panel>
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte1" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte2" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte3" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte4" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte5" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte6" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte7" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte8" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte9" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte10" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte11" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte12" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte13" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte14" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte15" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte16" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte17" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte18" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte19" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte20" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte21" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte22" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte23" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte24" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte25" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte26" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte27" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte28" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte29" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte30" runat="server" />
<asp:CheckBox ID="chkDirectoPDF" runat="server" Text="Directo a PDF" />
<asp:Panel ID="PanelFechas" runat="server" Visible="False">
<asp:TextBox ID="CFechaInicial" runat="server" /> <asp:TextBox ID="CHoraInicial" runat="server" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="\d{1,2}:\d{2}" ErrorMessage="*" />
<asp:TextBox ID="CFechaFinal" runat="server" /> <asp:TextBox ID="CHoraFinal" runat="server" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="\d{1,2}:\d{2}" ErrorMessage="*" />
</asp:Panel>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" />
</form>
</body>
</html>
