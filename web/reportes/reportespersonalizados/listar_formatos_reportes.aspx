<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_formatos_reportes" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Reportes Personalizados</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Reportes Personalizados</asp:Label>
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CFormato" runat="server" Visible="False" />
<asp:TextBox ID="RepCompletos" runat="server" Visible="False" />
<asp:TextBox ID="RepSimplificados" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocialES" runat="server" />
<asp:DataGrid ID="DatosFormatos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="50">
  <Columns>
    <asp:BoundColumn DataField="NumFormatoReporte" HeaderText="Numero" ReadOnly="True" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" ReadOnly="True" />
    <asp:BoundColumn DataField="TipoReporte" HeaderText="Tipo" ReadOnly="True" />
    <asp:BoundColumn DataField="RepGas" HeaderText="Reporte de" ReadOnly="True" />
    <asp:EditCommandColumn EditText="Modificar" />
    <asp:ButtonColumn CommandName="Delete" Text="Eliminar" />
  </Columns>
</asp:DataGrid>
<asp:Button ID="BtnAlta" runat="server" Text="Nuevo" />
<asp:Button ID="BtnSincornizar" runat="server" Text="Sincronizar" />
</form>
</body>
</html>
