<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_despachadores_iniciar_corte_masivo" %>
<html><head><title>Iniciar Turno</title>
<script type="text/javascript">
function mover(de, a) { var o = document.getElementById(de), d = document.getElementById(a); for (var i = o.options.length - 1; i >= 0; i--) { if (o.options[i].selected) { d.appendChild(o.options[i]); } } }
function subm() { var d = document.getElementById('DespAut'); for (var i = 0; i < d.options.length; i++) { d.options[i].selected = true; } }
</script>
</head>
<body><form id="forma" runat="server" onsubmit="subm();">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Iniciar Turno" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
<select id="DespDisp" multiple="true" size="15" runat="server"></select>
<input type="button" value="&gt;&gt;" onclick="mover('DespDisp', 'DespAut');" />
<input type="button" value="&lt;&lt;" onclick="mover('DespAut', 'DespDisp');" />
<select id="DespAut" multiple="true" size="15" runat="server"></select>
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="DespAut" ErrorMessage="Seleccione los despachadores" EnableClientScript="false" /><br />
<input type="submit" id="BtnSiguiente" value="Siguiente&gt;" runat="server" />
</form></body></html>
