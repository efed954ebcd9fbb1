<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_usuarios" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Usuarios</title>
<script type="text/javascript">
// Enter en la búsqueda oprime el botón de buscar.
function submitbuscar(boton) { if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); } }
// Al borrar un usuario su identificador vuelve a la localización que se escribe (1 = existencia, libre).
function cambio_identificador(tipo, identificador, campo) { campo.value = prompt("Localizacion del Identificador " + identificador, "1") || "1"; }
</script>
</head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input id="idenvalidar" type="hidden" runat="server" /><input id="idenvalidar2" type="hidden" runat="server" />
<input id="adaptador" type="hidden" runat="server" /><input id="opcion" type="hidden" runat="server" />
<input id="CLocalizacion" type="hidden" runat="server" value="1" /><input id="Avance" type="hidden" runat="server" value="1" />
<asp:HiddenField ID="hdnAccion" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" /><asp:TextBox ID="CNombre" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuarioMaster" runat="server" Visible="False" />
<asp:Label ID="Titulo" runat="server" /> Usuario: <asp:Label ID="LUsuario" runat="server" />
<br />Buscar <asp:TextBox ID="CBusqueda2" runat="server" Columns="30" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" /> <asp:Button ID="BtnBuscarUsuario" runat="server" Text="Buscar" />
<asp:Button ID="BtnAlta" runat="server" Text="Alta" />
<asp:DataGrid ID="DatosUsuario" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
<Columns>
<asp:BoundColumn DataField="NumUsuario" HeaderText="Num" />
<asp:BoundColumn DataField="EstadoOper" HeaderText="Estado" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
<asp:EditCommandColumn EditText="Seleccionar" ButtonType="PushButton" />
<asp:BoundColumn DataField="Identificador" HeaderText="Identificador" />
</Columns>
</asp:DataGrid>
</form></body></html>
