<%@ Page Language="VB" AutoEventWireup="false" Inherits="reportes_listados_listados" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Listados</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        Listados
        <asp:TextBox ID="CNumEs" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="LRazonSocialEs" runat="server"></asp:Label>
        <asp:RadioButtonList ID="TipoReporte" runat="server">
            <asp:ListItem Value="0" Selected="True">Empresas</asp:ListItem>
            <asp:ListItem Value="1">Departamentos</asp:ListItem>
            <asp:ListItem Value="2">Usuarios</asp:ListItem>
            <asp:ListItem Value="3">Despachadores</asp:ListItem>
            <asp:ListItem Value="4">Conductores</asp:ListItem>
            <asp:ListItem Value="5">Vehiculos</asp:ListItem>
            <asp:ListItem Value="6">Conductores de la Empresa</asp:ListItem>
            <asp:ListItem Value="7">Vehiculos de la Empresa</asp:ListItem>
            <asp:ListItem Value="8">Identificadores</asp:ListItem>
            <asp:ListItem Value="9">Posiciones de Carga</asp:ListItem>
        </asp:RadioButtonList>
        Tipo de Empresa <asp:CheckBoxList ID="TipoEmpresa" runat="server" DataTextField="Descripcion" DataValueField="TipoEmpresa" RepeatDirection="Horizontal"></asp:CheckBoxList>
        <asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado"></asp:CheckBox>
        Empresa <asp:DropDownList ID="CNumEmpresa" runat="server" DataTextField="RazonSocial" DataValueField="NumEmpresa"></asp:DropDownList>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
        <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar"></asp:Button>
    </form>
</body>
</html>
