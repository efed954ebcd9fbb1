<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.consultar_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
<title>Consultar Vales</title>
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
<asp:Label id="Titulo" runat="server">Consultar Vales</asp:Label>
<asp:TextBox id="CNumUsuario" runat="server" style="display:none"></asp:TextBox>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<asp:Panel id="PanelBusqueda" runat="server">
<asp:Panel id="PanelCodigoBarras" runat="server">
Codigo de Barras <asp:TextBox id="CCodigoBarras" runat="server" MaxLength="9"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="CCodigoBarras" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="CCodigoBarras" ValidationExpression="\d{9}" ErrorMessage="Codigo no valido"></asp:RegularExpressionValidator>
<asp:Button id="BtnBuscarPorCodigo" runat="server" Text="Buscar"></asp:Button>
<asp:Button id="BtnCancel" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
</asp:Panel>
<asp:Panel id="PanelTeclado" runat="server" Visible="False">
Producto <asp:DropDownList id="CProducto" runat="server" DataTextField="Descripcion" DataValueField="Producto"></asp:DropDownList>
Numero de Vale <asp:TextBox id="CNumVale" runat="server" MaxLength="7"></asp:TextBox>
<asp:RequiredFieldValidator id="Requiredfieldvalidator3" runat="server" ControlToValidate="CNumVale" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:Button id="BtnBuscarPorTeclado" runat="server" Text="Buscar"></asp:Button>
<asp:Button id="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
</asp:Panel>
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
