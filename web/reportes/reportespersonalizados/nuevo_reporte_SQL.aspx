<%@ Page Language="vb" AutoEventWireup="false" AspCompat="true"
	Inherits="privivan.nuevo_reporte_SQL" %>
<%@ Reference Page="~/comunes/sql.aspx" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' The pieces of the operation menu's script that this markup writes; their include is not in the repository.
    Dim contenidoIntranet, contenidoRestoMenu, contenidoRestoMenu2, opcionesValesRemoto, menuFacturacion, contenidoMenu3 As String
    Dim contenidoTitulo As String = "<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></scr" & "ipt>" & vbCrLf & "<script language=""JavaScript"">"
    Dim contenidoFinal As String = vbCrLf & "</scr" & "ipt>"
</script>
<% response.write(contenidoIntranet)
    'DECLARACION DE VARIABLES
    Dim idenvalidar As String
    idenvalidar = Session("idenvalidar")
    Dim Conn As SqlConnection
    Conn = Nothing
    Dim Comm As SqlCommand
    Comm = New SqlCommand
    Dim DReader As SqlDataReader = Nothing
    Dim TConn As String = Application("Conexion")
    Dim SqlString As String = ""
    Dim TInfo As String = ""
    Dim opcion12 As Boolean = False
    Dim opcion95 As Boolean = False
    Dim PuedeTransfiereDepto As Boolean = False         'Opcion para transferir deptos a otra Empresa
    Dim opcion111 As Boolean = False
    Dim opcion112 As Boolean = False
    Dim opcion113 As Boolean = False
    Dim opcion114 As Boolean = False
    Dim opcion91 As Boolean = False
    Dim opcion107 As Boolean = False
    Dim opcion57 As Boolean = False
    Dim opcion59 As Boolean = False
    Dim opcion61 As Boolean = False
    Dim opcion63 As Boolean = False
    Dim opcion137 As Boolean = False           'Opcion para Liquidar Vales
    Dim opcion130 As Boolean = False
    Dim opcion131 As Boolean = False
    Dim opcion69 As Boolean = False

    'ASIGNACION CONEXCON SQL
    Conn = New SqlConnection(TConn)
    Conn.Open()
    Comm.Connection = Conn
    SqlString = "select * from Tusuarios left outer join TOpcionesAut " & _
                "on Tusuarios.numusuario=TopcionesAut.numusuario " & _
                "where identificador=@identificador"
    Comm.CommandText = SqlString
    Comm.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))

    DReader = Comm.ExecuteReader

    Dim elid As Object
    While (DReader.Read())
        elid = DReader.Item("opcion")
        If elid = "12" Then
            opcion12 = True
        ElseIf elid = "69" Then
            opcion69 = True
        ElseIf elid = "95" Then
            opcion95 = True
        ElseIf elid = "91" Then
            opcion91 = True
        ElseIf elid = "111" Then
            opcion111 = True
        ElseIf elid = "112" Then
            opcion112 = True
        ElseIf elid = "113" Then
            opcion113 = True
        ElseIf elid = "114" Then
            opcion114 = True
        ElseIf elid = "57" Then
            opcion57 = True
        ElseIf elid = "59" Then
            opcion59 = True
        ElseIf elid = "61" Then
            opcion61 = True
        ElseIf elid = "63" Then
            opcion63 = True
        ElseIf elid = "137" Then
            opcion137 = True
        ElseIf elid = "130" Then
            opcion130 = True
        ElseIf elid = "131" Then
            opcion131 = True
        ElseIf elid = "107" Then
            opcion107 = True
        End If
    End While
    DReader.Close()
    Conn.Close()

    Response.Write(contenidoTitulo)
    If opcion91 Then %>
aI("image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;");
<% End If
    If opcion63 Then %>
aI("showmenu=Reportes;text=Reportes;");
<% End If %>
aI("showmenu=Centros Selvoto;text=Centros Selvoto;");
<% If opcion91 Then %>
aI("showmenu=Facturacion;text=Facturacion;");
<% End If
    If opcion137 Then %>
aI("showmenu=Vales;text=Vales;");
<% End If
    Response.Write(contenidoRestoMenu)
    If opcion113 Then %>
aI("image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;");
<% End If
    If opcion111 Then %>
aI("image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;");
<% End If
    If opcion114 Then %>
aI("image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;");
<% End If
    If opcion113 Then %>
aI("image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;");
<% End If
    If opcion113 Or opcion111 Or opcion114 Then %>
aI("text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;");
<% End If
    Response.Write(contenidoRestoMenu2)
    If opcion95 Then %>
aI("text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;");
<% End If
    If opcion12 Then %>
