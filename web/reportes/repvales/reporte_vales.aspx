<%@ Page Language="VB" AutoEventWireup="false" Inherits="reportes_repvales_reporte_vales" %>

<%@ Import Namespace="CrystalDecisions.CrystalReports.Engine"%>
<%@ Register Assembly="CrystalDecisions.Web, Version=10.5.3700.0, Culture=neutral, PublicKeyToken=692fbea5521e1304"
    Namespace="CrystalDecisions.Web" TagPrefix="CR" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Página sin título</title>
</head>
<body>
    <form id="form1" runat="server">
    <CR:CrystalReportViewer ID="CrystalReportViewer1" runat="server" 
        ReportSourceID="CrystalReportSource1" 
        Height="50px" HasCrystalLogo="False" />
    <CR:CrystalReportSource ID="CrystalReportSource1" runat="server" 
        EnableViewState="False">
    </CR:CrystalReportSource>
    </form>
</body>
</html>
