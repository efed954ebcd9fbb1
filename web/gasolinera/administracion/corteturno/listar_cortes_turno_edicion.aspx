<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.listar_cortes_turno_edicion" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html><head><title>Edicion de Cortes de Turno</title></head>
<body><form id="forma" runat="server">
<uc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Edicion de Cortes de Turno" /><br />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
<div style="display:none"><asp:TextBox ID="CNumUsuario" runat="server" /><asp:TextBox ID="CNumEs" runat="server" /></div>
Desde: <asp:TextBox ID="CFechaInicial" runat="server" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" />
Hasta: <asp:TextBox ID="CFechaFinal" runat="server" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="false" /><br />
<asp:DataGrid ID="DatosCortes" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="20">
<Columns>
<asp:BoundColumn DataField="NumCorteTurno" HeaderText="Corte" />
<asp:BoundColumn DataField="NumDespachador" HeaderText="Num" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
<asp:BoundColumn DataField="FechaIni" HeaderText="Inicio" />
<asp:BoundColumn DataField="Fecha" HeaderText="Fin" />
<asp:BoundColumn HeaderText="RI" />
<asp:ButtonColumn CommandName="Edit" ButtonType="PushButton" Text="Editar" />
</Columns>
</asp:DataGrid>
</form></body></html>
