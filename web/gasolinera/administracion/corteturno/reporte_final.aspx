<%@ Page Language="VB" AutoEventWireup="false" debug="true" Inherits="privivan.gasolinera_administracion_corteturno_reporte_final" EnableSessionState="true"%>
<%@ Register Assembly="CrystalDecisions.Web" Namespace="CrystalDecisions.Web" TagPrefix="CR" %>
<%@ Import Namespace="CrystalDecisions.CrystalReports.Engine" %>
<%@ Import Namespace="CrystalDecisions.ReportSource" %>
<%@ Import Namespace="CrystalDecisions.Shared" %>
<%@ Import Namespace="CrystalDecisions.Web" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<%@ Import Namespace="System.IO" %>
<%@ Import Namespace="System.Drawing" %>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
  <head>
    <title>Reporte Corte Turno</title>
    <meta name="GENERATOR" content="Microsoft Visual Studio.NET 7.0">
    <meta name="CODE_LANGUAGE" content="Visual Basic 7.0">
    <meta name=vs_defaultClientScript content="JavaScript">
    <meta name=vs_targetSchema content="http://schemas.microsoft.com/intellisense/ie5">
  </head>
  <body>

    <form id="Form1" method="post" runat="server">
<CR:CrystalReportViewer id="CrystalReportViewer1" runat="server" AutoDataBind="True" 
        Height="50px" ReportSourceID="CrystalReportSource1"  
        Width="350px"></CR:CrystalReportViewer>
    <cr:crystalreportsource id="CrystalReportSource1" runat="server"></cr:crystalreportsource>
    </form>

  </body>
</html>
