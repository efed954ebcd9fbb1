<%@ Page Language="VB" AutoEventWireup="false" Inherits="reportes_repvales_reportes_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Reportes de Vales</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        Reportes de Vales
        <asp:TextBox ID="CNumEs" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="LRazonSocialEs" runat="server"></asp:Label>
        <asp:RadioButtonList ID="TipoReporte" runat="server">
            <asp:ListItem Value="1" Selected="True">Inventario de Vales</asp:ListItem>
            <asp:ListItem Value="2">Vales Creados</asp:ListItem>
            <asp:ListItem Value="3">Vales en Transito</asp:ListItem>
            <asp:ListItem Value="4">Vales Recibidos</asp:ListItem>
            <asp:ListItem Value="5">Vales Cancelados</asp:ListItem>
        </asp:RadioButtonList>
        Fecha Inicial <input id="CFechaInicial" type="text" runat="server" />
        Fecha Final <input id="CFechaFinal" type="text" runat="server" />
        Hasta (inventario) <input id="CFechaHasta" type="text" runat="server" />
        Vale Inicial <asp:TextBox ID="CValeInicial" runat="server"></asp:TextBox>
        Vale Final <asp:TextBox ID="CValeFinal" runat="server"></asp:TextBox>
        Empresa Inicial <asp:TextBox ID="CEmpresaInicial" runat="server"></asp:TextBox>
        Empresa Final <asp:TextBox ID="CEmpresaFinal" runat="server"></asp:TextBox>
        Tipo de Vale <asp:DropDownList ID="CTipoVale" runat="server" DataTextField="Descripcion" DataValueField="Producto"></asp:DropDownList>
        <asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado"></asp:CheckBox>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
        <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar"></asp:Button>
    </form>
</body>
</html>
