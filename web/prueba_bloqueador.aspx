<%@ Page language="vb" AutoEventWireup="false" enableSessionState="True" Inherits="privivan.prueba_bloqueador" %>
<html>
	<head>
		<title>Prueba_Bloqueador</title>
	</head>
	<body TOPMARGIN="0" LEFTMARGIN="0" background="/privivan/design/texture_2009.gif">
		<FORM id="Form1" method="post" runat="server">
			<table cellpadding="0" cellspacing="0">
				<tr>
					<td><img src="/privivan/design/ok.gif"></td>
				</tr>
				<tr>
					<td align="middle"><font face="Verdana" size="2"><strong>ELEMENTOS EMERGENTES<br />
								PROBADOS SATISFACTORIAMENTE</strong> </font>
					</td>
				</tr>
			</table>
		</FORM>
	</body>
</html>
