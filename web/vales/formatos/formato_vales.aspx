<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.formato_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Formato de Vales</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server"></cc1:msgBox>
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label id="Titulo" runat="server">Formato de Vales</asp:Label>
<asp:TextBox id="CNumFormatoVale" runat="server" style="display:none"></asp:TextBox>
<asp:TextBox id="CNumUsuario" runat="server" style="display:none"></asp:TextBox>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<table>
<tr><td>Descripcion</td><td><asp:TextBox id="CFormatoVale" runat="server" MaxLength="40"></asp:TextBox>
<asp:RequiredFieldValidator id="VFormatoFactura" runat="server" ControlToValidate="CFormatoVale" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator id="REFormatoFactura" runat="server" ControlToValidate="CFormatoVale" ValidationExpression=".{1,40}" ErrorMessage="Maximo 40 caracteres"></asp:RegularExpressionValidator></td></tr>
<tr><td>Renglones</td><td><asp:TextBox id="CTamanoVale" runat="server"></asp:TextBox><asp:TextBox id="TextBox2" runat="server" Visible="False"></asp:TextBox>
<asp:RequiredFieldValidator id="VTamanoFact" runat="server" ControlToValidate="CTamanoVale" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="RETamanoFact" runat="server" ControlToValidate="CTamanoVale" Type="Integer" MinimumValue="1" MaximumValue="99" ErrorMessage="De 1 a 99"></asp:RangeValidator></td></tr>
<tr><td>Inicio</td><td><asp:TextBox id="CInicio" runat="server"></asp:TextBox>
<asp:RegularExpressionValidator id="REInicio" runat="server" ControlToValidate="CInicio" ValidationExpression="\d+(,\d+)*" ErrorMessage="Codigos separados por comas"></asp:RegularExpressionValidator></td></tr>
</table>
<asp:DataGrid id="DatosElementosVale" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:BoundColumn DataField="NumElementoVale" HeaderText="Elemento" ReadOnly="True"></asp:BoundColumn>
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
