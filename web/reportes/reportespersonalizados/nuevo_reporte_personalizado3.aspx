<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.nuevo_reporte_personalizado3" %>
<html>
<head>
    <title>Selvoto Flotillas - Nuevo Reporte Personalizado (Paso 3)</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        <asp:Label ID="Titulo" runat="server">Nuevo Reporte Personalizado (Paso 3)</asp:Label>
        <asp:TextBox ID="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CNumFormatoReporte" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="CDescripcion" runat="server"></asp:Label>
        <asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado" Checked="True"></asp:CheckBox>
        <asp:DataGrid ID="DatosColumnas" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="NumColumnaReporte" HeaderText="#"></asp:BoundColumn>
                <asp:BoundColumn DataField="Campo" HeaderText="Columna"></asp:BoundColumn>
                <asp:BoundColumn DataField="Sumarizada" Visible="False"></asp:BoundColumn>
                <asp:BoundColumn DataField="Ordenado" Visible="False"></asp:BoundColumn>
                <asp:TemplateColumn HeaderText="Sumarizada">
                    <ItemTemplate><asp:CheckBox ID="chkSumarizada" runat="server"></asp:CheckBox></ItemTemplate>
                </asp:TemplateColumn>
                <asp:TemplateColumn HeaderText="Ordenado">
                    <ItemTemplate><asp:CheckBox ID="chkOrdenado" runat="server"></asp:CheckBox></ItemTemplate>
                </asp:TemplateColumn>
            </Columns>
        </asp:DataGrid>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
    </form>
</body>
</html>
