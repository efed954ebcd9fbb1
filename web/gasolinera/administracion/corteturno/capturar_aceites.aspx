<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.capturar_aceites" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Editar Corte de Turno</title></head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Editar Corte de Turno" /><br />
<div style="display:none">
<asp:TextBox ID="CNumUsuario" runat="server" /><asp:TextBox ID="CNumCorteTurno" runat="server" /><asp:TextBox ID="CNumEs" runat="server" />
</div>
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Corte: <asp:Label ID="LNumCorteTurno" runat="server" /> <asp:Label ID="LDescripcion" runat="server" /> <asp:Label ID="LFecha" runat="server" /><br />
<asp:DataGrid ID="DatosCortes" runat="server" AutoGenerateColumns="false">
<Columns>
<asp:BoundColumn DataField="NumCorteTurno" Visible="false" />
<asp:BoundColumn DataField="NumDespachador" HeaderText="Num" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
<asp:BoundColumn DataField="FechaEdicion" HeaderText="Fecha Edicion" />
<asp:ButtonColumn CommandName="Select" ButtonType="PushButton" Text="Capturar" />
<asp:BoundColumn DataField="ProductosVendidos" HeaderText="Productos" />
</Columns>
</asp:DataGrid>
<asp:Button ID="BtnCerrarCorte" runat="server" Text="Cerrar Corte" OnClientClick="return confirm('Cerrar el corte?');" />
<asp:Button ID="BtnCancela" runat="server" Text="Regresar" />
</form></body></html>
