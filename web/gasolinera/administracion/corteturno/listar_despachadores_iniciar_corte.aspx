<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_despachadores_iniciar_corte" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Iniciar Turno</title>
<script type="text/javascript">
function submitbuscar(boton) { if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); } }
</script>
</head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Iniciar Turno" /><br />
<asp:TextBox ID="CNumDespachador" runat="server" style="display:none" />
<asp:TextBox ID="CNumUsuario" runat="server" style="display:none" />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Buscar <asp:TextBox ID="CBusqueda2" runat="server" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" />
<asp:Button ID="BtnBuscarDespachador" runat="server" Text="Buscar" /><br />
<asp:DataGrid ID="DatosDespachador" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="15">
<Columns>
<asp:BoundColumn DataField="NumDesp" HeaderText="Num" />
<asp:BoundColumn DataField="EstadoOper" HeaderText="Estado" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible" DataFormatString="{0:N2}" />
<asp:BoundColumn DataField="Identificador" HeaderText="Identificador" />
<asp:ButtonColumn CommandName="Edit" ButtonType="PushButton" Text="Iniciar Turno" />
</Columns>
</asp:DataGrid>
</form></body></html>
