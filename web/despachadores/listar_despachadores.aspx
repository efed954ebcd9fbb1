<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_despachadores" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Despachadores</title>
<script type="text/javascript" src="/privivan/despachadores/despachadores.js"></script>
</head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" /><br />
<input type="hidden" id="CLocalizacion" value="0" runat="server" />
<asp:TextBox ID="CNumDespachador" runat="server" style="display:none" />
<asp:TextBox ID="CNombre" runat="server" style="display:none" />
<asp:TextBox ID="CNumUsuario" runat="server" style="display:none" />
<asp:HiddenField ID="hdnAccion" runat="server" />
<input type="hidden" id="Avance" value="1" runat="server" />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Buscar <asp:TextBox ID="CBusqueda2" runat="server" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" />
<asp:Button ID="BtnBuscarDespachador" runat="server" Text="Buscar" />
<asp:Button ID="BtnAlta" runat="server" Text="Alta" /><br />
<asp:DataGrid ID="DatosDespachador" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="15">
<Columns>
<asp:BoundColumn DataField="NumDesp" HeaderText="Num" />
<asp:BoundColumn DataField="EstadoOper" HeaderText="Estado" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
<asp:BoundColumn DataField="Saldo" HeaderText="Saldo" DataFormatString="{0:N2}" />
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible" DataFormatString="{0:N2}" />
<asp:ButtonColumn CommandName="Edit" ButtonType="PushButton" Text="Seleccionar" />
<asp:BoundColumn DataField="Identificador" HeaderText="Identificador" />
</Columns>
</asp:DataGrid>
</form></body></html>
