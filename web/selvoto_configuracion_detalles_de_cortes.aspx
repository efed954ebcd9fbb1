<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.detalles_cortes" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Detalles de Cortes</title></head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Detalles de Cortes de Turno" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
<div style="display:none">
<asp:TextBox ID="CNumEs" runat="server" /><asp:TextBox ID="CNumUsuario" runat="server" /><asp:TextBox ID="CNumDetalleCorteTurno" runat="server" />
</div>
Descripcion: <asp:TextBox ID="CDescripcion" runat="server" MaxLength="100" />
<asp:RegularExpressionValidator ID="VDireccion" runat="server" ControlToValidate="CDescripcion" ValidationExpression="[^']*" ErrorMessage="*" />
<asp:Button ID="BtnAlta" runat="server" Text="Agregar" /><br />
<asp:DataGrid ID="DatosDetallesCortes" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20">
<Columns>
<asp:BoundColumn DataField="NumDetalleCorteTurno" HeaderText="Num" ReadOnly="true" />
<asp:TemplateColumn HeaderText="Descripcion">
<ItemTemplate><asp:Label ID="LDescripcion" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Descripcion") %>' /></ItemTemplate>
<EditItemTemplate><asp:TextBox ID="CDescripcionUpdate" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Descripcion") %>' /></EditItemTemplate>
</asp:TemplateColumn>
<asp:EditCommandColumn EditText="Modificar" UpdateText="Guardar" CancelText="Cancelar" />
<asp:ButtonColumn CommandName="Delete" Text="Eliminar" />
<asp:BoundColumn DataField="Movimientos" Visible="false" />
</Columns>
</asp:DataGrid>
</form></body></html>
