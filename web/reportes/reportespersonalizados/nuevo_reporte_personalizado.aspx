<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.nuevo_reporte_personalizado" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Nuevo Reporte Personalizado</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
Nuevo Reporte Personalizado
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumFormatoReporte" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
Descripcion <asp:TextBox ID="CDescripcion" runat="server" MaxLength="100" />
Tipo <asp:DropDownList ID="CTipoReporte" runat="server">
  <asp:ListItem Value="SQL">SQL</asp:ListItem>
  <asp:ListItem Value="TMovs">Movimientos</asp:ListItem>
  <asp:ListItem Value="TFacturas">Facturas</asp:ListItem>
</asp:DropDownList>
<asp:RadioButtonList ID="CRepGas" runat="server" RepeatDirection="Horizontal">
  <asp:ListItem Value="1" Selected="True">Gasolinera</asp:ListItem>
  <asp:ListItem Value="0">Empresa</asp:ListItem>
</asp:RadioButtonList>
Nivel <asp:DropDownList ID="CTipoOpcion" runat="server">
  <asp:ListItem Value="0">Todos</asp:ListItem>
  <asp:ListItem Value="1">Simplificados</asp:ListItem>
  <asp:ListItem Value="2">Completos</asp:ListItem>
</asp:DropDownList>
<asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado" Checked="True" />
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" />
</form>
</body>
</html>
