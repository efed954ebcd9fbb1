<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.Reporte_Rapido_Remoto" %>
<html>
<head>
<title>Estado de Cuenta</title>
<LINK href="/privivan/css/Estilo1.css" rel="stylesheet"></LINK>
</head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<table class="TablaPrincipal" align="center">
<tr><td align="middle" colspan="4"><asp:Label ID="Titulo" runat="server">Estado de Cuenta</asp:Label></td></tr>
<tr><td>Periodo</td><td><asp:Label ID="LPeriodo" runat="server"></asp:Label></td><td>Fecha de Emision</td><td><asp:Label ID="LFechaEmision" runat="server"></asp:Label></td></tr>
<tr><td>Razon Social</td><td><asp:Label ID="LRazonSocial" runat="server"></asp:Label></td><td>Siglas</td><td><asp:Label ID="LSiglas" runat="server"></asp:Label></td></tr>
<tr><td>RFC</td><td colspan="3"><asp:Label ID="LRFC" runat="server"></asp:Label></td></tr>
<tr><td>Saldo Inicial</td><td><asp:Label ID="LSaldoInicial" runat="server"></asp:Label></td><td>Cargos</td><td><asp:Label ID="LCargos" runat="server"></asp:Label></td></tr>
<tr><td>Abonos</td><td><asp:Label ID="LAbonos" runat="server"></asp:Label></td><td>Ventas</td><td><asp:Label ID="LVentas" runat="server"></asp:Label></td></tr>
<tr><td>Movimientos</td><td><asp:Label ID="LMovimientos" runat="server"></asp:Label></td><td>Consumos</td><td><asp:Label ID="LConsumos" runat="server"></asp:Label></td></tr>
<tr><td>Saldo Final</td><td colspan="3"><asp:Label ID="LSaldoFinal" runat="server"></asp:Label></td></tr>
<tr><td colspan="4"><asp:DataGrid ID="DatosMovimientos" runat="server" Width="100%"></asp:DataGrid></td></tr>
</table>
</form>
</body>
</html>
