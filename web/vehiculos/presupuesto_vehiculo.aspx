<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.presupuesto_vehiculo" %>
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
<asp:TextBox ID="CNumVehiculo" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" /></td></tr>
</table>
<table>
<tr><td>Identificador</td><td><asp:Label ID="LIdentificador" runat="server" /></td></tr>
<tr><td>Descripcion</td><td><asp:Label ID="LDescripcion" runat="server" /></td></tr>
<tr><td>Placas</td><td><asp:Label ID="LPlacas" runat="server" /></td></tr>
<tr><td>Departamento</td><td><asp:Label ID="LDepto" runat="server" /></td></tr>
<tr><td>Tipo de Saldo</td><td><asp:Label ID="LTipoSaldo" runat="server" /></td></tr>
<tr><td>Presupuesto Disponible</td><td><asp:Label ID="LCreditoMax" runat="server" /></td></tr>
<tr><td>Nuevo Presupuesto Disponible</td><td><asp:TextBox ID="CPresupuestoManual" runat="server" /> <asp:DropDownList ID="CUnidadDeSaldo" runat="server" />
<asp:RequiredFieldValidator ID="VCreditoMax" runat="server" ControlToValidate="CPresupuestoManual" ErrorMessage="*" />
<asp:RangeValidator ID="RECreditoMax" runat="server" ControlToValidate="CPresupuestoManual" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td colspan="2"><asp:CheckBox ID="ChkImprimir" runat="server" Text="Imprimir Comprobante" /></td></tr>
</table>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<input id="BtnCancelar" type="button" value="Cancelar" runat="server" />
</form>
</body>
</html>
