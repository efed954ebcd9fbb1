<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reportes_gasolinera" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Reportes de Gasolinera</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        Reportes de Gasolinera
        <asp:TextBox ID="CNumEs" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="LRazonSocialEs" runat="server"></asp:Label>
        <asp:RadioButtonList ID="TipoReporte" runat="server">
            <asp:ListItem Value="1">Resumen por Estacion</asp:ListItem>
            <asp:ListItem Value="2">Movimientos Diarios</asp:ListItem>
            <asp:ListItem Value="3">Movimientos por Usuario</asp:ListItem>
            <asp:ListItem Value="4">Ventas por Despachador</asp:ListItem>
            <asp:ListItem Value="24">Ventas Global de Despachadores</asp:ListItem>
            <asp:ListItem Value="8">Ventas por Producto</asp:ListItem>
            <asp:ListItem Value="9">Ventas por Posicion</asp:ListItem>
            <asp:ListItem Value="10">Reporte General de Ventas</asp:ListItem>
            <asp:ListItem Value="25">Ventas por Tipo de Venta</asp:ListItem>
            <asp:ListItem Value="11">Ventas por Despachador y Posicion</asp:ListItem>
            <asp:ListItem Value="17">Totalizador Automatico</asp:ListItem>
            <asp:ListItem Value="18">Totalizador Vales</asp:ListItem>
            <asp:ListItem Value="20">Cortes de Turno</asp:ListItem>
            <asp:ListItem Value="27">Tickets Reimpresos</asp:ListItem>
            <asp:ListItem Value="28">Venta de Exhibidores</asp:ListItem>
            <asp:ListItem Value="30">Mermas</asp:ListItem>
        </asp:RadioButtonList>
        Fecha Inicial <input id="CFechaInicial" type="text" runat="server" />
        <asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4">0000</asp:TextBox>
        Fecha Final <input id="CFechaFinal" type="text" runat="server" />
        <asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4">2359</asp:TextBox>
        Hasta <input id="CFechaHasta" type="text" runat="server" />
        Empresa Inicial <asp:TextBox ID="CEmpresaInicial" runat="server"></asp:TextBox>
        Empresa Final <asp:TextBox ID="CEmpresaFinal" runat="server"></asp:TextBox>
        Tipo de Empresa <asp:CheckBoxList ID="TipoEmpresa" runat="server" DataTextField="Descripcion" DataValueField="TipoEmpresa" RepeatDirection="Horizontal"></asp:CheckBoxList>
        <asp:CheckBoxList ID="CargosYAbonos" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="0" Selected="True">Abonos</asp:ListItem>
            <asp:ListItem Value="1" Selected="True">Cargos</asp:ListItem>
        </asp:CheckBoxList>
        Posiciones de Carga <asp:ListBox ID="PosCarga" runat="server" SelectionMode="Multiple" DataTextField="Descripcion" DataValueField="NumPosCarga"></asp:ListBox>
        Exhibidores <asp:ListBox ID="Exhibidores" runat="server" SelectionMode="Multiple" DataTextField="Descripcion" DataValueField="NumExhibidorProductos"></asp:ListBox>
        Despachador <asp:DropDownList ID="CNumDespachador" runat="server" DataTextField="SobreNombre" DataValueField="NumDesp"></asp:DropDownList>
        Resumen <asp:DropDownList ID="CResumen" runat="server">
            <asp:ListItem Value="1">Inicial</asp:ListItem>
            <asp:ListItem Value="2">Contado</asp:ListItem>
            <asp:ListItem Value="3">Operacion</asp:ListItem>
        </asp:DropDownList>
        <asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado" Checked="True"></asp:CheckBox>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
        <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar"></asp:Button>
    </form>
</body>
</html>
