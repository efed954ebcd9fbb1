<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reporte_empresa" %>

<%@ Register Assembly="CrystalDecisions.Web"
    Namespace="CrystalDecisions.Web" TagPrefix="CR" %>

<html>
<head>
    <title></title>
</head>
<body id="bodys" runat="server">
    <form id="forma" runat="server">
    <asp:Panel ID="ReporteCrystal" runat="server">
    <CR:CrystalReportViewer ID="CrystalReportViewer1" runat="server" 
        ReportSourceID="CrystalReportSource1" Height="50px" 
            HasCrystalLogo="False" />
    <CR:CrystalReportSource ID="CrystalReportSource1" runat="server" 
            EnableViewState="False">
    </CR:CrystalReportSource>
    </asp:Panel>
    <asp:Panel ID="ReporteASPX" runat="server" Visible="False">
        <table>
            <tr><td>Periodo</td><td><asp:Label ID="LPeriodo" runat="server"></asp:Label></td>
                <td>Fecha de Emision</td><td><asp:Label ID="LFechaEmision" runat="server"></asp:Label></td></tr>
            <tr><td>Razon Social</td><td><asp:Label ID="LRazonSocial" runat="server"></asp:Label></td>
                <td>Siglas</td><td><asp:Label ID="LSiglas" runat="server"></asp:Label></td></tr>
            <tr><td>RFC</td><td><asp:Label ID="LRFC" runat="server"></asp:Label></td>
                <td>Saldo Inicial</td><td><asp:Label ID="LSaldoIni" runat="server"></asp:Label></td></tr>
            <tr><td>Abonos</td><td><asp:Label ID="LTAbonos" runat="server"></asp:Label></td>
                <td>Consumos</td><td><asp:Label ID="LTConsumos" runat="server"></asp:Label></td></tr>
            <tr><td>Ventas</td><td><asp:Label ID="LTVentas" runat="server"></asp:Label></td>
                <td>Total Consumos</td><td><asp:Label ID="LTConsumosT" runat="server"></asp:Label></td></tr>
            <tr><td>Movimientos</td><td><asp:Label ID="LTMovimientos" runat="server"></asp:Label></td>
                <td>Saldo Final</td><td><asp:Label ID="LSaldoFin" runat="server"></asp:Label></td></tr>
        </table>
        <asp:DataGrid ID="DatosMovs" runat="server"></asp:DataGrid>
    </asp:Panel>
    </form>
</body>
</html>
