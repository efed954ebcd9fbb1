<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.entrada_salida_exhibidor2" %>
<html><head><title>Entradas y Salidas del Exhibidor</title></head>
<body>
<form id="forma" method="post" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Entradas y Salidas del Exhibidor</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:TextBox id="CNumUsuario" runat="server" Visible="False" /><asp:TextBox id="CNumExhibidorProductos" runat="server" Visible="False" /><asp:TextBox id="CNumEs" runat="server" Visible="False" />
<table>
<tr><td>Exhibidor</td><td><asp:Label id="LNumExhibidorProductos" runat="server" /> <asp:Label id="LDescripcion" runat="server" /></td></tr>
<tr><td>Estacion</td><td><asp:Label id="LNumEs" runat="server" /></td></tr>
<tr><td>Zona</td><td><asp:Label id="LZonaGasolinera" runat="server" /></td></tr>
<tr><td>Producto</td><td><asp:DropDownList id="CProducto" runat="server" AutoPostBack="True" /> <asp:Label id="LProducto" runat="server" /></td></tr>
<tr><td>Disponibles en Almacen</td><td><asp:Label id="LDisponiblesAlmacen" runat="server" /></td></tr>
<tr><td>Disponibles en Exhibidor</td><td><asp:Label id="LDisponiblesExhibidor" runat="server" /></td></tr>
<tr><td>Movimiento</td><td><asp:RadioButtonList id="RadioTipoMov" runat="server" AutoPostBack="True" RepeatDirection="Horizontal">
  <asp:ListItem Value="1" Selected="True">Entrada al Exhibidor</asp:ListItem>
  <asp:ListItem Value="2">Salida del Exhibidor</asp:ListItem>
</asp:RadioButtonList></td></tr>
<tr><td>Cantidad</td><td><asp:TextBox id="CCantidad" runat="server" />
<asp:RangeValidator id="VCantidad" runat="server" ControlToValidate="CCantidad" Type="Double" MinimumValue="0" MaximumValue="0" ErrorMessage="Cantidad fuera de rango" /></td></tr>
<tr><td>Descripcion</td><td><asp:TextBox id="CDescripcion" runat="server" MaxLength="100" /></td></tr>
</table>
<asp:Button id="BtnAceptar" runat="server" Text="Aceptar" /> <asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body></html>
