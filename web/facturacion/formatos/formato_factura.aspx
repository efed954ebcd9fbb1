<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.formato_factura" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Formato de Factura</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server"></cc1:msgBox>
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label id="Titulo" runat="server">Formato de Factura</asp:Label>
<asp:TextBox id="CNumEs" runat="server" style="display:none"></asp:TextBox>
<asp:TextBox id="CNumFormatoFactura" runat="server" style="display:none"></asp:TextBox>
<asp:TextBox id="CNumUsuario" runat="server" style="display:none"></asp:TextBox>
<asp:TextBox id="CIVA" runat="server" style="display:none"></asp:TextBox>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<table>
<tr><td>Descripcion</td><td><asp:TextBox id="CFormatoFactura" runat="server" MaxLength="40"></asp:TextBox>
<asp:RequiredFieldValidator id="VFormatoFactura" runat="server" ControlToValidate="CFormatoFactura" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator id="REFormatoFactura" runat="server" ControlToValidate="CFormatoFactura" ValidationExpression=".{1,40}" ErrorMessage="Maximo 40 caracteres"></asp:RegularExpressionValidator></td></tr>
<tr><td>Renglones</td><td><asp:TextBox id="CTamanoFact" runat="server"></asp:TextBox><asp:TextBox id="TextBox2" runat="server" Visible="False"></asp:TextBox>
<asp:RequiredFieldValidator id="VTamanoFact" runat="server" ControlToValidate="CTamanoFact" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="RETamanoFact" runat="server" ControlToValidate="CTamanoFact" Type="Integer" MinimumValue="1" MaximumValue="999" ErrorMessage="De 1 a 999"></asp:RangeValidator></td></tr>
<tr><td>Articulos</td><td><asp:TextBox id="CNumArtFact" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator id="VNumArtFact" runat="server" ControlToValidate="CNumArtFact" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="RENumArtFact" runat="server" ControlToValidate="CNumArtFact" Type="Integer" MinimumValue="1" MaximumValue="999" ErrorMessage="De 1 a 999"></asp:RangeValidator></td></tr>
<tr><td>Inicio</td><td><asp:TextBox id="CInicio" runat="server"></asp:TextBox>
<asp:RegularExpressionValidator id="REInicio" runat="server" ControlToValidate="CInicio" ValidationExpression="\d+" ErrorMessage="Codigo numerico"></asp:RegularExpressionValidator></td></tr>
<tr><td>Renglones Tickets</td><td><asp:TextBox id="CRenglonesTickets" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator id="VRenglonesTickets" runat="server" ControlToValidate="CRenglonesTickets" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="RERenglonesTickets" runat="server" ControlToValidate="CRenglonesTickets" Type="Integer" MinimumValue="0" MaximumValue="999" ErrorMessage="De 0 a 999"></asp:RangeValidator></td></tr>
<tr><td colspan="2"><asp:CheckBox id="ChkClavePemex" runat="server" Text="Clave Pemex"></asp:CheckBox>
<asp:CheckBox id="ChkIVADesglosado" runat="server" Text="IVA Desglosado"></asp:CheckBox>
<asp:CheckBox id="ChkAjustarVolumen" runat="server" Text="Ajustar Volumen"></asp:CheckBox></td></tr>
<tr><td>Elemento</td><td><asp:TextBox id="CElementoFact" runat="server" MaxLength="100"></asp:TextBox>
<asp:Button id="BtnAgregarElementoFact" runat="server" Text="Agregar Elemento" CausesValidation="False"></asp:Button>
<asp:Button id="BtnDuplicarFormato" runat="server" Text="Duplicar Formato" CausesValidation="False"></asp:Button></td></tr>
</table>
<asp:DataGrid id="DatosElementosFact" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:BoundColumn DataField="NumElementoFact" HeaderText="Elemento" ReadOnly="True"></asp:BoundColumn>
<asp:TemplateColumn HeaderText="Descripcion">
<ItemTemplate><asp:Label id="LDescripcion" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Descripcion") %>'></asp:Label></ItemTemplate>
<EditItemTemplate><asp:TextBox id="CDescripcion" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Descripcion") %>'></asp:TextBox></EditItemTemplate>
</asp:TemplateColumn>
<asp:EditCommandColumn EditText="Modificar" UpdateText="Guardar" CancelText="Cancelar"></asp:EditCommandColumn>
<asp:TemplateColumn HeaderText="Agregar">
<ItemTemplate><asp:CheckBox id="ChkAgregarElemento" runat="server" Checked="True"></asp:CheckBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Renglon">
<ItemTemplate><asp:TextBox id="CRenglon" runat="server" Columns="3" Text='<%# DataBinder.Eval(Container.DataItem, "Renglon") %>'></asp:TextBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Columna">
<ItemTemplate><asp:TextBox id="CColumna" runat="server" Columns="3" Text='<%# DataBinder.Eval(Container.DataItem, "Columna") %>'></asp:TextBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Tamano">
<ItemTemplate><asp:TextBox id="CTamano" runat="server" Columns="3" Text='<%# DataBinder.Eval(Container.DataItem, "Tamano") %>'></asp:TextBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Alineacion">
<ItemTemplate><asp:DropDownList id="CAlineacion" runat="server">
<asp:ListItem Value="1">Derecha</asp:ListItem>
<asp:ListItem Value="2">Izquierda</asp:ListItem>
</asp:DropDownList></ItemTemplate>
</asp:TemplateColumn>
<asp:BoundColumn DataField="Alineacion" Visible="False"></asp:BoundColumn>
<asp:BoundColumn DataField="Tipo" Visible="False"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
<asp:Label id="LVistaPrevia" runat="server"></asp:Label>
<asp:Button id="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
<asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
</form>
</body>
</html>
