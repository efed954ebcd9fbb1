<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.modifica_empresa" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Modificar Empresa</title>
<script type="text/javascript" src="/privivan/js/Calendar.js"></script>
<script type="text/javascript">
var grupos = {1: ['S1', 7, 'VarDiasFacturacionSemanal'], 2: ['S2', 7, 'VarDiasAutorizadosSemanal'], 3: ['M1', 31, 'VarDiasFacturacionMensual'], 4: ['M2', 31, 'VarDiasAutorizadosMensual'], 5: ['H1', 24, 'VarHorasAutorizadas']};
function casilla(n, i) { return document.getElementById(grupos[n][0] + i); }
function Verificar(n) { var v = ''; for (var i = 1; i <= grupos[n][1]; i++) v += casilla(n, i).checked ? '1' : '0'; document.getElementById(grupos[n][2]).value = v; document.getElementById('Todos' + grupos[n][0]).checked = v.indexOf('0') < 0; document.getElementById('Ninguno' + grupos[n][0]).checked = v.indexOf('1') < 0; }
function marcar(n, v) { for (var i = 1; i <= grupos[n][1]; i++) casilla(n, i).checked = v.charAt(i - 1) == '1'; Verificar(n); }
function SeleccionarTodos(n) { marcar(n, Array(grupos[n][1] + 1).join('1')); }
function QuitarTodos(n) { marcar(n, ''); }
function ver(t, n) { var e = document.getElementById({7: 'DiasAutorizadosSemana', 8: 'DiasAutorizadosMes', 9: 'Productos', 10: 'Horas'}[n]); e.style.display = e.style.display == 'none' ? '' : 'none'; }
function cambiar_dias_autorizados(n) { ver('T2', document.getElementById('RadioDiasAutorizados1').checked ? n : n - 1); }
function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }
function quitar(l) { var s = document.getElementById(l); while (s.selectedIndex >= 0) s.remove(s.selectedIndex); }
function agregar_depto() { var d = document.getElementById('CDescDepto').value; if (d != '') document.getElementById('Deptos').options.add(new Option(d, '-1#' + d + '#0#0#' + document.getElementById('CCodDepto').value)); }
function agregar_banda() { var b = document.getElementById('CIDBanda').value; if (b != '') document.getElementById('IDBandasMagneticas').options.add(new Option(b, '-1#' + b + '#0#0#0')); }
function subm() { var l = ['Deptos', 'IDBandasMagneticas', 'ProductosAut']; for (var j = 0; j < l.length; j++) { var s = document.getElementById(l[j]); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; } }
window.onload = function () { for (var n = 1; n <= 5; n++) { var h = document.getElementById(grupos[n][2]), v = h.value; marcar(n, v); h.value = v; } };
</script>
</head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server" onsubmit="subm();">
<input id="idenvalidar" name="idenvalidar" type="hidden" runat="server" />
<input id="idenvalidar2" name="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" name="adaptador" type="hidden" runat="server" />
<input id="opcion" name="opcion" type="hidden" runat="server" />
<asp:Label ID="Titulo" runat="server" ></asp:Label>
<input id="VarHorasAutorizadas" type="hidden" runat="server" />
<input id="VarDiasAutorizadosMensual" type="hidden" runat="server" />
<input id="VarDiasAutorizadosSemanal" type="hidden" runat="server" />
<input id="VarDiasFacturacionMensual" type="hidden" runat="server" />
<input id="VarDiasFacturacionSemanal" type="hidden" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False"></asp:TextBox>
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" Columns="1"></asp:TextBox>
<asp:TextBox ID="CBanderaCambioTipoEmpresa" runat="server" Visible="False"></asp:TextBox>
<asp:HiddenField ID="hdnTipoEmpresa" runat="server" />
<asp:HiddenField ID="hdnSaldo" runat="server" />
<asp:Label ID="LUsuario" runat="server" CssClass="Labels"></asp:Label>
<asp:TextBox ID="CRazonSocial" runat="server" Columns="35" MaxLength="60" TabIndex="1"></asp:TextBox>
<asp:RequiredFieldValidator ID="RRazonSocial" runat="server" ControlToValidate="CRazonSocial" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VRazonSocial" runat="server" ControlToValidate="CRazonSocial" ErrorMessage="Error" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#&amp;@+0-9]*\d*\s*)*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CSiglas" runat="server" Columns="15" MaxLength="10" TabIndex="2"></asp:TextBox>
<asp:RequiredFieldValidator ID="RSiglas" runat="server" ControlToValidate="CSiglas" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VSiglas" runat="server" ControlToValidate="CSiglas" ErrorMessage="Error" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CDireccion" runat="server" Columns="35" MaxLength="50" TabIndex="3"></asp:TextBox>
<asp:RequiredFieldValidator ID="RDireccion" runat="server" ControlToValidate="CDireccion" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VDireccion" runat="server" ControlToValidate="CDireccion" ErrorMessage="Error" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CColonia" runat="server" Columns="15" MaxLength="40" TabIndex="4" style="Z-INDEX: 0"></asp:TextBox>
<asp:RequiredFieldValidator ID="RColonia" runat="server" ControlToValidate="CColonia" ErrorMessage="*" style="Z-INDEX: 0"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VColonia" runat="server" ControlToValidate="CColonia" ErrorMessage="Error" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*" style="Z-INDEX: 0"></asp:RegularExpressionValidator>
<asp:TextBox ID="CCiudad" runat="server" TabIndex="5" Columns="35" MaxLength="20"></asp:TextBox>
<asp:RequiredFieldValidator ID="RCiudad" runat="server" ErrorMessage="*" ControlToValidate="CCiudad" style="Z-INDEX: 0"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VCiudad" runat="server" ErrorMessage="Error" ControlToValidate="CCiudad" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*" style="Z-INDEX: 0"></asp:RegularExpressionValidator>
<asp:DropDownList ID="CEstado" runat="server" TabIndex="6"></asp:DropDownList>
<asp:RequiredFieldValidator ID="REstado" runat="server" ControlToValidate="CEstado" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:TextBox ID="CCodigoPostal" runat="server" MaxLength="5" TabIndex="7"></asp:TextBox>
<asp:RequiredFieldValidator ID="RCodigoPostal" runat="server" ControlToValidate="CCodigoPostal" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VCodigoPostal" runat="server" ControlToValidate="CCodigoPostal" ErrorMessage="Numeros" ValidationExpression="\d*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CRFC" runat="server" Columns="15" MaxLength="13" TabIndex="8"></asp:TextBox>
<asp:TextBox ID="CRFC2" runat="server" Columns="1" MaxLength="5" TabIndex="9"></asp:TextBox>
<asp:RequiredFieldValidator ID="RRFC" runat="server" ControlToValidate="CRFC" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VRFC" runat="server" ControlToValidate="CRFC" ErrorMessage="ABCD800101" ValidationExpression="[A-Za-z&amp; ]{3,4}[0-9]{6}[A-Za-z0-9&amp;]{3}"></asp:RegularExpressionValidator>
<asp:RegularExpressionValidator ID="VRFC2" runat="server" ControlToValidate="CRFC2" ErrorMessage="SIST" ValidationExpression="([[a-zA-Z0-9]*\d*\s*)*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CTelefono" runat="server" MaxLength="15" TabIndex="10"></asp:TextBox>
<asp:RequiredFieldValidator ID="RTelefono" runat="server" ControlToValidate="CTelefono" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VTelefono" runat="server" ControlToValidate="CTelefono" ErrorMessage="555-01-00" ValidationExpression="((-)*\d*)*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CCURP" runat="server" Columns="15" MaxLength="18" TabIndex="11"></asp:TextBox>
<asp:RegularExpressionValidator ID="RECURP" runat="server" ControlToValidate="CCURP" ErrorMessage="ABCD800101HDFRRN09" ValidationExpression="\w*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CFax" runat="server" MaxLength="15" TabIndex="12"></asp:TextBox>
<asp:RequiredFieldValidator ID="RFax" runat="server" ControlToValidate="CFax" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VFax" runat="server" ControlToValidate="CFax" ErrorMessage="555-01-00" ValidationExpression="((-)*\d*)*"></asp:RegularExpressionValidator>
<asp:TextBox ID="CCreditoMaximo" runat="server" Columns="15" MaxLength="20" TabIndex="13" Text="0" style="TEXT-ALIGN: right"></asp:TextBox>
<asp:RequiredFieldValidator ID="RCreditoMaximo" runat="server" ControlToValidate="CCreditoMaximo" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator ID="VCreditoMaximo" runat="server" ControlToValidate="CCreditoMaximo" ErrorMessage="5600.99" Type="Double" MinimumValue="0" MaximumValue="922337203685477.5807"></asp:RangeValidator>
<asp:TextBox ID="CCodAccesoRem" runat="server" MaxLength="6" TabIndex="14"></asp:TextBox>
<asp:RequiredFieldValidator ID="RCodAccesoRem" runat="server" ControlToValidate="CCodAccesoRem" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="VCodAccesoRem" runat="server" ControlToValidate="CCodAccesoRem" ErrorMessage="6 Caracteres" ValidationExpression="([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*"></asp:RegularExpressionValidator>
<asp:DropDownList ID="CEstadoOper" runat="server" TabIndex="15"></asp:DropDownList>
<asp:DropDownList ID="CTipoEmpresa" runat="server" TabIndex="16"></asp:DropDownList>
<asp:TextBox ID="CNumFactVencidas" runat="server" Columns="15" MaxLength="20" TabIndex="17" Text="0" style="TEXT-ALIGN: right"></asp:TextBox>
<asp:RequiredFieldValidator ID="VNumFactVencidas" runat="server" ControlToValidate="CNumFactVencidas" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator ID="RENumFactVencidas" runat="server" ControlToValidate="CNumFactVencidas" ErrorMessage="Hasta 255" Type="Integer" MinimumValue="0" MaximumValue="255"></asp:RangeValidator>
<asp:TextBox ID="CDiasCreditoFact" runat="server" MaxLength="3" TabIndex="18" Text="0" style="TEXT-ALIGN: right"></asp:TextBox>
<asp:RequiredFieldValidator ID="RDiasCreditoFact" runat="server" ControlToValidate="CDiasCreditoFact" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator ID="VDiasCreditoFact" runat="server" ControlToValidate="CDiasCreditoFact" ErrorMessage="Hasta 255" Type="Integer" MinimumValue="0" MaximumValue="255"></asp:RangeValidator>
<asp:TextBox ID="CNumeroCuenta" runat="server" MaxLength="15" TabIndex="19" style="Z-INDEX: 0"></asp:TextBox>
<asp:RegularExpressionValidator ID="Regularexpressionvalidator1" runat="server" ErrorMessage="1107-362-0000" ControlToValidate="CNumeroCuenta" ValidationExpression="((-)*\d*)*" style="Z-INDEX: 0"></asp:RegularExpressionValidator>
<input id="RadioDiasFacturacion1" type="radio" name="RadioDiasFacturacion" value="31" runat="server" />
<input id="RadioDiasFacturacion2" type="radio" name="RadioDiasFacturacion" value="7" runat="server" />
<asp:TextBox ID="CEmail" runat="server" TabIndex="19" MaxLength="70" style="Z-INDEX: 0"></asp:TextBox>
<asp:CheckBox ID="CPermitirVentasCTD" runat="server" Text="Permitir Ventas CTD" Font-Names="Verdana" Font-Size="X-Small" TabIndex="20" style="Z-INDEX: 0"></asp:CheckBox>
<input id="BtnDiasFacturacion" type="button" value="Dias Facturacion" runat="server" />
<input id="TodosS1" name="TodosS1" checked="true" type="checkbox" onclick="NingunoS1.checked=false;SeleccionarTodos(1)" runat="server" />
<asp:Label ID="LSemana1" runat="server" EnableViewState="False"></asp:Label>
<input id="NingunoS1" name="NingunoS1" type="checkbox" onclick="TodosS1.checked=false;QuitarTodos(1)" runat="server" />
<input id="S11" value="1" name="S11" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="S12" value="1" name="S12" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="S13" value="1" name="S13" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="S14" value="1" name="S14" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="S15" value="1" name="S15" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="S16" value="1" name="S16" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="S17" value="1" name="S17" checked="true" type="checkbox" onclick="Verificar(1)" runat="server" />
<input id="TodosM1" name="TodosM1" onclick="NingunoM1.checked=false;SeleccionarTodos(3)" type="checkbox" runat="server" />
<asp:Label ID="LMes1" runat="server" ></asp:Label>
<input id="NingunoM1" name="NingunoM1" onclick="TodosM1.checked=false;QuitarTodos(3)" type="checkbox" runat="server" />
<input id="M11" value="3" name="M11" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M12" value="3" name="M12" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M13" value="3" name="M13" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M14" value="3" name="M14" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M15" value="3" name="M15" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M16" value="3" name="M16" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M17" value="3" name="M17" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M18" value="3" name="M18" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M19" value="3" name="M19" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M110" value="3" name="M110" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M111" value="3" name="M111" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M112" value="3" name="M112" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M113" value="3" name="M113" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M114" value="3" name="M114" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M115" value="3" name="M115" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M116" value="3" name="M116" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M117" value="3" name="M117" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M118" value="3" name="M118" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M119" value="3" name="M119" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M120" value="3" name="M120" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M121" value="3" name="M121" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M122" value="3" name="M122" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M123" value="3" name="M123" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M124" value="3" name="M124" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M125" value="3" name="M125" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M126" value="3" name="M126" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M127" value="3" name="M127" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M128" value="3" name="M128" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M129" value="3" name="M129" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M130" value="3" name="M130" onclick="Verificar(3)" type="checkbox" runat="server" />
<input id="M131" value="3" name="M131" onclick="Verificar(3)" type="checkbox" runat="server" />
<select id="Deptos" multiple="true" size="6" runat="server"></select>
<input type="text" id="CDescDepto" maxlength="100" /><input type="text" id="CCodDepto" maxlength="20" /><input type="button" value="Agregar" onclick="agregar_depto();" /><input type="button" value="Quitar" onclick="quitar('Deptos');" />
<select id="IDBandasMagneticas" multiple="true" size="6" runat="server"></select>
<input type="text" id="CIDBanda" maxlength="40" /><input type="button" value="Agregar" onclick="agregar_banda();" /><input type="button" value="Quitar" onclick="quitar('IDBandasMagneticas');" />
<asp:TextBox ID="CDefinible1" runat="server" Columns="20" MaxLength="50" style="Z-INDEX: 0"></asp:TextBox>
<asp:DropDownList ID="CTipoPago" runat="server" DataTextField="Descripcion" DataValueField="TipoPago"></asp:DropDownList>
<asp:TextBox ID="CDefinible2" runat="server" Columns="20" MaxLength="50" style="Z-INDEX: 0"></asp:TextBox>
<asp:TextBox ID="txtNumCtaPago" runat="server" Columns="10" MaxLength="4"></asp:TextBox>
<asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtNumCtaPago" Display="Dynamic" ErrorMessage="*" ValidationExpression="[A-Za-z0-9&amp;amp;]{4}"></asp:RegularExpressionValidator>
<asp:TextBox ID="CDefinible3" runat="server" Columns="20" MaxLength="50" style="Z-INDEX: 0"></asp:TextBox>
<asp:TextBox ID="COpcion1" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion3" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion5" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion7" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion10" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion2" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion4" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion6" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion8" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:TextBox ID="COpcion9" runat="server" Columns="2" MaxLength="1" Text="0"></asp:TextBox>
<asp:DropDownList ID="CSecDespCond" runat="server" ></asp:DropDownList>
<asp:DropDownList ID="CTipoPeriodo" runat="server" ></asp:DropDownList>
<asp:TextBox ID="CCargaMaxPeriodo" runat="server" Columns="8" MaxLength="10" Text="100" style="TEXT-ALIGN: right"></asp:TextBox>
<asp:RequiredFieldValidator ID="RCargaMaxPeriodo" runat="server" ControlToValidate="CCargaMaxPeriodo" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:DropDownList ID="CUnidadDeSaldo" runat="server" ></asp:DropDownList>
<asp:RangeValidator ID="VCargaMaxPeriodo" runat="server" ControlToValidate="CCargaMaxPeriodo" ErrorMessage="5600.99" Type="Double" MinimumValue="0" MaximumValue="922337203685477.5807"></asp:RangeValidator>
<asp:DropDownList ID="CSecDespVehi" runat="server" ></asp:DropDownList>
<asp:DropDownList ID="CTipoSaldo" runat="server" ></asp:DropDownList>
<input type="text" id="CFechaCaducidad" size="10" name="CFechaCaducidad" title="DD-MM-YYYY" onclick="displayCalendar(this);" runat="server" />
<asp:RequiredFieldValidator ID="RFechaCaducidad" runat="server" ControlToValidate="CFechaCaducidad" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:CompareValidator ID="VFechaCaducidad" runat="server" ControlToValidate="CFechaCaducidad" ErrorMessage="dd-mm-aaaa" Type="Date" ValueToCompare="01-01-2003" Operator="GreaterThan"></asp:CompareValidator>
<asp:TextBox ID="CCargaMaxpVenta" runat="server" Columns="8" MaxLength="10" Text="100" style="TEXT-ALIGN: right"></asp:TextBox>
<asp:RequiredFieldValidator ID="RCargaMaxpVenta" runat="server" ControlToValidate="CCargaMaxpVenta" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:TextBox ID="CUnidadSald" runat="server" Columns="5" ReadOnly="True" Text="Litros"></asp:TextBox>
<asp:RangeValidator ID="VCargaMaxpVenta" runat="server" ErrorMessage="5600.99" ControlToValidate="CCargaMaxpVenta" MaximumValue="922337203685477.5807" MinimumValue="0" Type="Double"></asp:RangeValidator>
<input id="COpcion1Cond" value="0" maxlength="1" size="1" disabled="true" type="text" readonly="readonly" runat="server" />
<input id="COpcion3Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion5Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion7Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion9Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion2Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion4Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion6Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion8Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion10Cond" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion1Vehi" value="0" maxlength="1" size="1" type="text" title="0-NO, 1-Opcional, 2-Obligatorio, 3-Obligatorio y Mayor" runat="server" />
<input id="COpcion3Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion5Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion7Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion9Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion2Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion4Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion6Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion8Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="COpcion10Vehi" value="0" maxlength="1" size="1" type="text" runat="server" />
<input id="RadioDiasAutorizados1" value="31" name="RadioDiasAutorizados" type="radio" runat="server" />
<input id="RadioDiasAutorizados2" value="7" name="RadioDiasAutorizados" checked="true" type="radio" runat="server" />
<input id="BtnDiasAutorizados" value="Dias Autorizados Semanal" type="button" CssClass="BtnTransparente" runat="server" />
<input id="BtnProductosAutorizados" value="Productos Autorizados" type="button" CssClass="BtnTransparente" runat="server" />
<input id="BtnHorasAutorizadas" value="Horas Autorizadas" type="button" CssClass="BtnTransparente" runat="server" />
<asp:TextBox ID="DiasAutorizados" runat="server" Visible="False"></asp:TextBox>
<div id="DiasAutorizadosSemana" style="display:none">
<input id="TodosS2" name="TodosS2" checked="true" type="checkbox" onclick="NingunoS2.checked=false;SeleccionarTodos(2)" runat="server" />
<asp:Label ID="LSemana2" runat="server" ></asp:Label>
<input id="NingunoS2" name="NingunoS2" type="checkbox" onclick="TodosS2.checked=false;QuitarTodos(2)" runat="server" />
<input id="S21" value="2" name="S21" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
<input id="S22" value="2" name="S22" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
<input id="S23" value="2" name="S23" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
<input id="S24" value="2" name="S24" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
<input id="S25" value="2" name="S25" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
<input id="S26" value="2" name="S26" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
<input id="S27" value="2" name="S27" checked="true" type="checkbox" onclick="Verificar(2)" runat="server" />
</div>
<div id="DiasAutorizadosMes" style="display:none">
<input id="TodosM2" name="TodosM2" onclick="NingunoM2.checked=false;SeleccionarTodos(4)" type="checkbox" runat="server" />
<asp:Label ID="LMes2" runat="server" ></asp:Label>
<input id="NingunoM2" name="NingunoM2" onclick="TodosM2.checked=false;QuitarTodos(4)" type="checkbox" runat="server" />
<input id="M21" value="4" name="M21" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M22" value="4" name="M22" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M23" value="4" name="M23" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M24" value="4" name="M24" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M25" value="4" name="M25" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M26" value="4" name="M26" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M27" value="4" name="M27" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M28" value="4" name="M28" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M29" value="4" name="M29" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M210" value="4" name="M210" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M211" value="4" name="M211" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M212" value="4" name="M212" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M213" value="4" name="M213" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M214" value="4" name="M214" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M215" value="4" name="M215" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M216" value="4" name="M216" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M217" value="4" name="M217" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M218" value="4" name="M218" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M219" value="4" name="M219" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M220" value="4" name="M220" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M221" value="4" name="M221" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M222" value="4" name="M222" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M223" value="4" name="M223" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M224" value="4" name="M224" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M225" value="4" name="M225" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M226" value="4" name="M226" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M227" value="4" name="M227" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M228" value="4" name="M228" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M229" value="4" name="M229" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M230" value="4" name="M230" onclick="Verificar(4)" type="checkbox" runat="server" />
<input id="M231" value="4" name="M231" onclick="Verificar(4)" type="checkbox" runat="server" />
</div>
<div id="Productos" style="display:none">
<select id="ProductosDisp" multiple="true" size="6" runat="server"></select>
<input type="button" value="&gt;" onclick="mover('ProductosDisp', 'ProductosAut');" /><input type="button" value="&lt;" onclick="mover('ProductosAut', 'ProductosDisp');" />
<select id="ProductosAut" multiple="true" size="6" runat="server"></select>
</div>
<div id="Horas" style="display:none">
<input id="TodosH1" name="TodosH1" checked="true" onclick="NingunoH1.checked=false;SeleccionarTodos(5)" type="checkbox" runat="server" />
<asp:Label ID="LHoras1" runat="server" ></asp:Label>
<input id="NingunoH1" name="NingunoH1" onclick="TodosH1.checked=false;QuitarTodos(5)" type="checkbox" runat="server" />
<input id="H11" value="5" name="H11" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H12" value="5" name="H12" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H13" value="5" name="H13" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H14" value="5" name="H14" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H15" value="5" name="H15" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H16" value="5" name="H16" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H17" value="5" name="H17" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H18" value="5" name="H18" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H19" value="5" name="H19" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H110" value="5" name="H110" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H111" value="5" name="H111" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H112" value="5" name="H112" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H113" value="5" name="H113" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H114" value="5" name="H114" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H115" value="5" name="H115" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H116" value="5" name="H116" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H117" value="5" name="H117" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H118" value="5" name="H118" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H119" value="5" name="H119" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H120" value="5" name="H120" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H121" value="5" name="H121" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H122" value="5" name="H122" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H123" value="5" name="H123" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
<input id="H124" value="5" name="H124" checked="true" type="checkbox" onclick="Verificar(5)" runat="server" />
</div>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
</form>
</body>
</html>
