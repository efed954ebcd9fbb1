<%@ WebService Language="VB" Class="privivan.WS_ReportesPersonalizados" %>
