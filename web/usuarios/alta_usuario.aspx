<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.alta_usuario" %>
<html><head><title>Alta de Usuario</title>
<script type="text/javascript">
// Las opciones y los tipos de producto pasan de la lista disponible a la autorizada con doble clic; al enviar
// la forma se seleccionan todas las autorizadas, que el servidor lee en Request("OpcionesAut") y Request("ProductosAut").
function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }
function ver(tabla, n) { var e = document.getElementById(n == 9 ? "TOpciones" : "TProductos"); e.style.display = e.style.display == "none" ? "" : "none"; }
function subm() { ["OpcionesAut", "ProductosAut"].forEach(function (l) { var s = document.getElementById(l); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }); }
</script>
</head>
<body><form id="forma" runat="server" onsubmit="subm();">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label ID="Titulo" runat="server">Alta de Usuarios</asp:Label>
<input id="CIdentificadorAnt" type="hidden" runat="server" /><input id="CLocalizacion" type="hidden" runat="server" />
<asp:TextBox ID="CNumUsuarioMaster" runat="server" Visible="False" />
<table id="T1">
<tr><td>Usuario:</td><td><asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Identificador</td><td><asp:TextBox ID="CIdentificador" runat="server" Columns="30" MaxLength="16" />
<asp:RequiredFieldValidator ID="VIdentificador" runat="server" ErrorMessage="*" ControlToValidate="CIdentificador" />
<asp:RegularExpressionValidator ID="REIdentificador" runat="server" ErrorMessage="Error" ControlToValidate="CIdentificador" ValidationExpression="([a-fA-F0-9]*)*" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" CausesValidation="False" /></td>
<td>Estado Operacion</td><td><asp:DropDownList ID="CEstadoOper" runat="server" DataTextField="Descripcion" DataValueField="EstadoOper" /></td></tr>
<tr><td>Nombre</td><td><asp:TextBox ID="CNombre" runat="server" Columns="30" MaxLength="30" />
<asp:RequiredFieldValidator ID="VNombre" runat="server" ErrorMessage="*" ControlToValidate="CNombre" />
<asp:RegularExpressionValidator ID="RENombre" runat="server" ErrorMessage="Error" ControlToValidate="CNombre" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*" /></td>
<td>Nombre Corto</td><td><asp:TextBox ID="CSobreNombre" runat="server" Columns="13" MaxLength="10" />
<asp:RequiredFieldValidator ID="VSobreNombre" runat="server" ErrorMessage="*" ControlToValidate="CSobreNombre" />
<asp:RegularExpressionValidator ID="RESobreNombre" runat="server" ErrorMessage="Error" ControlToValidate="CSobreNombre" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*" /></td></tr>
<tr><td>Facturar Movimientos</td><td><asp:TextBox ID="CDias" runat="server" Columns="1" MaxLength="10" style="TEXT-ALIGN: right" />Dias
<asp:RequiredFieldValidator ID="VCDias" runat="server" ErrorMessage="*" ControlToValidate="CDias" />
<asp:RangeValidator ID="RangeValidator2" runat="server" ErrorMessage="0 Dias - 365 Dias" ControlToValidate="CDias" MaximumValue="365" MinimumValue="0" Type="Integer" /></td>
<td>Clave</td><td><asp:TextBox ID="CClave" runat="server" Columns="13" MaxLength="10" TextMode="Password" /></td></tr>
<tr><td>Anteriores a</td><td><asp:TextBox ID="CHoras" runat="server" Columns="1" MaxLength="4" style="TEXT-ALIGN: right" />Horas con Minutos
<asp:RequiredFieldValidator ID="VHoras" runat="server" ErrorMessage="*" ControlToValidate="CHoras" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ErrorMessage="hhmm" ControlToValidate="CHoras" ValidationExpression="(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])" /></td>
<td>Opciones</td><td><asp:TextBox ID="COpciones" runat="server" Columns="13" MaxLength="10" ToolTip="1.NO Facturar Tickets Reimpresos\n2.ReImpresion Tickets solo 30 Minutos" /></td></tr>
<tr><td colspan="2"><input id="BtnOpcionesAutorizadas" type="button" runat="server" value="Opciones Autorizadas" onclick="ver('T1',9);" />
<input id="BtnTipoProdAutorizados" type="button" runat="server" value="Tipo Productos Autorizados" onclick="ver('T1',10);" /></td>
<td></td><td><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" /></td></tr>
</table>
<table id="TOpciones"><tr>
<td><select id="OpcionesDisp" runat="server" multiple="true" size="15" ondblclick="mover('OpcionesDisp','OpcionesAut');"></select></td>
<td><select id="OpcionesAut" runat="server" multiple="true" size="15" ondblclick="mover('OpcionesAut','OpcionesDisp');"></select></td>
</tr></table>
<table id="TProductos"><tr>
<td><select id="ProductosDisp" runat="server" multiple="true" size="10" ondblclick="mover('ProductosDisp','ProductosAut');">
<option value="0">Productos</option><option value="1">Combustibles</option><option value="2">Vales</option><option value="3">Servicios</option></select></td>
<td><select id="ProductosAut" runat="server" multiple="true" size="10" ondblclick="mover('ProductosAut','ProductosDisp');"></select></td>
</tr></table>
</form></body></html>
