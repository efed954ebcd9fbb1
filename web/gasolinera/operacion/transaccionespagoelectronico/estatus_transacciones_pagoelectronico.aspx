<%@ Page aspcompat="true"  Language="VB" AutoEventWireup="false" Inherits="gasolinera_operacion_transaccionespagoelectronico_estatus_transacciones_pagoelectronico" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<%@ Register TagPrefix="Mensaje" Namespace="BunnyBear" Assembly="msgBox" %>
<html xmlns="http:/4/www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link href="/privivan/css/Estilo3.css" rel="stylesheet" />
<!-- #include virtual="/privivan/comunes/arriba.asp" -->
<%
  Dim idenvalidar As String = Session("idenvalidar")

  Dim Conexion As SqlConnection, Comando As SqlCommand, sentencia As String

  Conexion = Nothing
  Comando = New SqlCommand()

  Dim Rs2 As SqlDataReader = Nothing

  Dim BD As String = Application("Conexion")

  sentencia = ""

  Dim opcion11 As Boolean = False
  Dim opcion12 As Boolean = False
  Dim opcion13 As Boolean = False
  Dim opcion14 As Boolean = False
  Dim opcion15 As Boolean = False
  Dim opcion31 As Boolean = False
  Dim opcion32 As Boolean = False
  Dim opcion93 As Boolean = False
  Dim opcion33 As Boolean = False
  Dim opcion34 As Boolean = False
  Dim opcion21 As Boolean = False
  Dim opcion22 As Boolean = False
  Dim opcion23 As Boolean = False
  Dim opcion24 As Boolean = False
  Dim opcion25 As Boolean = False
  Dim opcion41 As Boolean = False
  Dim opcion42 As Boolean = False
  Dim opcion43 As Boolean = False
  Dim opcion44 As Boolean = False
  Dim opcion95 As Boolean = False
  Dim opcion53 As Boolean = False
  Dim Despachadores_en_PC As Boolean = False
  Dim gasolinera_reportes_gendir_empresas As Boolean = False
  Dim opcion111 As Boolean = False
  Dim opcion112 As Boolean = False
  Dim opcion113 As Boolean = False
  Dim opcion114 As Boolean = False
  Dim opcion91 As Boolean = False
  Dim opcion101 As Boolean = False
  Dim opcion139 As Boolean = False
  Dim opcion65 As Boolean = False
  Dim opcion67 As Boolean = False
  Dim opcion107 As Boolean = False
  Dim opcion57 As Boolean = False
  Dim opcion59 As Boolean = False
  Dim opcion61 As Boolean = False
  Dim opcion63 As Boolean = False
  Dim opcion73 As Boolean = False
  Dim opcion75 As Boolean = False
  Dim opcion77 As Boolean = False
  Dim opcion79 As Boolean = False
  Dim opcion99 As Boolean = False
  Dim opcion133 As Boolean = False
  Dim opcion81 As Boolean = False
  Dim opcion83 As Boolean = False
  Dim opcion85 As Boolean = False
  Dim opcion87 As Boolean = False
  Dim opcion89 As Boolean = False
  Dim opcion130 As Boolean = False
  Dim opcion131 As Boolean = False
  Dim opcion135 As Boolean = False
  Dim opcion137 As Boolean = False
  Dim opcion69 As Boolean = False
  Dim centros_disponibles As Boolean = False
  Dim opcion127 As Boolean = False
  Dim opcion129 As Boolean = False
  Dim opcion150 As Boolean = False

  Conexion = New SqlConnection(BD)
  Conexion.Open()

  Comando.Connection = Conexion

  sentencia = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"

  Comando.CommandText = sentencia
  Comando.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
  Rs2 = Comando.ExecuteReader()

  Do While Rs2.Read()
    Dim name As Object = Rs2("opcion")
    Select Case name
     Case "11"
          opcion11 = True
     Case "12"
          opcion12 = True
     Case "13"
          opcion13 = True
     Case "14"
          opcion14 = True
     Case "15"
          opcion15 = True
     Case "31"
          opcion31 = True
     Case "32"
          opcion32 = True
     Case "93"
          opcion93 = True
     Case "33"
          opcion33 = True
     Case "34"
          opcion34 = True
     Case "21"
          opcion21 = True
     Case "22"
          opcion22 = True
     Case "23"
          opcion23 = True
     Case "24"
          opcion24 = True
     Case "25"
          opcion25 = True
     Case "41"
          opcion41 = True
     Case "42"
          opcion42 = True
     Case "43"
          opcion43 = True
     Case "44"
          opcion44 = True
     Case "69"
          opcion69 = True
     Case "95"
          opcion95 = True
     Case "53"
          opcion53 = True
     Case "91"
         opcion91 = True
     Case "101"
         opcion101 = True
     Case "139"
         opcion139 = True
      Case "65"
          opcion65 = True
      Case "67"
          opcion67 = True
     Case "111"
          opcion111 = True
     Case "112"
          opcion112 = True
     Case "113"
          opcion113 = True
     Case "114"
          opcion114 = True
     Case "57"
          opcion57 = True
     Case "59"
          opcion59 = True
     Case "61"
          opcion61 = True
     Case "63"
          opcion63 = True
     Case "73"
          opcion73 = True
     Case "75"
          opcion75 = True
     Case "77"
          opcion77 = True
     Case "79"
          opcion79 = True
     Case "133"
          opcion133 = True
     Case "131"
          opcion131 = True
     Case "135"
          opcion135 = True
     Case "137"
          opcion137 = True
     Case "99"
          opcion99 = True
     Case "81"
          opcion81 = True
     Case "83"
          opcion83 = True
     Case "85"
          opcion85 = True
     Case "87"
          opcion87 = True
     Case "89"
          opcion89 = True
     Case "130"
          opcion130 = True
     Case "127"
          opcion127 = True
     Case "129"
          opcion129 = True
     Case "150"
          opcion150 = True
     Case "107"
          opcion107 = True
    End Select
  Loop

  Rs2.Close()

  sentencia = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"

  Dim CortesPC As String = ""
  Comando.CommandText = sentencia
  Rs2 = Comando.ExecuteReader()
  Do While Rs2.Read()
     If Rs2("Opcion") = "1" Then
         CortesPC = "1"
         Session("cortesPC") = "1"
     Else
         CortesPC = "0"
         Session("cortesPC") = "0"
     End If
  Loop

  Rs2.Close()

  sentencia = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"

  sentencia = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
  Session("FacturacionElectronica") = "0"
  Comando.CommandText = sentencia
  Rs2 = Comando.ExecuteReader()

  Do While Rs2.Read()
    If Rs2("FE") = "1" Or Rs2("FE") = "2" Then
       Session("FacturacionElectronica") = "1"
       If Rs2("FE") = "1" Then
          Session("MetodoFacturacionE") = "BUZONFISCAL"
       Else
          Session("MetodoFacturacionE") = ""
       End If
    Else
       Session("FacturacionElectronica") = "0"
       Session("MetodoFacturacionE") = ""
    End If
  Loop

  Rs2.Close()

  sentencia = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
  '1-Autoservicio con un despachador 0-Autoservicio con dos despachadores

  Comando.CommandText = sentencia
  Rs2 = Comando.ExecuteReader()

  Do While Rs2.Read()
     If Rs2("ModoDeDespacho") = "0" Then
        Despachadores_en_PC = False
     Else
        Despachadores_en_PC = True
     End If
  Loop

  Rs2.Close()

  Dim ctroterceros As String = ""

  sentencia = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"

  Comando.CommandText = sentencia
  Rs2 = Comando.ExecuteReader()

  Do While Rs2.Read()
    ctroterceros = ctroterceros & "aI(""text=" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(Rs2("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(Rs2("NumCentro")) & ";"");"
    centros_disponibles = True
  Loop

  gasolinera_reportes_gendir_empresas = True

  If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
    gasolinera_reportes_gendir_empresas = False
  End If

  Rs2.Close()
  Conexion.Close()
%>
<!-- #include virtual="/privivan/comunes/menu_arriba_operacion.aspx" -->
    <title>.:OPERACION:. SELVOTO</title>
		<SCRIPT language="JavaScript" src="/privivan/js/Calendar.js"></SCRIPT>
		<script>
		    function subm() {

		    }
		</script>
    <SCRIPT language="JavaScript" src="/privivan/js/Calendar.js"></SCRIPT>
</head>
<body>
    <font size="4"><% If UCase(Application("BD")) <> "SELVOTO" Then Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))%></font>
