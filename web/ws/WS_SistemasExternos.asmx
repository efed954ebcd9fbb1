<%@ WebService Language="VB" Class="privivan.WS_SistemasExternos" %>
