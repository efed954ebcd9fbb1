<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.Migrated_sql" %>
<html><head><title>SQL</title></head>
<body><form id="Form1" runat="server">
<asp:TextBox ID="CContrasena" runat="server" TextMode="Password" />
<asp:DataGrid ID="GInfo" runat="server" Visible="False" />
<asp:ImageButton ID="BtnVerificar" runat="server" AlternateText="Verificar" Visible="False" />
<asp:ImageButton ID="BtnPlay" runat="server" AlternateText="Ejecutar" Visible="False" />
<br /><asp:TextBox ID="CSQL" runat="server" TextMode="MultiLine" Columns="100" Rows="10" Visible="False" />
<br /><asp:Label ID="LErrores" runat="server" />
<asp:DataGrid ID="GResultados" runat="server" />
</form></body></html>
