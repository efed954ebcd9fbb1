<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.gasolinera_administracion_corteturno_listar_despachadores_terminar_corte_masivo_sencillo" %>
<html><head><title>Terminar Turno</title></head>
<body><form id="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Terminar Turno" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
<asp:Panel ID="pnlInicial" runat="server">
<table><tr>
<td valign="top">En Turno<asp:CheckBoxList ID="ChkDespachadoresSinVentas" runat="server" /></td>
<td valign="top">Jarreos<asp:CheckBoxList ID="ChkDespachadoresJarreos" runat="server" /></td>
<td valign="top">Descansando<asp:CheckBoxList ID="ChkDespachadoresDescansando" runat="server" Enabled="false" /></td>
</tr></table>
<input type="submit" id="BtnSiguiente" runat="server" value="Terminar Turno" />
</asp:Panel>
</form></body></html>
