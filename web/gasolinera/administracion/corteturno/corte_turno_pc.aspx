<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.corte_turno_pc" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Corte de Turno</title>
<script type="text/javascript">
function proceso(img, pos, x) {
  var l = document.forma.PosCargas.value == '' ? [] : document.forma.PosCargas.value.split(',');
  var i = l.indexOf(String(pos));
  if (i >= 0) { l.splice(i, 1); img.style.opacity = 0.3; } else { l.push(String(pos)); img.style.opacity = 1; }
  document.forma.PosCargas.value = l.join(',');
}
</script>
</head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="PosCargas" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Corte de Turno por Posicion de Carga" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /> <asp:Label ID="LNombre" runat="server" /><br />
<div style="display:none">
<asp:TextBox ID="CNumUsuario" runat="server" /><asp:TextBox ID="CNumEs" runat="server" />
<asp:TextBox ID="Detalles" runat="server" /><asp:TextBox ID="DetallesDesp" runat="server" />
<asp:TextBox ID="DetallesPosCarga" runat="server" />
</div>
<table><tr>
<td valign="top"><asp:Label ID="Zonas1" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas2" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas3" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas4" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas5" runat="server" /></td>
</tr></table>
<asp:Label ID="LError" runat="server" ForeColor="Red" /><br />
<asp:Button ID="BtnActualizar" runat="server" Text="Actualizar" />
<asp:Button ID="BtnMasPosiciones" runat="server" Text="Mas Posiciones" />
<asp:Panel ID="PanelFechaActual" runat="server">
Fecha de Corte: <asp:Label ID="LFechaCorte" runat="server" />
<asp:Button ID="BtnModificarFecha" runat="server" Text="Modificar Fecha" />
</asp:Panel>
<asp:Panel ID="PanelFechaHasta" runat="server" Visible="false">
<asp:Label ID="Label2" runat="server" Text="Corte Hasta:" />
<input type="text" id="CFecha" runat="server" /> <asp:TextBox ID="CHora" runat="server" />
<asp:Button ID="BtnModificarFecha2" runat="server" Text="Fecha Actual" />
<asp:Button ID="BtnContinuarConElCorte2" runat="server" Text="Continuar" />
</asp:Panel>
Descripcion: <asp:TextBox ID="CDescripcion" runat="server" /><br />
<asp:Panel ID="pnlAplicarCorte" runat="server">
<asp:Button ID="btnReporteInicial" runat="server" Text="Reporte Inicial" />
<asp:Button ID="BtnAplicarCorte" runat="server" Text="Aplicar Corte" />
<asp:Button ID="BtnEspere" runat="server" Text="Espere..." style="display:none" Enabled="false" />
<asp:Button ID="Button2" runat="server" Text="Cancelar" Visible="false" />
</asp:Panel>
</form></body></html>
