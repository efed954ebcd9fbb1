<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.modifica_vehiculo" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Vehiculos</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="VarDiasAutorizadosSemanal" type="hidden" runat="server" />
<input id="VarDiasAutorizadosMensual" type="hidden" runat="server" />
<input id="VarHorasAutorizadas" type="hidden" runat="server" />
<input id="CIdentificadorAnt" type="hidden" runat="server" />
<asp:TextBox ID="CNumVehiculo" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" /></td></tr>
</table>
<table>
<tr><td>Identificador</td><td><asp:TextBox ID="CIdentificador" runat="server" MaxLength="16" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" CausesValidation="False" />
<asp:RequiredFieldValidator ID="VIdentificador" runat="server" ControlToValidate="CIdentificador" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REIdentificador" runat="server" ControlToValidate="CIdentificador" ValidationExpression="[0-9A-Fa-f]{16}" ErrorMessage="*" /></td></tr>
<tr><td>Descripcion</td><td><asp:TextBox ID="CDescripcion" runat="server" MaxLength="100" />
<asp:RequiredFieldValidator ID="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" /></td></tr>
<tr><td>Placas</td><td><asp:TextBox ID="CPlacas" runat="server" MaxLength="20" /></td></tr>
<tr><td>Departamento</td><td><asp:DropDownList ID="CNumDepto" runat="server" /></td></tr>
<tr><td>Estado</td><td><asp:DropDownList ID="CEstadoOper" runat="server" /></td></tr>
<tr><td>Carga Maxima por Venta</td><td><asp:TextBox ID="CCargaMax" runat="server" />
<asp:RangeValidator ID="RECargaMax" runat="server" ControlToValidate="CCargaMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Presupuesto por Periodo</td><td><asp:TextBox ID="CCargaMaxPeriodo" runat="server" /> <asp:DropDownList ID="CTipoPeriodo" runat="server" />
<asp:RangeValidator ID="RECargaMaxPeriodo" runat="server" ControlToValidate="CCargaMaxPeriodo" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Presupuesto Disponible</td><td><asp:TextBox ID="CCreditoMax" runat="server" /> <asp:DropDownList ID="CUnidadDeSaldo" runat="server" />
<asp:RangeValidator ID="RECreditoMax" runat="server" ControlToValidate="CCreditoMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Tipo de Saldo</td><td><asp:DropDownList ID="CTipoSaldo" runat="server" /></td></tr>
<tr><td>Secuencia de Despacho</td><td><asp:DropDownList ID="CSecDespacho" runat="server" /></td></tr>
<tr><td>Fecha de Caducidad</td><td><asp:TextBox ID="CFechaCaducidad" runat="server" />
<asp:CompareValidator ID="REFechaCaducidad" runat="server" ControlToValidate="CFechaCaducidad" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" /></td></tr>
<tr><td>Productos Autorizados</td><td><asp:CheckBoxList ID="ProductosAut" runat="server" RepeatDirection="Horizontal" /></td></tr>
</table>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<input id="BtnCancelar" type="button" value="Cancelar" runat="server" />
</form>
</body>
</html>
