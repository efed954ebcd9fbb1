<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reporte_remoto" %>
<%@ Register assembly="CrystalDecisions.Web, Version=10.5.3700.0, Culture=neutral, PublicKeyToken=692fbea5521e1304" namespace="CrystalDecisions.Web" tagprefix="CR" %>


<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<head>
		<script>
			function subm()
			{
				/*document.forma.action = "reporte_remoto.asp";
				document.forma.submit();*/
			}
		</script>
	</head>
	<body onload="subm()">
		<form id="forma" method="post" runat="server">
			<CR:CrystalReportViewer ID="CrystalReportViewer1" runat="server" 
            ReportSourceID="CrystalReportSource1" Height="50px" Width="350px" />
    <CR:CrystalReportSource ID="CrystalReportSource1" runat="server">
    </CR:CrystalReportSource>
		</form>
	</body>
</html>
