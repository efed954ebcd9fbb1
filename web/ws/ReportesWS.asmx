<%@ WebService Language="VB" Class="privivan.ReportesWS" %>
