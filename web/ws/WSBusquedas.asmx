<%@ WebService Language="VB" Class="privivan.WSBusquedas" %>
