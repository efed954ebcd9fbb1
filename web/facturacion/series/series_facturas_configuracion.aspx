<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.series_facturas_configuracion" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Configuracion de Series de Facturas</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Configuracion de Series de Facturas</asp:Label>
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CFormatoAux" runat="server" Visible="False" />
<asp:TextBox ID="CSerieElectronicaAux" runat="server" Visible="False" />
<asp:TextBox ID="CSerie" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Label ID="LRazonSocialES" runat="server" />
Serie: <asp:TextBox ID="CSerieNueva" runat="server" MaxLength="20" />
<asp:RegularExpressionValidator ID="RESerie" runat="server" ControlToValidate="CSerieNueva" ValidationExpression="[A-Za-z0-9 ]{1,20}" ErrorMessage="Serie no valida" />
Electronica: <asp:DropDownList ID="CSerieElectronica" runat="server" AutoPostBack="True">
  <asp:ListItem Value="1">SI</asp:ListItem>
  <asp:ListItem Value="0">NO</asp:ListItem>
</asp:DropDownList>
<asp:Label ID="LSerieBF" runat="server">Serie BF:</asp:Label> <asp:TextBox ID="CSerieBF" runat="server" MaxLength="20" />
Primera Factura: <asp:TextBox ID="CNumFacturaNueva" runat="server" />
<asp:RequiredFieldValidator ID="VFacturaNueva" runat="server" ControlToValidate="CNumFacturaNueva" ErrorMessage="Capture la factura inicial" />
<asp:RangeValidator ID="REFacturaNueva" runat="server" ControlToValidate="CNumFacturaNueva" Type="Integer" MinimumValue="1" MaximumValue="999999999" ErrorMessage="Factura no valida" />
<asp:Label ID="LMetodoFacturacionE" runat="server">Metodo:</asp:Label>
<asp:DropDownList ID="CMetodoFacturacionE" runat="server">
  <asp:ListItem Value="BUZONFISCAL">BUZONFISCAL</asp:ListItem>
  <asp:ListItem Value="CADISA">CADISA</asp:ListItem>
</asp:DropDownList>
<asp:Button ID="BtnAlta" runat="server" Text="Alta" />
<asp:DataGrid ID="DatosSeries" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="50">
  <Columns>
    <asp:BoundColumn DataField="NumSerie" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="NumEs" ReadOnly="True" Visible="False" />
    <asp:TemplateColumn HeaderText="Serie">
      <ItemTemplate><asp:Label ID="LDescripcion" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="CDescripcion" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Descripcion") %>' /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Siguiente Factura">
      <ItemTemplate><asp:Label ID="LNumFacturaSerie" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.NumFacturaSerie") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="CNumFacturaSerie" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.NumFacturaSerie") %>' /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Electronica">
      <ItemTemplate><asp:Label ID="LSerieElectronica" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.SerieElectronica") %>' /></ItemTemplate>
      <EditItemTemplate><asp:DropDownList ID="CSerieElectronicaGrid" runat="server" /> <asp:TextBox ID="CSerieBF" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.SerieBF") %>' /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Formato">
      <ItemTemplate><asp:Label ID="LFormatoFactura" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.FormatoFactura") %>' /></ItemTemplate>
      <EditItemTemplate><asp:DropDownList ID="CFormatoGrid" runat="server" /></EditItemTemplate>
    </asp:TemplateColumn>
    <asp:EditCommandColumn EditText="Modificar" UpdateText="Actualizar" CancelText="Cancelar" />
    <asp:ButtonColumn Text="Eliminar" CommandName="Delete" />
    <asp:BoundColumn DataField="NumFormatoFactura" ReadOnly="True" Visible="False" />
    <asp:BoundColumn DataField="Facturas" HeaderText="Facturas" ReadOnly="True" />
    <asp:BoundColumn DataField="SE" ReadOnly="True" Visible="False" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
