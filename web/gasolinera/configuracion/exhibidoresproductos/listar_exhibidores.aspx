<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_exhibidores" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Exhibidores de Productos</title></head>
<body>
<form id="forma" method="post" runat="server">
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<uc1:msgBox id="Mensaje" runat="server" />
<asp:Label id="Titulo" runat="server">Exhibidores de Productos</asp:Label> <asp:Label id="LUsuario" runat="server" />
<asp:TextBox id="CNumExhibidorProducto" runat="server" Visible="False" /><asp:TextBox id="CDescripcion" runat="server" Visible="False" />
<asp:TextBox id="CNumUsuario" runat="server" Visible="False" /><asp:TextBox id="CNumEs" runat="server" Visible="False" />
<asp:DataGrid id="DatosExhibidor" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumExhibidorProductos" HeaderText="Exhibidor" />
    <asp:BoundColumn DataField="NumEs" HeaderText="Estacion" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:ButtonColumn Text="Eliminar" CommandName="Delete" />
    <asp:ButtonColumn Text="Modificar" CommandName="Edit" />
    <asp:BoundColumn DataField="NumZonaGasolinera" HeaderText="Zona" />
    <asp:ButtonColumn Text="Ver Detalles" CommandName="Cancel" />
  </Columns>
</asp:DataGrid>
<asp:Button id="BtnAlta" runat="server" Text="Alta" />
</form>
</body></html>
