<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_formatos_texto" %>
<html>
<head>
    <title>Selvoto Flotillas - Formatos de Archivos de Texto</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        Formatos de Archivos de Texto
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:DataGrid ID="DatosFormatos" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="NumFormato" HeaderText="No."></asp:BoundColumn>
                <asp:HyperLinkColumn DataTextField="Nombre" HeaderText="Nombre" DataNavigateUrlField="NumFormato" DataNavigateUrlFormatString="/privivan/reportes/texto/formatos_texto/modifica_formato.aspx?NumFormato={0}"></asp:HyperLinkColumn>
            </Columns>
        </asp:DataGrid>
        <a href="/privivan/reportes/texto/formatos_texto/modifica_formato.aspx">Nuevo</a>
    </form>
</body>
</html>
