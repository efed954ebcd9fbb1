<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reportes_listar_empresas" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Reportes de Empresa</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        Reportes de Empresa
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        Buscar: <asp:TextBox ID="CBusqueda" runat="server"></asp:TextBox>
        <asp:Button ID="BtnBuscar" runat="server" Text="Buscar"></asp:Button>
        <asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
            <Columns>
                <asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
                <asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
                <asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
                <asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
                <asp:ButtonColumn Text="Reportes" CommandName="Reportes"></asp:ButtonColumn>
            </Columns>
            <PagerStyle Mode="NumericPages"></PagerStyle>
        </asp:DataGrid>
    </form>
</body>
</html>
