<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.marcar_desmarcar" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Marcar Movimientos Facturados</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumSerie" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center" colspan="2"><asp:Label ID="Titulo" runat="server" Text="Marcar Movimientos Facturados" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Empresa:</td><td colspan="2"><asp:Label ID="LRazonSocial" runat="server" /> (<asp:Label ID="LSiglas" runat="server" />) <asp:Label ID="LRFC" runat="server" /></td></tr>
<tr><td>Direccion:</td><td colspan="2"><asp:Label ID="LDireccion" runat="server" /></td></tr>
<tr><td>Fecha Inicial:</td><td colspan="2"><asp:TextBox ID="CFechaInicial" runat="server" Columns="10" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="dd/mm/aaaa" Type="Date" Operator="DataTypeCheck" />
<asp:TextBox ID="CHoraInicial" runat="server" Columns="4" MaxLength="4" />
<asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="hhmm" ValidationExpression="\d{4}" /></td></tr>
<tr><td>Fecha Final:</td><td colspan="2"><asp:TextBox ID="CFechaFinal" runat="server" Columns="10" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="dd/mm/aaaa" Type="Date" Operator="DataTypeCheck" />
<asp:TextBox ID="CHoraFinal" runat="server" Columns="4" MaxLength="4" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="hhmm" ValidationExpression="\d{4}" />
<asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="CFechaFinal" ControlToCompare="CFechaInicial" ErrorMessage="La fecha final es menor que la inicial" Type="Date" Operator="GreaterThanEqual" /></td></tr>
<tr><td colspan="3"><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelar" runat="server" Text="Regresar" CausesValidation="False" /></td></tr>
<tr><td colspan="3">Marcar facturado todo lo anterior a la
<asp:RadioButtonList ID="RadioFecha" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
<asp:ListItem Value="1" Selected="True">Fecha Inicial</asp:ListItem>
<asp:ListItem Value="2">Fecha Final</asp:ListItem>
</asp:RadioButtonList>
<asp:Button ID="BtnMarcarPorFechas" runat="server" Text="Marcar por Fechas" /></td></tr>
</table>
<asp:Panel ID="PanelFactura" runat="server">
<asp:DataGrid ID="Movs" runat="server" AutoGenerateColumns="False" Width="100%">
<Columns>
<asp:TemplateColumn HeaderText="Facturado"><ItemTemplate><asp:CheckBox ID="chk" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumMov" HeaderText="Folio"></asp:BoundColumn>
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha"></asp:BoundColumn>
<asp:BoundColumn DataField="FechaFact" HeaderText="Fecha Fact."></asp:BoundColumn>
<asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:c}"></asp:BoundColumn>
<asp:BoundColumn DataField="NumFactura" HeaderText="Factura"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoMov" HeaderText="Tipo"></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
<asp:Button ID="BtnMarcar" runat="server" Text="Marcar" Visible="False" />
</asp:Panel>
</form>
</body>
</html>
