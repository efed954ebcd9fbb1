<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="control_pos_carga2.ascx.vb" Inherits="privivan.controles_control_pos_carga2" %>
<asp:UpdatePanel runat="server" ID="UpdatePanel1" RenderMode="Inline" UpdateMode="Always">
<ContentTemplate>

<asp:Label ID="lblNow" runat="server" />
<asp:Button ID="btnFecha" runat="server" />
</ContentTemplate>
</asp:UpdatePanel>
