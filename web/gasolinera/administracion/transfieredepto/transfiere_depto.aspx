<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.transfiere_depto" %>
<html>
<head>
<title>Transferir Departamento</title>
</head>
<body>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CProducto" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center" colspan="2"><asp:Label ID="Titulo" runat="server" Text="Transferir Departamento a otra Empresa" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Empresa Origen:</td><td colspan="2"><asp:DropDownList ID="EmpresaOrigen" runat="server" AutoPostBack="True" />
<asp:RequiredFieldValidator ID="VEmpresaOrigen" runat="server" ControlToValidate="EmpresaOrigen" ErrorMessage="Elija la Empresa Origen" /></td></tr>
<tr><td>Departamento:</td><td colspan="2"><asp:DropDownList ID="DeptoOrigen" runat="server" AutoPostBack="True" />
<asp:RequiredFieldValidator ID="VDeptoOrigen" runat="server" ControlToValidate="DeptoOrigen" ErrorMessage="Elija el Departamento" /></td></tr>
<tr><td colspan="3">
<asp:DataGrid ID="DatosConductores" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" Width="100%">
<Columns>
<asp:BoundColumn DataField="Nombre" HeaderText="Conductor"></asp:BoundColumn>
<asp:BoundColumn DataField="SobreNombre" HeaderText="Sobrenombre"></asp:BoundColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
<asp:DataGrid ID="DatosVehiculos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" Width="100%">
<Columns>
<asp:BoundColumn DataField="Descripcion" HeaderText="Vehiculo"></asp:BoundColumn>
<asp:BoundColumn DataField="Placas" HeaderText="Placas"></asp:BoundColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</td></tr>
<tr><td>Empresa Destino:</td><td colspan="2"><asp:DropDownList ID="EmpresaDestino" runat="server" />
<asp:RequiredFieldValidator ID="VEmpresaDestino" runat="server" ControlToValidate="EmpresaDestino" ErrorMessage="Elija la Empresa Destino" /></td></tr>
<tr><td colspan="3" align="center"><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" /></td></tr>
</table>
</form>
</body>
</html>
