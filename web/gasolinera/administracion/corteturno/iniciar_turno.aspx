<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.iniciar_turno" %>
<html><head><title>Iniciar Turno</title>
<script type="text/javascript">
function quitar(lista, zona) { var a = lista == '' ? [] : lista.split(','), r = []; for (var i = 0; i < a.length; i++) { if (a[i] != zona) { r.push(a[i]); } } return r.join(','); }
function proceso(img, zona) {
  var z = document.getElementById('Zonas'), e = document.getElementById('ZonaExhibidor');
  if ((',' + z.value + ',').indexOf(',' + zona + ',') >= 0) { z.value = quitar(z.value, zona); e.value = quitar(e.value, zona); }
  else { z.value = z.value == '' ? zona : z.value + ',' + zona; if (img.src.indexOf('Exhibidor') >= 0) { e.value = e.value == '' ? zona : e.value + ',' + zona; } }
}
</script>
</head>
<body><form id="forma" name="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Iniciar Turno" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Despachador: <asp:Label ID="LNombre" runat="server" /><br />
<asp:TextBox ID="CNumDespachador" runat="server" style="display:none" />
<asp:TextBox ID="CNumEs" runat="server" style="display:none" />
<asp:TextBox ID="CNumUsuario" runat="server" style="display:none" />
<asp:TextBox ID="CNumZonaGasolinera" runat="server" style="display:none" />
<asp:TextBox ID="ZonaPendienteAux" runat="server" Text="0" style="display:none" />
<asp:TextBox ID="ZonaPendiente" runat="server" Text="0" style="display:none" />
<asp:TextBox ID="ZonaExhibidor" runat="server" style="display:none" />
<asp:TextBox ID="Zonas" runat="server" style="display:none" />
<table><tr>
<td valign="top"><asp:Label ID="Zonas1" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas2" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas3" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas4" runat="server" /></td>
<td valign="top"><asp:Label ID="Zonas5" runat="server" /></td>
</tr></table>
<asp:Button ID="BtnMasPosiciones" runat="server" Text="Mas Zonas" Visible="false" />
<asp:Button ID="BtnIniciarTurno" runat="server" Text="Iniciar Turno" />
</form></body></html>
