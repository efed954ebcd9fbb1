<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.alta_formato_vales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Alta Formato de Vales</title></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox id="Mensaje" runat="server"></cc1:msgBox>
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label id="Titulo" runat="server">Alta Formato de Vales</asp:Label>
<asp:TextBox id="CNumFormatoVale" runat="server" style="display:none"></asp:TextBox>
<asp:TextBox id="CNumUsuario" runat="server" style="display:none"></asp:TextBox>
<asp:Label id="LUsuario" runat="server"></asp:Label>
<table>
<tr><td>Descripcion</td><td><asp:TextBox id="CFormatoVale" runat="server" MaxLength="40"></asp:TextBox>
<asp:RequiredFieldValidator id="VFormatoVale" runat="server" ControlToValidate="CFormatoVale" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator id="REFormatoVale" runat="server" ControlToValidate="CFormatoVale" ValidationExpression=".{1,40}" ErrorMessage="Maximo 40 caracteres"></asp:RegularExpressionValidator></td></tr>
<tr><td>Renglones</td><td><asp:TextBox id="CTamanoVale" runat="server"></asp:TextBox><asp:TextBox id="TextBox2" runat="server" Visible="False"></asp:TextBox>
<asp:RequiredFieldValidator id="VTamanoVale" runat="server" ControlToValidate="CTamanoVale" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RangeValidator id="RETamanoVale" runat="server" ControlToValidate="CTamanoVale" Type="Integer" MinimumValue="1" MaximumValue="99" ErrorMessage="De 1 a 99"></asp:RangeValidator></td></tr>
<tr><td>Inicio</td><td><asp:TextBox id="CInicio" runat="server"></asp:TextBox>
<asp:RegularExpressionValidator id="REInicio" runat="server" ControlToValidate="CInicio" ValidationExpression="\d+(,\d+)*" ErrorMessage="Codigos separados por comas"></asp:RegularExpressionValidator></td></tr>
</table>
<asp:DataGrid id="DatosElementosVale" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:BoundColumn DataField="NumElementoVale" HeaderText="Elemento" ReadOnly="True"></asp:BoundColumn>
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion"></asp:BoundColumn>
<asp:TemplateColumn HeaderText="Agregar">
<ItemTemplate><asp:CheckBox id="ChkAgregarElemento" runat="server"></asp:CheckBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Renglon">
<ItemTemplate><asp:TextBox id="CRenglon" runat="server" Columns="3"></asp:TextBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Columna">
<ItemTemplate><asp:TextBox id="CColumna" runat="server" Columns="3"></asp:TextBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Tamano">
<ItemTemplate><asp:TextBox id="CTamano" runat="server" Columns="3"></asp:TextBox></ItemTemplate>
</asp:TemplateColumn>
<asp:TemplateColumn HeaderText="Alineacion">
<ItemTemplate><asp:DropDownList id="CAlineacion" runat="server">
<asp:ListItem Value="1">Derecha</asp:ListItem>
<asp:ListItem Value="2">Izquierda</asp:ListItem>
</asp:DropDownList></ItemTemplate>
</asp:TemplateColumn>
</Columns>
</asp:DataGrid>
<asp:Button id="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
<asp:Button id="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
</form>
</body>
</html>
