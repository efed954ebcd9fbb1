<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.movimientos_visual" %>
<html><head><title>Monitor de Movimientos</title>
<script type="text/javascript">
function mostrar(t) { t.style.display = ''; }
function quitar(t) { t.style.display = 'none'; }
</script></head>
<body>
<form id="Raton" method="post" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label id="Titulo" runat="server">Monitor de Movimientos</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:TextBox id="CNumEs" runat="server" Visible="False" /><asp:TextBox id="CNumMov" runat="server" Visible="False" />
<asp:Panel id="PanelBusqueda" runat="server">
<asp:LinkButton id="btnCincoMinutos" runat="server" CausesValidation="False">Ultimos 30 minutos</asp:LinkButton>
<asp:LinkButton id="BtnBusquedaAvanzada" runat="server" CausesValidation="False">Busqueda Avanzada</asp:LinkButton>
<asp:DataGrid id="DatosTickets" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
<Columns>
<asp:TemplateColumn><ItemTemplate><asp:Label id="lblImg" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumPosCarga" HeaderText="Pos. Carga" />
<asp:BoundColumn DataField="NumMov" HeaderText="Folio" />
<asp:BoundColumn DataField="Monto" HeaderText="Monto" />
<asp:BoundColumn DataField="Volumen" HeaderText="Volumen" />
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
<asp:BoundColumn DataField="Precio" HeaderText="Precio" />
<asp:BoundColumn DataField="TipoMov" Visible="False" />
<asp:BoundColumn DataField="NumVehiculo" Visible="False" />
<asp:BoundColumn DataField="NumConductor" Visible="False" />
<asp:BoundColumn DataField="NumDespachador" Visible="False" />
<asp:BoundColumn DataField="NumUsuario" Visible="False" />
<asp:BoundColumn DataField="NumFactura" Visible="False" />
<asp:BoundColumn DataField="NumCentro" Visible="False" />
<asp:BoundColumn DataField="NumSerie" Visible="False" />
</Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel id="PanelBusquedaAvanzada" runat="server" Visible="False">
Desde <input id="fc_1211920461" type="text" runat="server" />
<asp:TextBox id="CHoraInicial" runat="server" MaxLength="4" />
<asp:RegularExpressionValidator id="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="\d{3,4}" ErrorMessage="Hora no valida" /><br />
Hasta <input id="fc_1211920532" type="text" runat="server" />
<asp:TextBox id="CHoraFinal" runat="server" MaxLength="4" />
<asp:RegularExpressionValidator id="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="\d{3,4}" ErrorMessage="Hora no valida" /><br />
Siglas <asp:TextBox id="CSiglas" runat="server" /><br />
Tipo <asp:DropDownList id="DropTipoMov" runat="server">
<asp:ListItem Value="0">Todos</asp:ListItem>
<asp:ListItem Value="0,1">Abonos y Cargos</asp:ListItem>
<asp:ListItem Value="2">Ventas de Contado</asp:ListItem>
<asp:ListItem Value="3">Ventas de Credito</asp:ListItem>
<asp:ListItem Value="5">Cortes de Turno</asp:ListItem>
<asp:ListItem Value="7,8,9,10,11,12">Pagos y Cancelaciones</asp:ListItem>
</asp:DropDownList><br />
Pos. Carga <asp:DropDownList id="CNumPosCarga" runat="server" DataValueField="NumPosCarga" DataTextField="Descripcion" /><br />
Despachador <asp:DropDownList id="CNumDespachador" runat="server" DataValueField="NumDesp" DataTextField="SobreNombre" /><br />
Usuario <asp:DropDownList id="CNumUsuario" runat="server" DataValueField="NumUsuario" DataTextField="SobreNombre" /><br />
Movimientos <asp:DropDownList id="CNumPaginas" runat="server">
<asp:ListItem>10</asp:ListItem><asp:ListItem>20</asp:ListItem><asp:ListItem>50</asp:ListItem><asp:ListItem>100</asp:ListItem>
</asp:DropDownList><br />
<asp:Button id="btnAceptar" runat="server" Text="Aceptar" /> <asp:Button id="btnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</asp:Panel>
<asp:Label id="lblTablas" runat="server" />
</form></body></html>
