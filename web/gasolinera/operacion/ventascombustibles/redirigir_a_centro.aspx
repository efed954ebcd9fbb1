<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.redirigir_a_centro"%><%@ Reference Page="~/comunes/sql.aspx" %><!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<html>
	<body onload="document.formentrada.submit();">
	<Form name=formentrada method=post action="<%:Session("al")%>">
			<input id="ad" type="hidden" value="<%:Session("ad")%>" name="ad"> <input id="al" type="hidden" value="<%:Session("al")%>" name="al">
			<input id="na" type="hidden" value="<%:Session("na")%>" name="na"><input id="Bandera" type="hidden" value="1" name="Bandera">
			<input id="re" type="hidden" value="<%:Session("re")%>" name="re"><input id="ur" type="hidden" value="<%:Session("ur")%>" name="ur">
	</Form>
	</body>
</html>
