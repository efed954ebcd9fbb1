<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.ventas_manuales_centro" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnCADISA" Assembly="privivan.Web" %>
<html>
<head><title>Selvoto Flotillas - Finalizar Venta Manual de Centro</title></head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Finalizar Venta Manual de Centro" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocialEs" runat="server" />
<asp:Label ID="LSiglasEs" runat="server" />
<asp:Label ID="LRFCEs" runat="server" />
Codigo de Autorizacion: <asp:TextBox ID="CCodAut2" runat="server" />
<asp:RequiredFieldValidator ID="VCodAut2" runat="server" ControlToValidate="CCodAut2" ErrorMessage="*" />
<asp:Button ID="BtnPegarYFinalizar" runat="server" Text="Pegar y Finalizar" />
<cc2:BotonEnviar ID="BtnFinalizarVenta" runat="server" Text="Finalizar Venta" TextoEnviando="ESPERE..." />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
