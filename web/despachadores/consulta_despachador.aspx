<%@ Page Language="VB" AutoEventWireup="false" EnableEventValidation="false" Inherits="privivan.consulta_despachador" %>
<html><head><title>Despachadores</title>
<script type="text/javascript" src="/privivan/despachadores/despachadores.js"></script>
</head>
<body><form id="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" />
<br />
<input type="hidden" id="VarHorasAutorizadas" runat="server" />
<input type="hidden" id="VarDiasAutorizadosMensual" runat="server" />
<input type="hidden" id="VarDiasAutorizadosSemanal" runat="server" />
<asp:TextBox ID="CNumDespachador" runat="server" style="display:none" />
<br />
Usuario: 
<asp:Label ID="LUsuario" runat="server" />
<br />
Identificador 
<asp:Label ID="CIdentificador" runat="server" />
<br />
Estado 
<asp:Label ID="CEstadoOper" runat="server" />
<br />
Nombre 
<asp:Label ID="CNombre" runat="server" />
<br />
Tipo de Venta 
<asp:Label ID="CTipoVenta" runat="server" />
<br />
Nombre Corto 
<asp:Label ID="CSobreNombre" runat="server" />
<br />
Credito Maximo 
<asp:Label ID="CCreditoMax" runat="server" />
<br />
Carga Maxima 
<asp:Label ID="CCargaMax" runat="server" />
<br />
Fecha de Caducidad 
<asp:Label ID="CFechaCaducidad" runat="server" />
<br />
Saldo 
<asp:Label ID="CSaldo" runat="server" />
<br />
<input type="radio" id="RadioDiasAutorizados1" name="RadioDiasAutorizados" runat="server" />Mensual
<br />
<input type="radio" id="RadioDiasAutorizados2" name="RadioDiasAutorizados" runat="server" />Semanal
<br />
<input type="button" id="BtnDiasAutorizados" runat="server" value="" />
<br />
<input type="button" id="BtnProductosAutorizados" runat="server" value="Productos Autorizados" />
<br />
<input type="button" id="BtnHorasAutorizadas" runat="server" value="Horas Autorizadas" />
<br />
Dias 
<asp:TextBox ID="DiasAutorizados" runat="server" ReadOnly="true" />
<br />
<div id="T2_3" style="display:none">
<input type="checkbox" id="TodosS2" runat="server" />
<br />
<asp:Label ID="LSemana2" runat="server" />
<br />
<input type="checkbox" id="NingunoS2" runat="server" />
<br />
<input type="checkbox" id="S21" runat="server" />1
<input type="checkbox" id="S22" runat="server" />2
<input type="checkbox" id="S23" runat="server" />3
<input type="checkbox" id="S24" runat="server" />4
<input type="checkbox" id="S25" runat="server" />5
<input type="checkbox" id="S26" runat="server" />6
<input type="checkbox" id="S27" runat="server" />7
</div>
<div id="T2_4" style="display:none">
<input type="checkbox" id="TodosM2" runat="server" />
<br />
<asp:Label ID="LMes2" runat="server" />
<br />
<input type="checkbox" id="NingunoM2" runat="server" />
<br />
<input type="checkbox" id="M21" runat="server" />1
<input type="checkbox" id="M22" runat="server" />2
<input type="checkbox" id="M23" runat="server" />3
<input type="checkbox" id="M24" runat="server" />4
<input type="checkbox" id="M25" runat="server" />5
<input type="checkbox" id="M26" runat="server" />6
<input type="checkbox" id="M27" runat="server" />7
<input type="checkbox" id="M28" runat="server" />8
<input type="checkbox" id="M29" runat="server" />9
<input type="checkbox" id="M210" runat="server" />10
<input type="checkbox" id="M211" runat="server" />11
<input type="checkbox" id="M212" runat="server" />12
<input type="checkbox" id="M213" runat="server" />13
<input type="checkbox" id="M214" runat="server" />14
<input type="checkbox" id="M215" runat="server" />15
<input type="checkbox" id="M216" runat="server" />16
<input type="checkbox" id="M217" runat="server" />17
<input type="checkbox" id="M218" runat="server" />18
<input type="checkbox" id="M219" runat="server" />19
<input type="checkbox" id="M220" runat="server" />20
<input type="checkbox" id="M221" runat="server" />21
<input type="checkbox" id="M222" runat="server" />22
<input type="checkbox" id="M223" runat="server" />23
<input type="checkbox" id="M224" runat="server" />24
<input type="checkbox" id="M225" runat="server" />25
<input type="checkbox" id="M226" runat="server" />26
<input type="checkbox" id="M227" runat="server" />27
<input type="checkbox" id="M228" runat="server" />28
<input type="checkbox" id="M229" runat="server" />29
<input type="checkbox" id="M230" runat="server" />30
<input type="checkbox" id="M231" runat="server" />31
</div>
<asp:ListBox ID="ProductosAut" runat="server" />
</div>
<br />
<div id="T2_6" style="display:none">
<input type="checkbox" id="TodosH1" runat="server" />
<br />
<asp:Label ID="LHoras1" runat="server" />
<br />
<input type="checkbox" id="NingunoH1" runat="server" />
<br />
<input type="checkbox" id="H11" runat="server" />1
<input type="checkbox" id="H12" runat="server" />2
<input type="checkbox" id="H13" runat="server" />3
<input type="checkbox" id="H14" runat="server" />4
<input type="checkbox" id="H15" runat="server" />5
<input type="checkbox" id="H16" runat="server" />6
<input type="checkbox" id="H17" runat="server" />7
<input type="checkbox" id="H18" runat="server" />8
<input type="checkbox" id="H19" runat="server" />9
<input type="checkbox" id="H110" runat="server" />10
<input type="checkbox" id="H111" runat="server" />11
<input type="checkbox" id="H112" runat="server" />12
<input type="checkbox" id="H113" runat="server" />13
<input type="checkbox" id="H114" runat="server" />14
<input type="checkbox" id="H115" runat="server" />15
<input type="checkbox" id="H116" runat="server" />16
<input type="checkbox" id="H117" runat="server" />17
<input type="checkbox" id="H118" runat="server" />18
<input type="checkbox" id="H119" runat="server" />19
<input type="checkbox" id="H120" runat="server" />20
<input type="checkbox" id="H121" runat="server" />21
<input type="checkbox" id="H122" runat="server" />22
<input type="checkbox" id="H123" runat="server" />23
<input type="checkbox" id="H124" runat="server" />24
</div>
<asp:Panel ID="PanelKiosco" runat="server" Visible="false"><asp:CheckBoxList ID="ChkOpcionesKiosco" runat="server" /></asp:Panel>
<br />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="false" />
<br />
<asp:Label ID="CDepto" runat="server" />
<br />
</form></body></html>
