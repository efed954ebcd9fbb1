<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reportes_empresa" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Reportes de Empresa</title>
<script type="text/javascript">
// Los departamentos pasan de la lista disponible a la del reporte con doble clic; al enviar la forma se seleccionan
// todos los del reporte, que el servidor lee en Request("DeptosAut").
function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }
function subm() { var s = document.getElementById("DeptosAut"); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }
</script>
</head>
<body>
    <form id="forma" method="post" runat="server" onsubmit="subm();">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        Reportes de Empresa
        <asp:TextBox ID="CNumEs" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CNumEmpresa" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CTipoMov" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="LSiglas" runat="server"></asp:Label>
        <asp:Label ID="LRazonSocial" runat="server"></asp:Label>
        <asp:RadioButtonList ID="TipoReporte" runat="server">
            <asp:ListItem Value="0" Selected="True">Estado de Cuenta</asp:ListItem>
            <asp:ListItem Value="14">Estado de Cuenta Flotilla</asp:ListItem>
            <asp:ListItem Value="1">Movimientos</asp:ListItem>
            <asp:ListItem Value="2">Movimientos por Consumo</asp:ListItem>
            <asp:ListItem Value="3">Movimientos por Vehiculo</asp:ListItem>
            <asp:ListItem Value="4">Movimientos por Departamento</asp:ListItem>
            <asp:ListItem Value="5">Cargos</asp:ListItem>
            <asp:ListItem Value="6">Ventas por Consumo</asp:ListItem>
            <asp:ListItem Value="7">Ventas por Vehiculo</asp:ListItem>
            <asp:ListItem Value="8">Facturas</asp:ListItem>
            <asp:ListItem Value="11">Rendimiento por Vehiculo</asp:ListItem>
            <asp:ListItem Value="13">Movimientos para Excel</asp:ListItem>
            <asp:ListItem Value="17">Bitacora</asp:ListItem>
        </asp:RadioButtonList>
        Fecha Inicial <input id="CFechaInicial" type="text" runat="server" />
        <asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4">0000</asp:TextBox>
        Fecha Final <input id="CFechaFinal" type="text" runat="server" />
        <asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4">2359</asp:TextBox>
        Agrupado <asp:DropDownList ID="CAgrupado" runat="server">
            <asp:ListItem Value="1">Conductor</asp:ListItem>
            <asp:ListItem Value="2">Vehiculo</asp:ListItem>
            <asp:ListItem Value="3">Departamento</asp:ListItem>
        </asp:DropDownList>
        Departamentos <select id="DeptosDisp" runat="server" multiple="true" size="5" ondblclick="mover('DeptosDisp','DeptosAut');"></select>
        <select id="DeptosAut" name="DeptosAut" multiple="multiple" size="5" ondblclick="mover('DeptosAut','DeptosDisp');"></select>
        <asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado" Checked="True"></asp:CheckBox>
        <asp:CheckBox ID="ChkEnGrafico" runat="server" Text="En Grafico"></asp:CheckBox>
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
        <asp:Button ID="BtnRegresar" runat="server" Text="Regresar"></asp:Button>
    </form>
</body>
</html>
