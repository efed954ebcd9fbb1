<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.subirarchivo2" %>
<html><head><title>Subir Archivo</title></head>
<body><form id="forma" runat="server" enctype="multipart/form-data">
<input id="idenvalidar" type="hidden" runat="server" />
<asp:Label ID="Titulo" runat="server">Subir Archivo</asp:Label> <asp:Label ID="LUsuario" runat="server" />
<asp:Panel ID="PanelCargar" runat="server">
<input id="Archivo" type="file" runat="server" />
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" /> <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" />
</asp:Panel>
<asp:Label ID="Label1" runat="server" />
<asp:Panel ID="PanelCargado" runat="server" Visible="False">
<asp:Button ID="Button1" runat="server" Text="Subir otro Archivo" />
</asp:Panel>
</form></body></html>
