<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_cortes_turno" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Corte de Turno</title></head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Corte de Turno" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
<div style="display:none">
<asp:TextBox ID="CNumCorteTurno" runat="server" /><asp:TextBox ID="CNumUsuario" runat="server" />
<asp:TextBox ID="CDespachadores" runat="server" /><asp:TextBox ID="CNumDespachador" runat="server" />
<asp:TextBox ID="CAbonosParciales" runat="server" /><asp:TextBox ID="CTotalCredito" runat="server" />
<asp:TextBox ID="CTotalDebito" runat="server" /><asp:TextBox ID="CTotalContado" runat="server" />
<asp:TextBox ID="CNumEs" runat="server" /><asp:TextBox ID="LFechaIni" runat="server" />
<asp:TextBox ID="LFechaFin" runat="server" /><asp:TextBox ID="LFechaUltCorte" runat="server" />
<asp:TextBox ID="CTotal" runat="server" />
<asp:DataGrid ID="DatosVentas" runat="server" AutoGenerateColumns="false">
<Columns>
<asp:BoundColumn DataField="Volumen" />
<asp:BoundColumn DataField="Monto" />
<asp:BoundColumn DataField="Producto" />
<asp:BoundColumn DataField="DescProducto" />
</Columns>
</asp:DataGrid>
</div>
<asp:DataGrid ID="DatosDespachadores" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20">
<Columns>
<asp:BoundColumn DataField="NumDesp" HeaderText="Num" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
<asp:BoundColumn DataField="FechaUltCorte" HeaderText="Ultimo Corte" />
<asp:BoundColumn DataField="Saldo" HeaderText="Saldo" DataFormatString="{0:C}" />
<asp:BoundColumn DataField="FechaIni" HeaderText="Inicio Turno" />
<asp:BoundColumn DataField="NumCorteTurno" HeaderText="Corte" />
<asp:ButtonColumn CommandName="Delete" ButtonType="PushButton" Text="Corte" />
</Columns>
</asp:DataGrid>
<asp:Button ID="BtnReporteInicial" runat="server" Text="Reporte Inicial" />
<asp:Button ID="BtnRecibir" runat="server" Text="Recibir" />
<asp:Button ID="BtnReporteFinal" runat="server" Text="Reporte Final" />
</form></body></html>
