<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.abono_cargo_despachador" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc1" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<html><head><title>Cargo o Abono a Despachador</title></head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Cargo o Abono a Despachador" /><br />
<asp:TextBox ID="CNumDespachador" runat="server" style="display:none" />
<asp:TextBox ID="CNumUsuario" runat="server" style="display:none" />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Nombre <asp:Label ID="CNombre" runat="server" /><br />
Nombre Corto <asp:Label ID="CSobreNombre" runat="server" /><br />
Saldo <asp:Label ID="CSaldo" runat="server" /><br />
Credito Maximo <asp:Label ID="CCreditoMax" runat="server" /><br />
Monto <asp:TextBox ID="CMonto" runat="server" />
<asp:RequiredFieldValidator ID="VMonto" runat="server" ControlToValidate="CMonto" ErrorMessage="*" />
<asp:RangeValidator ID="REMonto" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0.01" MaximumValue="999999999" ErrorMessage="*" /><br />
Descripcion <asp:TextBox ID="CDescripcion" runat="server" MaxLength="100" />
<asp:RequiredFieldValidator ID="VDescripcion" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REDescripcion" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']{1,100}" ErrorMessage="*" /><br />
<asp:RadioButtonList ID="TipoMovimiento" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="True">Abono</asp:ListItem>
<asp:ListItem Value="2">Cargo</asp:ListItem>
</asp:RadioButtonList>
<asp:CheckBox ID="chkImprimir" runat="server" Text="Imprimir Comprobante" /><br />
<asp:CheckBox ID="ChkAjuste" runat="server" Text="Ajuste al Ultimo Corte de Turno" /><br />
<cc1:BotonEnviar ID="BtnAceptar" runat="server" Text="Aceptar" TextoEnviando="Enviando..." />
</form></body></html>
