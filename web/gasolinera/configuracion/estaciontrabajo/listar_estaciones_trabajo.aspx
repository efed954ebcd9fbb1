<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_estaciones_trabajo" %>
<html><head><title>Estaciones de Trabajo</title></head>
<body><form id="forma" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<asp:Label ID="Titulo" runat="server">Estaciones de Trabajo</asp:Label> Usuario: <asp:Label ID="LUsuario" runat="server" />
<br />Estacion: <asp:Label ID="LRazonSocialES" runat="server" />
<br /><asp:Button ID="BtnAlta" runat="server" Text="Alta" /> <asp:Button ID="BtnCerrar" runat="server" Text="Cerrar" />
<br />Buscar <asp:TextBox ID="CIdentificador" runat="server" MaxLength="16" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" /> <asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:DataGrid ID="DatosEstacionesTrabajo" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
<Columns>
<asp:BoundColumn DataField="NumEstacionTrabajo" HeaderText="Num" />
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
<asp:BoundColumn DataField="DescripcionSerie1" HeaderText="Serie 1" />
<asp:BoundColumn DataField="DescripcionSerie2" HeaderText="Serie 2" />
<asp:EditCommandColumn EditText="Modificar" ButtonType="PushButton" />
</Columns>
</asp:DataGrid>
</form></body></html>
