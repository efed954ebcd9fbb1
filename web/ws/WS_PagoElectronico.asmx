<%@ WebService Language="VB" Class="privivan.WS_PagoElectronico" %>
