<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.estado_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
<title>Cambiar Estado de Vales</title>
<script type="text/javascript">
function submitbuscar(boton) { var e = window.event; if (e && e.keyCode == 13) { e.returnValue = false; document.getElementById(boton).click(); } }
</script>
</head>
<body id="Cuerpo" runat="server">
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server"></cc1:msgBox>
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label id="Titulo" runat="server">Cambiar Estado de Vales</asp:Label>
<asp:TextBox id="CNumUsuario" runat="server" style="display:none"></asp:TextBox>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<asp:Panel id="PanelBusqueda" runat="server">
<asp:RadioButtonList id="RadioEstadoVale" runat="server">
<asp:ListItem Value="1" Selected="True">Transito a Recibido</asp:ListItem>
<asp:ListItem Value="2">Recibido a Transito</asp:ListItem>
<asp:ListItem Value="3">Impreso a Transito</asp:ListItem>
<asp:ListItem Value="4">Perdido</asp:ListItem>
<asp:ListItem Value="5">Encontrado</asp:ListItem>
</asp:RadioButtonList>
<asp:Panel id="PanelCodigoBarras" runat="server">
Codigo de Barras <asp:TextBox id="CCodigoBarras" runat="server" MaxLength="9"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="CCodigoBarras" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="CCodigoBarras" ValidationExpression="\d{9}" ErrorMessage="Codigo no valido"></asp:RegularExpressionValidator>
</asp:Panel>
<asp:Panel id="PanelTeclado" runat="server" Visible="False">
Producto <asp:DropDownList id="CProducto" runat="server" DataTextField="Descripcion" DataValueField="Producto"></asp:DropDownList>
Numero de Vale <asp:TextBox id="CNumVale" runat="server" MaxLength="7"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator3" runat="server" ControlToValidate="CNumVale" ErrorMessage="*"></asp:RequiredFieldValidator>
</asp:Panel>
Fecha <input type="text" id="CFecha" runat="server" />
<asp:RequiredFieldValidator id="VFechaCaducidad" runat="server" ControlToValidate="CFecha" ErrorMessage="*"></asp:RequiredFieldValidator>
Hora <asp:TextBox id="CHora" runat="server" MaxLength="4"></asp:TextBox>
<asp:RequiredFieldValidator id="VHoraDeEjecucion" runat="server" ControlToValidate="CHora" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="REHora" runat="server" ControlToValidate="CHora" Type="Integer" MinimumValue="0" MaximumValue="2359" ErrorMessage="Hora no valida (hhmm)"></asp:RangeValidator>
<asp:Button id="BtnBuscarPorTeclado" runat="server" Text="Aceptar"></asp:Button>
<asp:Button id="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
<asp:Button id="BtnBuscarPorTipo" runat="server" Text="Capturar Codigo Manualmente" CausesValidation="False"></asp:Button>
</asp:Panel>
<asp:Panel id="PanelInformacion" runat="server" Visible="False">
<table>
<tr><td>Vale</td><td><asp:Label id="LNumVale" runat="server"></asp:Label></td></tr>
<tr><td>Tipo de Vale</td><td><asp:Label id="LTipoVale" runat="server"></asp:Label></td></tr>
<tr><td>Estado</td><td><asp:Label id="LEstadoVale" runat="server"></asp:Label></td></tr>
<tr><td>Creado</td><td><asp:Label id="LFechaCreado" runat="server"></asp:Label></td></tr>
<tr><td>En Transito</td><td><asp:Label id="LFechaTransito" runat="server"></asp:Label></td></tr>
<tr><td>Recibido</td><td><asp:Label id="LFechaRecibido" runat="server"></asp:Label></td></tr>
<tr><td>Cancelado</td><td><asp:Label id="LFechaCancelado" runat="server"></asp:Label></td></tr>
<tr><td>Caducado</td><td><asp:Label id="LFechaCaducado" runat="server"></asp:Label></td></tr>
<tr><td>Factura</td><td><asp:Label id="LNumFactura" runat="server"></asp:Label></td></tr>
<tr><td>Empresa</td><td><asp:Label id="LRazonSocial" runat="server"></asp:Label></td></tr>
<tr><td>Monto Factura</td><td><asp:Label id="LMontoFactura" runat="server"></asp:Label></td></tr>
</table>
</asp:Panel>
<asp:Panel id="PanelError" runat="server" Visible="False"><asp:Label id="LError" runat="server" ForeColor="Red"></asp:Label></asp:Panel>
</form>
</body>
</html>