<Mensaje:msgBox id="Mensaje" runat="server" />
		<br />
		<br />
    <form id="forma" runat="server">
    <input name="idenvalidar" id="idenvalidar" type="hidden" runat="server" />
<input name="idenvalidar2" id="idenvalidar2" type="hidden" runat="server" />
<input name="adaptador" id="adaptador" type="hidden" runat="server" />
<input name="opcion" id="opcion" type="hidden" runat="server" /><!-- #include virtual="/privivan/comunes/idents.asp" -->
    <table class="TablaPrincipal" align="center">
        <tr>
		    <td align="middle"><asp:Label ID="Titulo" runat="server">Transacciones de Pago Electronico</asp:Label>
                <asp:Label ID="LUsuario" runat="server"></asp:Label>
            </td>
	    </tr>
		<tr class="Tabla">
			<td>
<%'------------------------CABECERA------------------------%>
                <table cellpadding="0" cellspacing="0" width="95%">
                    <tr class="Tabla">
                        <td >
                            <b>
                            </b>                            
                        </td>
                        <td >
                            <b>
                            </b>                          
                        </td>
                        <td >
                        </td>                       
                    </tr>
                    <tr class="Tabla">
                        <td >Tipo de Transaccion: 
                        </td>
                        <td >
                            <asp:DropDownList ID="ddTipoTransaccion" DataTextField="Descripcion" 
                                DataValueField="TipoTransaccion" AutoPostBack="true" 
                                runat="server"></asp:DropDownList>
                        </td>
                        <td >
                            Fecha y Hora de Inicio: 
                        </td>
                        <td >
                            <input ID="CFechaInicial" onclick="displayCalendar(this);" type="text" size="10" title="DD-MM-YYYY" runat="server" NAME="CFechaInicial">
                                        <asp:TextBox ID="CHoraInicial" runat="server" 
                                Columns="1" MaxLength="4"></asp:TextBox>
                                    </td>
                                    <td colspan="2">
                                        <asp:Button ID="BtnCincoMinutos" runat="server" Width="160" 
                                Text="Ultimos 5 Minutos" />
                            Fecha y Hora de Fin: 
                            <input ID="CFechaFinal" onclick="displayCalendar(this);" type="text" 
                                size="10" title="DD-MM-YYYY" runat="server" NAME="CFechaFinal">
                                        <asp:TextBox ID="CHoraFinal" runat="server" Columns="1" 
                                MaxLength="4"></asp:TextBox>
                                    </td>
                                    <td  colspan="2">
                                        <asp:Button ID="BtnUltimaHora" runat="server" Width="160" 
                                Text="Ultima Hora" />
                                    </td>
                                </tr>
                                <tr>
                                    <td><asp:Label ID="lblOperacionPuntoClave" 
                                runat="server" Visible="false" Text="Operacion"></asp:Label></td>
                                    <td>
                                        <asp:DropDownList ID="ddEstado" runat="server" 
                                Visible="false">
                                <asp:ListItem Value="6,7,8">-TODAS-</asp:ListItem>
                                <asp:ListItem Value="6">-Caducada-</asp:ListItem>
                                <asp:ListItem Value="7">-Caduc y Aplicada-</asp:ListItem>
                                <asp:ListItem Value="8">-Caduc y Cancelada-</asp:ListItem>
                            </asp:DropDownList>
                                    </td>
                                    <td colspan="2">
                                        <asp:Button ID="BtnTodas" runat="server" Width="160" 
                                Text="Buscar" />
                        </td> 
                        <td colspan="2">
                            <asp:Label ID="lblErrores" 
                                ForeColor="Red" runat="server"></asp:Label>
                        </td>                      
                    </tr>
                    
                    <tr class="Tabla">
                        <td colspan="6" align="center" >                            
                            <asp:GridView ID="dgResultados" runat="server" Width="95%" Font-Size="Smaller" BorderColor="#999999"
                                    BorderStyle="Solid" BorderWidth="1px" BackColor="White" CellPadding="3"
                                    GridLines="Vertical" AutoGenerateColumns="False" ForeColor="Black">
                                    <Columns>
                                        <asp:TemplateField ShowHeader="false">
                                            <ItemTemplate>
                                                        <asp:LinkButton ID="btnOpcion1" runat="server" CausesValidation="false" CommandName="Delete" Text="Boton"></asp:LinkButton>
                                                        <asp:Label ID="lblOpcion1" runat="server" visible="false"> </asp:Label>                                                    
                                                        <asp:TextBox ID="txtNumTransaccionPE" runat="server" 
                                                Visible="false" Text='<%# Bind("NumTransaccionPE") %>'></asp:TextBox>
                                                        <asp:TextBox ID="txtTipoTransaccion" runat="server" 
                                                Visible="false" Text='<%# Bind("TipoTransaccion") %>'></asp:TextBox>
                                                        <asp:TextBox ID="txtEstado" runat="server" 
                                                Visible="false" Text='<%# Bind("Estado") %>'></asp:TextBox>
                                                    </ItemTemplate>
                                                </asp:TemplateField>
                                                <asp:TemplateField ShowHeader="false">
                                                    <ItemTemplate>
                                                        <asp:LinkButton ID="btnOpcion2" runat="server" CausesValidation="false" CommandName="Update" Text="Boton"></asp:LinkButton>
                                                        <asp:Label ID="lblOpcion2" runat="server" visible="false"> </asp:Label>
                                                    </ItemTemplate>
                                                </asp:TemplateField>
                                        <asp:BoundField DataField="Descripcion" HeaderText="Descripcion"></asp:BoundField>
                                        <asp:BoundField DataField="EstadoTransaccion" HeaderText ="Estado Actual"></asp:BoundField>
                                        <asp:BoundField DataField="Respuesta" HeaderText = "Respuesta"></asp:BoundField>
                                        <asp:BoundField DataField="Fecha" HeaderText = "Fecha"></asp:BoundField>
                                        <asp:BoundField DataField="NumMov" HeaderText = "NumMov"></asp:BoundField>
                                        <asp:BoundField DataField="PC" HeaderText = "PC"></asp:BoundField>
                                        <asp:BoundField DataField="ProductoDesc" HeaderText = "Producto"></asp:BoundField>
                                        <asp:BoundField DataField="Volumen" HeaderText = "Volumen"></asp:BoundField>
                                        <asp:BoundField DataField="Monto" HeaderText = "Monto"></asp:BoundField>
                                    </Columns>
                                    <AlternatingRowStyle BackColor="#cccccc"/>
                                </asp:GridView>
                        </td>                    
                    </tr>
                </table>
            </td>
		</tr>       
	</table>
    </form>
</body>
</html>
