<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reporte_especial" %>

<%@ Register Assembly="CrystalDecisions.Web"
    Namespace="CrystalDecisions.Web" TagPrefix="CR" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title></title>
</head>
<body>
    <form id="form1" runat="server">
    <div>
    <asp:Label ID="lblEjecutar" runat="server"></asp:Label>
    <CR:CrystalReportViewer ID="CrystalReportViewer1" runat="server" 
        ReportSourceID="CrystalReportSource1" Height="50px" 
            HasCrystalLogo="False" />
    <CR:CrystalReportSource ID="CrystalReportSource1" runat="server" 
            EnableViewState="False">
    </CR:CrystalReportSource>   
                <asp:Panel ID="pnlDescargaExcel" runat="server" Visible="False">
                    <table width="100%" style="text-align:center">
                        <tr>
                            <td>EL REPORTE YA FUE GENERADO</td>
                        </tr>
                        <tr>
                            <td>&nbsp;</td>
                        </tr>
                        <tr>
                            <td><asp:Button ID="btnDescargaArchivo" runat="server" 
                                    Text="DESCARGAR ARCHIVO AQUI" />
                                <asp:Label ID="lblArchivoTXT" runat="server" Visible="False"></asp:Label>
                                <asp:Label ID="lblArchivoTXT0" runat="server" Visible="False"></asp:Label></td>
                        </tr>
                    </table>
                </asp:Panel>
    </div>
    </form>
</body>
</html>
