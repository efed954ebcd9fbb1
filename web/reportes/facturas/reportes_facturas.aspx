<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reportes_facturas" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Reportes de Facturas</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        Reportes de Facturas
        <asp:TextBox ID="CNumEs" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="LRazonSocialEs" runat="server"></asp:Label>
        <asp:RadioButtonList ID="TipoReporte" runat="server">
            <asp:ListItem Value="1" Selected="True">Facturas Diarias</asp:ListItem>
            <asp:ListItem Value="2">Facturas Vencidas</asp:ListItem>
            <asp:ListItem Value="3">Clientes Principales</asp:ListItem>
            <asp:ListItem Value="4">Facturas por Producto</asp:ListItem>
            <asp:ListItem Value="5">Intervalo de Facturas</asp:ListItem>
            <asp:ListItem Value="6">Movimientos Facturados</asp:ListItem>
            <asp:ListItem Value="7">Facturas IEPS</asp:ListItem>
        </asp:RadioButtonList>
        Orden <asp:DropDownList ID="COrden" runat="server">
            <asp:ListItem Value="1">Fecha</asp:ListItem>
            <asp:ListItem Value="2">Factura</asp:ListItem>
            <asp:ListItem Value="3">Empresa</asp:ListItem>
            <asp:ListItem Value="4">RFC</asp:ListItem>
        </asp:DropDownList>
        Fecha Inicial <input id="CFechaInicial" type="text" runat="server" />
        Fecha Final <input id="CFechaFinal" type="text" runat="server" />
        <asp:CheckBoxList ID="TTFactura" runat="server" DataTextField="Descripcion" DataValueField="TipoFactura" RepeatDirection="Horizontal"></asp:CheckBoxList>
        <asp:CheckBox ID="ChkPagadas" runat="server" Text="Pagadas" Checked="True"></asp:CheckBox>
        <asp:CheckBox ID="ChkAdeudo" runat="server" Text="Con Adeudo" Checked="True"></asp:CheckBox>
        <asp:CheckBox ID="ChkCanceladas" runat="server" Text="Canceladas"></asp:CheckBox>
        <asp:CheckBox ID="ChkDetallado" runat="server" Text="Resumido"></asp:CheckBox>
        Empresa Inicial <asp:TextBox ID="CEmpresaInicial" runat="server"></asp:TextBox>
        Empresa Final <asp:TextBox ID="CEmpresaFinal" runat="server"></asp:TextBox>
        Factura Inicial <asp:TextBox ID="CFacturaInicial" runat="server">0</asp:TextBox>
        Factura Final <asp:TextBox ID="CFacturaFinal" runat="server">9999999</asp:TextBox>
        Serie <asp:DropDownList ID="CNumSerie" runat="server" DataTextField="Descripcion" DataValueField="NumSerie"></asp:DropDownList>
        Empresa <asp:DropDownList ID="CNumEmpresa" runat="server" DataTextField="RazonSocial" DataValueField="NumEmpresa"></asp:DropDownList>
        Tipo de Empresa <asp:DropDownList ID="CTipoEmpresa" runat="server">
            <asp:ListItem Value="2">CREDITO</asp:ListItem>
            <asp:ListItem Value="1">DEBITO</asp:ListItem>
            <asp:ListItem Value="0">CONTADO</asp:ListItem>
        </asp:DropDownList>
        Numero de Clientes <asp:TextBox ID="CConsumio" runat="server">10</asp:TextBox>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
        <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar"></asp:Button>
    </form>
</body>
</html>