aI("text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;");
<% End If
    If opcion112 Then
        Response.Write(opcionesValesRemoto)
    End If

    'OPCIONES PARA EL MENU DE FACTURACION
    If opcion91 Then
        Response.Write(menuFacturacion)
    End If

    If opcion107 Then %>
aI("text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;");
aI("text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;");
<% End If
    Response.Write(contenidoMenu3)
    Response.Write(contenidoFinal) %><script>
function subm() { }
//<div id="Div1" style="LEFT: 5px; POSITION: absolute; TOP: 45px"><img src="/privivan/design//SelvotoFlotillas.png" width="130"></div>
</script>
<font size="4"><%
    If UCase(Application("BD")) <> "SELVOTO" Then
        Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
    End If
%></font>
<form id="forma" onsubmit="subm();" name="forma" runat="server">
			<input type="hidden" id="idenvalidar" name="idenvalidar" runat="server">
<input type="hidden" id="idenvalidar2" name="idenvalidar2" runat="server">
<input type="hidden" id="adaptador" name="adaptador" runat="server">
<input type="hidden" id="opcion" name="opcion" runat="server">

			<table class="TablaPrincipal" align="center">
				<tr>
					<td align="middle"><asp:Label id="Titulo" runat="server"> Reporte Personalizado -> Paso 2<br /> Indicar Procedimiento Almacenado</asp:Label></td>
				</tr>
				<tr>
					<td><asp:TextBox id="CNumFormatoReporte" Visible="False" Columns="1" style="Z-INDEX: 0" runat="server"></asp:TextBox></td>
				<tr>
					<td>
						<table class="TablaSecAzul" cellSpacing="0" align="center">
							<tr bgColor="#000099">
								<td>Datos Generales</td>
								<td width="20%">Usuario:
									<asp:Label id="LUsuario" CssClass="Labels" runat="server"></asp:Label></td>
							</tr>
							<tr>
								<td colSpan="2">
									<table class="TablaAncha" align="center">
										<tr>
											<td>Descripcion</td>
											<td><asp:Label id="CDescripcion" CssClass="Labels" style="Z-INDEX: 0" runat="server" Font-Bold="True"></asp:Label></td>
											<td>Archivo RPT</td>
											<td>
													<asp:TextBox id="CRPT" runat="server"></asp:TextBox></td>
										</tr>
										<tr>
											<td></td>
											<td><asp:CheckBox id="ChkDetallado" Checked="True" Text="Detallado" Enabled="False" style="Z-INDEX: 0" runat="server"></asp:CheckBox></td>
											<td>SQL Select</td>
											<td>
												<asp:TextBox id="CProcedimiento" runat="server"></asp:TextBox><asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" 
                                                ControlToValidate="CProcedimiento" ErrorMessage="*"></asp:RequiredFieldValidator></td>
													</tr>
													<tr>
														<td colSpan="2">&nbsp;</td>
													</tr>
													<tr>
														<td colSpan="2"><asp:TextBox id="CProcedimientoDetalle" style="Z-INDEX: 0" Width="742px" Height="203px"
												runat="server" TextMode="MultiLine"></asp:TextBox><br />
															<asp:Label id="LResultados" ForeColor="Red" runat="server"></asp:Label></td>
													</tr>
													<tr>
													    <td colspan="2"><asp:CheckBox ID="chkNumCentroWS" runat="server" Text="Conexion via Web Service a otro Sistema VELLARO" AutoPostBack="true"/></td>
									</tr>
									<tr>
						                 <td>
                                         <asp:RadioButtonList ID="rbSistemaVELLARO" runat="server" AutoPostBack="True" Enabled="False">
                                             <asp:ListItem Selected="True" Value="1">Centro Selvoto Configurado</asp:ListItem>
                                             <asp:ListItem Value="2">Url Especifica</asp:ListItem>
                                         </asp:RadioButtonList></td>
													                 <td>
                                                                         <asp:DropDownList ID="ddNumCentroWS" runat="server" Enabled="False" 
                                                 DataTextField="Descripcion" DataValueField="NumCentro">
                                         </asp:DropDownList>
                                                                    </td>
													            </tr>
													            <tr>
													                <td>
                                                                        <asp:TextBox ID="txtUrlWS" runat="server" Enabled="False"></asp:TextBox></td>
						            </tr>
									<tr>
										<td>
											<asp:Button id="BtnAceptar" Text="Siguiente >>" style="Z-INDEX: 0" runat="server"></asp:Button></td>
										</tr>
									</table>
								</td>
							</tr>
						</table>
					</td>
				</tr>
			</table>
		</form>
