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

  Dim gasolinera_atencion_a_clientes As Boolean = False
  Dim gasolinera_operacion As Boolean = False
  Dim gasolinera_operacion_ventas As Boolean = False
  Dim gasolinera_operacion_psicologicos As Boolean = False
  Dim gasolinera_operacion_pagocuenta As Boolean = False
  Dim gasolinera_catalogos As Boolean = False
  Dim gasolinera_catalogos_administrador As Boolean = False
  Dim gasolinera_catalogos_cliente As Boolean = False
  Dim gasolinera_catalogos_usuario As Boolean = False
  Dim gasolinera_catalogos_estaciones As Boolean = False
  Dim gasolinera_corte As Boolean = False
  Dim gasolinera_corte_cortes As Boolean = False
  Dim gasolinera_corte_conciliaciones As Boolean = False
  Dim gasolinera_corte_facturas As Boolean = False
  Dim gasolinera_corte_creditos As Boolean = False
  Dim gasolinera_contabilidad As Boolean = False
  Dim gasolinera_contabilidad_polizas As Boolean = False
  Dim gasolinera_contabilidad_polizas_contables As Boolean = False
  Dim gasolinera_contabilidad_facturas As Boolean = False
  Dim gasolinera_comunicacion_enviarkardex As Boolean = False
  Dim gasolinera_supervision As Boolean = False
  Dim Despachadores_en_PC As Boolean = False
  Dim gasolinera_reportes_gendir_empresas As Boolean = False
  Dim gasolinera_estaciones As Boolean = False
  Dim gasolinera_estaciones_remota As Boolean = False
  Dim gasolinera_estaciones_todas As Boolean = False
  Dim gasolinera_estaciones_consulta As Boolean = False
  Dim gasolinera_supervision_finalizar_ventas_de_bonos As Boolean = False
  Dim reimpresion_tickets As Boolean = False
  Dim transaccion_pago_electronico As Boolean = False
  Dim gasolinera_supervision_conciliar As Boolean = False
  Dim gasolinera_supervision_enviar_edocta As Boolean = False
  Dim menu_autoservicio_Puntos_clave As Boolean = False
  Dim gasolinera_reportes_emp As Boolean = False
  Dim gasolinera_reportes_gasolinera As Boolean = False
  Dim gasolinera_reportes_especiales As Boolean = False
  Dim gasolinera_reportes_personalizados As Boolean = False
  Dim gasolinera_facturacion_rapida As Boolean = False
  Dim gasolinera_facturacion_automatica As Boolean = False
  Dim factura_vale As Boolean = False
  Dim gasolinera_facturacion_masiva As Boolean = False
  Dim gasolinera_facturar As Boolean = False
  Dim gasolinera_vales_facturar As Boolean = False
  Dim gasolinera_facturacion_mod_facturas As Boolean = False
  Dim gasolinera_facturacion_reimp As Boolean = False
  Dim gasolinera_facturacion_pagos As Boolean = False
  Dim gasolinera_reportes_fact As Boolean = False
  Dim gasolinera_reportes_masiva As Boolean = False
  Dim Menu_Reportes_Vales As Boolean = False
  Dim gasolinera_vales_crear As Boolean = False
  Dim gasolinera_vales_cambiar_estado As Boolean = False
  Dim gasolinera_vales_inv_caducar As Boolean = False
  Dim gasolinera_comunicacion As Boolean = False
  Dim centros_disponibles As Boolean = False
  Dim Menu_Parcial As Boolean = False
  Dim Menu_Consulta As Boolean = False
  Dim consulta_vales As Boolean = False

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
          gasolinera_atencion_a_clientes = True
     Case "12"
          gasolinera_operacion = True
     Case "13"
          gasolinera_operacion_ventas = True
     Case "14"
          gasolinera_operacion_psicologicos = True
     Case "15"
          gasolinera_operacion_pagocuenta = True
     Case "31"
          gasolinera_catalogos = True
     Case "32"
          gasolinera_catalogos_administrador = True
     Case "93"
          gasolinera_catalogos_cliente = True
     Case "33"
          gasolinera_catalogos_usuario = True
     Case "34"
          gasolinera_catalogos_estaciones = True
     Case "21"
          gasolinera_corte = True
     Case "22"
          gasolinera_corte_cortes = True
     Case "23"
          gasolinera_corte_conciliaciones = True
     Case "24"
          gasolinera_corte_facturas = True
     Case "25"
          gasolinera_corte_creditos = True
     Case "41"
          gasolinera_contabilidad = True
     Case "42"
          gasolinera_contabilidad_polizas = True
     Case "43"
          gasolinera_contabilidad_polizas_contables = True
     Case "44"
          gasolinera_contabilidad_facturas = True
     Case "69"
          gasolinera_comunicacion = True
     Case "95"
          gasolinera_comunicacion_enviarkardex = True
     Case "53"
          gasolinera_supervision = True
     Case "91"
         gasolinera_supervision_finalizar_ventas_de_bonos = True
     Case "101"
         reimpresion_tickets = True
     Case "139"
         transaccion_pago_electronico = True
      Case "65"
          gasolinera_supervision_conciliar = True
      Case "67"
          gasolinera_supervision_enviar_edocta = True
     Case "111"
          gasolinera_estaciones = True
     Case "112"
          gasolinera_estaciones_remota = True
     Case "113"
          gasolinera_estaciones_todas = True
     Case "114"
          gasolinera_estaciones_consulta = True
     Case "57"
          gasolinera_reportes_emp = True
     Case "59"
          gasolinera_reportes_gasolinera = True
     Case "61"
          gasolinera_reportes_especiales = True
     Case "63"
          gasolinera_reportes_personalizados = True
     Case "73"
          gasolinera_facturacion_rapida = True
     Case "75"
          gasolinera_facturacion_automatica = True
     Case "77"
          factura_vale = True
     Case "79"
          gasolinera_facturacion_masiva = True
     Case "133"
          gasolinera_vales_facturar = True
     Case "131"
          gasolinera_vales_crear = True
     Case "135"
          gasolinera_vales_cambiar_estado = True
     Case "137"
          gasolinera_vales_inv_caducar = True
     Case "99"
          gasolinera_facturar = True
     Case "81"
          gasolinera_facturacion_mod_facturas = True
     Case "83"
          gasolinera_facturacion_reimp = True
     Case "85"
          gasolinera_facturacion_pagos = True
     Case "87"
          gasolinera_reportes_fact = True
     Case "89"
          gasolinera_reportes_masiva = True
     Case "130"
          Menu_Reportes_Vales = True
     Case "127"
          Menu_Parcial = True
     Case "129"
          Menu_Consulta = True
     Case "150"
          consulta_vales = True
     Case "107"
          menu_autoservicio_Puntos_clave = True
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
    ctroterceros = ctroterceros & "aI(""text=" & Trim(Rs2("Descripcion")) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(Rs2("NumCentro")) & ";"");"
    centros_disponibles = True
  Loop

  gasolinera_reportes_gendir_empresas = True

  If Not gasolinera_comunicacion And Not gasolinera_comunicacion_enviarkardex And gasolinera_operacion And Not gasolinera_supervision And gasolinera_estaciones_consulta Then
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
