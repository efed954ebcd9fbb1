<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.estado_de_centrosradec" %>
<html>
<head><title>Estado de Centros</title></head>
<body id="Cuerpo" runat="server">
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<asp:Label ID="Titulo" runat="server">Estado de Centros</asp:Label>
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumCentro" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Centro"></asp:BoundColumn>
<asp:BoundColumn DataField="IP" HeaderText="IP"></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoConexion" HeaderText="Conexion"></asp:BoundColumn>
<asp:BoundColumn DataField="Puerto" HeaderText="Puerto"></asp:BoundColumn>
<asp:BoundColumn HeaderText="En Linea"></asp:BoundColumn>
<asp:BoundColumn DataField="Prioridad" HeaderText="Prioridad"></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoConexion" Visible="False"></asp:BoundColumn>
<asp:BoundColumn DataField="IPClientes" Visible="False"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
</form>
</body>
</html>
