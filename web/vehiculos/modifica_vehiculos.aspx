<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.modifica_vehiculos" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Vehiculos</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" />
<input id="BtnCambiarEmpresa" type="button" value="Cambiar Empresa" runat="server" /></td></tr>
</table>
<table>
<tr><td>Departamento</td><td><asp:DropDownList ID="CNumDepto" runat="server" DataTextField="Descripcion" DataValueField="NumDepto" /></td></tr>
<tr><td>Estado</td><td><asp:DropDownList ID="CEstadoOper" runat="server" DataTextField="Descripcion" DataValueField="EstadoOper" /></td></tr>
<tr><td>Carga Maxima por Venta</td><td><asp:TextBox ID="CCargaMax" runat="server" />
<asp:RangeValidator ID="RECargaMax" runat="server" ControlToValidate="CCargaMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Presupuesto por Periodo</td><td><asp:TextBox ID="CCargaMaxPeriodo" runat="server" />
<asp:RangeValidator ID="RECargaMaxPeriodo" runat="server" ControlToValidate="CCargaMaxPeriodo" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Presupuesto Disponible</td><td><asp:TextBox ID="CCreditoMax" runat="server" />
<asp:RangeValidator ID="RECreditoMax" runat="server" ControlToValidate="CCreditoMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
</table>
<asp:DataGrid ID="DatosVehiculo" runat="server" AutoGenerateColumns="False" Width="100%">
<Columns>
<asp:TemplateColumn><ItemTemplate><asp:CheckBox ID="ChkVehiculo" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumVehiculo" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="Placas" HeaderText="Placas"></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
<asp:BoundColumn DataField="Depto" HeaderText="Depto."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="CargaMax" HeaderText="Carga Max." DataFormatString="{0:N2}"></asp:BoundColumn>
<asp:BoundColumn DataField="CargaMaxPeriodo" HeaderText="Presupuesto" DataFormatString="{0:N2}"></asp:BoundColumn>
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible" DataFormatString="{0:N2}"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
</form>
</body>
</html>
