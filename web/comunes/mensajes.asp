<%@ Page Language="VB" AutoEventWireup="true" %>
<%-- Ventana de mensajes: la abren las páginas con mensaje1 … mensaje4 en la liga (Session mensaje1 … mensaje4). --%>
<html><head><title>Mensaje</title></head>
<body>
<%For Each Mensaje As String In New String() {Request("mensaje1"), Request("mensaje2"), Request("mensaje3"), Request("mensaje4")}%>
<p><%=Server.HtmlEncode(Mensaje)%></p>
<%Next%>
<input type="button" value="Aceptar" onclick="window.close();" />
</body></html>
