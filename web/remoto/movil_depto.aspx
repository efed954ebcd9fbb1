<%@ Page Language="vb" debug="true" AutoEventWireup="false" Codebehind="movil_depto.aspx.vb" Inherits="privivan.movil_depto"%>
<html>
	<head>
		<title>Sistema Selvoto REMOTO</title>
		<LINK href="/privivan/css/Estilo1.css" rel="stylesheet"></LINK>
		<script>
		function validar()
		{
			if (document.forma.CCodAccesoRemDepto.value == "")
			{
				alert("Debes Proporcionar el Codigo de Acceso Remoto Para el Departamento");
				return 0;
			}						
			window.returnValue = document.forma.CDepto.options[document.forma.CDepto.selectedIndex].value+"#"+document.forma.CCodAccesoRemDepto.value;
			window.close();
		}		
		</script>
	</head>
	<body>
		<form id="forma" name="forma" method="post" runat="server">
		<p width="100%" style="text-align:center">
		<table cellpadding="0" cellspacing="0">
		    <tr>
		        <td style="background-position:absolute;background-image:url('/privivan/design/PantallaLogeo1.gif');background-position:right;background-repeat:no-repeat">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td>
		        <td style="background-position:absolute;background-image:url('/privivan/design/PantallaLogeo2.gif');background-position:center;background-repeat:repeat">
		            <table height="270" align="center" >
				        <tr>
					        <td align="middle"><strong>SELVOTO</strong></td>
				        </tr>
				        <tr>
					        <td align="middle"><font><font size="2">Introduce Codigo para el Depto</font></font></td>
				        </tr>
				        <tr>
					        <td align="middle">&nbsp;</td>
				        </tr>
				        <tr>
					        <td><B><font color="#006600" size="2"> Departamento:</font></B></td>
				        </tr>
				        <tr>
					        <td>
						        <asp:DropDownList id="CDepto" runat="server"></asp:DropDownList></td>
				        </tr>
				        <tr>
					        <td><B><font color="#006600" size="2">Codigo:</font></B></td>
				        </tr>
				        <tr>
					        <td>
						        <asp:TextBox id="CCodAccesoRemDepto" runat="server" MaxLength="10" TextMode="Password" Columns="10" Width="170px" BorderWidth="2px" BorderStyle="Solid">1</asp:TextBox>
						        <asp:RequiredFieldValidator id="RequiredFieldValidator2" runat="server" ErrorMessage="*" ControlToValidate="CCodAccesoRemDepto"></asp:RequiredFieldValidator>
					        </td>
				        </tr>
				        <tr>
					        <td><strong><font color="#006600" size="2" face="Arial"><font face="Verdana"> </font></font>
						        </strong>
					        </td>
				        </tr>
				        <tr>
					        <td><strong><font color="#006600" size="2" face="Arial"> <input id="NumEs" type="hidden" name="NumEs" runat="server"></font></strong></td>
				        </tr>
				        <tr>
					        <td align="middle"><asp:ImageButton id="BtnAceptar" runat="server" ImageUrl="/covesR/design/AceptarLogin.gif"></asp:ImageButton>&nbsp;
						        <img src="/covesR/design/CancelarLogin.gif" onclick="location='/privivan/remoto/selvoto_remoto.aspx';"></td>
				        </tr>
				        <tr>
					        <td align="middle">&nbsp;</td>
				        </tr>
			        </table>
                </td>
		        <td style="background-position:absolute;background-image:url('/privivan/design/PantallaLogeo3.gif');background-position:left;background-repeat:no-repeat">&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td>
		    </tr>
		</table>	</p>		
		</form>
	</body>
</html>
