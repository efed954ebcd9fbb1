<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.manejo_productos" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Manejo de Productos</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server" />
<form id="forma" method="post" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Manejo de Productos</asp:Label>
<asp:TextBox id="CProducto" runat="server" Visible="False" Columns="1" /><asp:TextBox id="CNumUsuario" runat="server" Visible="False" Columns="1" /><asp:TextBox id="CTipoAnt" runat="server" Visible="False" Columns="1" />
<table>
<tr><td>Datos Generales</td><td>Usuario: <asp:Label id="LUsuario" runat="server" CssClass="Labels" /></td></tr>
<tr><td>Codigo</td><td><asp:Label id="LCodigo" runat="server" Font-Bold="True" /><asp:TextBox id="CCodigo" runat="server" Visible="False" Columns="20" MaxLength="15" />
<asp:RequiredFieldValidator id="VCodigo" runat="server" ControlToValidate="CCodigo" ErrorMessage="*" />
<asp:RegularExpressionValidator id="RECodigo" runat="server" ControlToValidate="CCodigo" ValidationExpression="(\d*\w*)*" ErrorMessage="Error" /></td>
<td>Precio</td><td><asp:Label id="LPrecio" runat="server" Font-Bold="True" /><asp:TextBox id="CPrecio" runat="server" Visible="False" Columns="13" MaxLength="10" />
<asp:RequiredFieldValidator id="VPrecio" runat="server" ControlToValidate="CPrecio" ErrorMessage="*" />
<asp:RangeValidator id="REPrecio" runat="server" ControlToValidate="CPrecio" Type="Double" MinimumValue="-922337203685477.5807" MaximumValue="922337203685477.5807" ErrorMessage="560.99" /></td></tr>
<tr><td>Descripcion</td><td><asp:Label id="LDescripcion" runat="server" Font-Bold="True" /><asp:TextBox id="CDescripcion" runat="server" Visible="False" Columns="20" MaxLength="35" />
<asp:RequiredFieldValidator id="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:RegularExpressionValidator id="REDescripcion" runat="server" ControlToValidate="CDescripcion" ValidationExpression="([[a-zA-Z_.-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*" ErrorMessage="Error" /></td>
<td><asp:Label id="LPrecio2" runat="server">Precio Facturacion</asp:Label></td><td><asp:Label id="LPrecioFact" runat="server" Font-Bold="True" /><asp:TextBox id="CPrecioFact" runat="server" Visible="False" Columns="13" MaxLength="10" />
<asp:RequiredFieldValidator id="VPrecioFact" runat="server" ControlToValidate="CPrecioFact" ErrorMessage="*" />
<asp:RangeValidator id="REPrecioFact" runat="server" ControlToValidate="CPrecioFact" Type="Double" MinimumValue="-922337203685477.5807" MaximumValue="922337203685477.5807" ErrorMessage="560.99" /></td></tr>
<tr><td>Clave Pemex</td><td><asp:Label id="LClavePemex" runat="server" Font-Bold="True" /><asp:TextBox id="CClavePemex" runat="server" Visible="False" Columns="13" MaxLength="5" />
<asp:RequiredFieldValidator id="Requiredfieldvalidator1" runat="server" ControlToValidate="CClavePemex" ErrorMessage="*" />
<asp:RangeValidator id="Rangevalidator1" runat="server" ControlToValidate="CClavePemex" Type="Double" MinimumValue="-922337203685477.5807" MaximumValue="922337203685477.5807" ErrorMessage="560.99" /></td>
<td><asp:Label id="LIEPS2" runat="server">IEPS</asp:Label></td><td><asp:Label id="LIEPS" runat="server" Font-Bold="True" /><asp:TextBox id="CIEPS" runat="server" Visible="False" Columns="13" MaxLength="10" Enabled="False" />
<asp:RequiredFieldValidator id="Requiredfieldvalidator2" runat="server" ControlToValidate="CIEPS" ErrorMessage="*" />
<asp:RangeValidator id="Rangevalidator2" runat="server" ControlToValidate="CIEPS" Type="Double" MinimumValue="0" MaximumValue="922337203685477.5807" ErrorMessage="560.99" /></td></tr>
<tr><td>Imagen</td><td><asp:Label id="LImageName" runat="server" Font-Bold="True" /><asp:Panel id="PanelArchivo" runat="server" Visible="False"><input id="Archivo" type="file" runat="server" /></asp:Panel></td>
<td><asp:Label id="LIEPS3" runat="server">IEPS Fact</asp:Label></td><td><asp:Label id="LIEPSFact" runat="server" Font-Bold="True" /><asp:TextBox id="CIEPSFact" runat="server" Visible="False" Columns="13" MaxLength="10" />
<asp:RequiredFieldValidator id="Requiredfieldvalidator3" runat="server" ControlToValidate="CIEPSFact" ErrorMessage="*" />
<asp:RangeValidator id="Rangevalidator3" runat="server" ControlToValidate="CIEPSFact" Type="Double" MinimumValue="0" MaximumValue="922337203685477.5807" ErrorMessage="560.99" /></td></tr>
<tr><td colspan="2"><asp:RadioButtonList id="RadioAsignarDespachadores" runat="server" CssClass="Labels" Visible="False">
  <asp:ListItem Value="1" Selected="True">Sin Cambios en Asiganciones a Despachadores</asp:ListItem>
  <asp:ListItem Value="2">Asignar Producto a Todos los Despachadores</asp:ListItem>
  <asp:ListItem Value="3">Quitar Producto a Todos los Despachadores</asp:ListItem>
</asp:RadioButtonList></td>
<td>Unidad</td><td><asp:TextBox id="CUnidad" runat="server" Columns="13" MaxLength="10" />
<asp:RegularExpressionValidator id="REDescripcion0" runat="server" ControlToValidate="CUnidad" ValidationExpression="([[a-zA-Z_.-ñÑáéíóúÁÉÍÓÚ#0-9]*\d*\s*)*" ErrorMessage="Error" /></td></tr>
<tr><td colspan="2"><asp:CheckBox id="ChkModificarIEPS" runat="server" Visible="False" Text="Permitir Modifcar IEPS" AutoPostBack="True" OnCheckedChanged="ChkModificarIEPS_CheckedChanged1" /></td></tr>
<tr><td>Tipo Producto</td><td><asp:Label id="LTipo" runat="server" Font-Bold="True" /><asp:DropDownList id="CTipo" runat="server" Visible="False" AutoPostBack="True">
  <asp:ListItem Value="0" Selected="True">Productos</asp:ListItem>
  <asp:ListItem Value="1">Combustibles</asp:ListItem>
  <asp:ListItem Value="2">Vales</asp:ListItem>
  <asp:ListItem Value="3">Servicios</asp:ListItem>
</asp:DropDownList></td>
<td>Orden</td><td><asp:DropDownList id="COrden" runat="server">
  <asp:ListItem Value="1">1</asp:ListItem>
  <asp:ListItem Value="3">3</asp:ListItem>
  <asp:ListItem Value="5">5</asp:ListItem>
  <asp:ListItem Value="7">7</asp:ListItem>
</asp:DropDownList></td></tr>
<tr><td><asp:Label id="LManejoInventari" runat="server" Visible="False">Manejo Inventario</asp:Label></td>
<td><asp:Label id="LManejoInventario" runat="server" Font-Bold="True" /><asp:DropDownList id="CManejoInventario" runat="server" Visible="False">
  <asp:ListItem Value="1">Si</asp:ListItem>
  <asp:ListItem Value="0">No</asp:ListItem>
</asp:DropDownList></td>
<td><asp:Label id="LFormatoVale" runat="server" Visible="False">Formato Vale</asp:Label></td>
<td><asp:Label id="LFormatoVales" runat="server" Visible="False" Font-Bold="True" /><asp:DropDownList id="CFormatoVales" runat="server" Visible="False" DataValueField="NumFormatoVale" DataTextField="Descripcion" /></td></tr>
<tr><td colspan="4"><asp:Button id="BtnEliminar" runat="server" Text="Eliminar" CausesValidation="False" />
<asp:Button id="BtnModificar" runat="server" Text="Modificar" /> <asp:Button id="BtnGuardar" runat="server" Visible="False" Text="Guardar" /></td></tr>
</table>
</form>
</body></html>
