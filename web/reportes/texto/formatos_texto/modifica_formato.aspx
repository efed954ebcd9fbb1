<%@ Page Language="C#" AutoEventWireup="false" Inherits="privivan.modifica_formato" %>
<html>
<head>
    <title>Selvoto Flotillas - Formatos de Archivos de Texto</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        <asp:Label ID="Titulo" runat="server">Formato de Archivo de Texto</asp:Label>
        <asp:TextBox ID="CNumFormato" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        Nombre <asp:TextBox ID="CNombre" runat="server" MaxLength="100"></asp:TextBox>
        <asp:RequiredFieldValidator ID="VNombre" runat="server" ControlToValidate="CNombre" ErrorMessage="*"></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator ID="RENombre" runat="server" ControlToValidate="CNombre" ValidationExpression="[^'&quot;]*" ErrorMessage="*"></asp:RegularExpressionValidator>
        Columnas <select id="Columnas" name="Columnas" multiple="true" size="10" runat="server"></select>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
    </form>
</body>
</html>
