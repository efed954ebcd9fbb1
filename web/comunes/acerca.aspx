<html>
	<HEAD>
		<title>Acerca de</title>
	</HEAD>
	<body background="/privivan/design/texture_2009.gif" onload="document.mensajito.aceptar.focus();">
		<form name="mensajito" ID="Form1">
			<table align="center" border="1" cellpadding="0" cellspacing="0" width="100%" ID="Table1">
				<tr>
					<td>
						<table align="center" border="0" width="100%" ID="Table2">
							<tr>
								<td colspan="3"></td>
							</tr>
							<tr>
								<td height="35" colspan="3" align="middle"><b><font color="#0033cc" face="Verdana" size="2">Sistema Selvoto<br />                                    
											2010 - 140723<br />
                                            Modulo Flotillas
								                                              </font></b><br /><br />
                                    <table border="1" style="font-family:Verdana;font-size:12px;border-width:1px;border-spacing:0px">
                                        <tr>
                                            <td colspan="3" style="text-align:center"><b>Versiones de Inocuidad</b></td>
                                        </tr>
                                        <tr>
                                            <td>&nbsp;</td>
                                            <td style="text-align:center">Version</td>
                                            <td style="text-align:center">MD5</td>
                                        </tr>
                                        <tr>
                                            <td>VerificarCodi</td>
                                            <td style="text-align:center">1.00</td>
                                            <td style="text-align:center">38B97A66AE38CC547DA574BD37823B42</td>
                                        </tr>
                                        <tr>
                                            <td>CODI</td>
                                            <td style="text-align:center">2.01C</td>
                                            <td style="text-align:center">2C3E4AB734ED02BFCB45407EFA0AE2CF</td>
                                        </tr>
                                         <tr>
                                            <td>CODI</td>
                                            <td style="text-align:center">2.01D</td>
                                            <td style="text-align:center">CFD5553E101B71782CA78BE791109FC9</td>
                                        </tr>
                                        <tr>
                                            <td>CODI</td>
                                            <td style="text-align:center">2.01E</td>
                                            <td style="text-align:center">4B826EBEA071E12081559740E8E92254</td>
                                        </tr>
                                    </table>

								</td>
							</tr>
							<tr>
								<td width="10%" align="left" height="105" rowspan="3"></td>
								<td width="80%" align="middle" height="35"><font face="Verdana" size="2">Desarrollado 
										por:</font></td>
								<td width="10%" align="left" height="105" rowspan="3"></td>
							</tr>
							<tr>
								<td width="80%" align="middle" height="35"><font face="Verdana" size="2"><IMG src="/privivan/design/logocadisa.gif"></font></td>
							</tr>
							<tr>
								<td width="80%" align="middle" height="35"><font face="Verdana" size="2"><A href="http://www.proveedor-software.example">www.proveedor-software.example</A><br />
										(C) Derechos Reservados</font></td>
							</tr>
							<tr>
								<td align="middle" height="35" colspan="3"><hr>
									<input type="button" value="Aceptar" name="aceptar" onclick="self.close();" ID="Button1">
								</td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
	</body>
</html>
