<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.reporte_personalizado" %>
<html>
<head><title>Reporte Personalizado</title></head>
<body>
<form id="forma" method="post" runat="server">
<asp:Label ID="lblEjecutar" runat="server" />
<asp:Label ID="LRazonSocial" runat="server" /> <asp:Label ID="LSiglas" runat="server" /> <asp:Label ID="LRFC" runat="server" /><br />
<asp:Label ID="LDireccion" runat="server" /> <asp:Label ID="LCiudad" runat="server" /><br />
<asp:Label ID="LTelefono" runat="server" /> <asp:Label ID="LFax" runat="server" /><br />
<asp:Label ID="Titulo" runat="server" /><br />
<asp:LinkButton ID="LinkExcel" runat="server">Excel</asp:LinkButton> <asp:LinkButton ID="LinkTexto" runat="server">Texto</asp:LinkButton><br />
<asp:Label ID="LPeriodo" runat="server" /> <asp:Label ID="LFechaEmision" runat="server" /> <asp:Label ID="LBD" runat="server" /><br />
<asp:Panel ID="PanelEmpresa" runat="server" Visible="False">
<asp:Label ID="LRazonSocialEmpresa" runat="server" /> <asp:Label ID="LSiglasEmpresa" runat="server" /> <asp:Label ID="LRFCEmpresa" runat="server" />
</asp:Panel>
<asp:Label ID="Titulo1" runat="server" />
<asp:DataGrid ID="Datos" runat="server" AllowSorting="True" />
<asp:Label ID="LSQL1" runat="server" Visible="False" />
<asp:Label ID="Titulo2" runat="server">Totales</asp:Label>
<asp:DataGrid ID="Totales" runat="server" />
<asp:Label ID="LSQL2" runat="server" Visible="False" />
</form>
</body>
</html>
