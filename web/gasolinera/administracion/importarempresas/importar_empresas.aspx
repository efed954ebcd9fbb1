<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.importar_empresas" %>
<html>
<head>
<title>Importar Empresas</title>
</head>
<body>
<form id="forma" name="forma" method="post" enctype="multipart/form-data" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" Text="Importar Empresas" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
</table>
<asp:Panel ID="PanelArchivo" runat="server">
Archivo (RazonSocial, Siglas, Direccion, Colonia, Ciudad, Estado, CodigoPostal, Telefono, Fax, RFC, TipoEmpresa entre comillas y separados por comas):
<input id="Archivo" type="file" name="Archivo" runat="server" />
<asp:RequiredFieldValidator ID="VArchivo" runat="server" ControlToValidate="Archivo" ErrorMessage="Elija el Archivo" />
</asp:Panel>
<asp:Panel ID="PanelEmpresas" runat="server" Visible="False">
<asp:Label ID="LEmpresas" runat="server" /><br />
<asp:Label ID="LError" runat="server" ForeColor="Red" /><br />
<asp:DataGrid ID="DatosEmpresas" runat="server" AutoGenerateColumns="False" Width="100%">
<Columns>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="Direccion" HeaderText="Direccion"></asp:BoundColumn>
<asp:BoundColumn DataField="Colonia" HeaderText="Colonia"></asp:BoundColumn>
<asp:BoundColumn DataField="Ciudad" HeaderText="Ciudad"></asp:BoundColumn>
<asp:BoundColumn DataField="Estado" HeaderText="Estado"></asp:BoundColumn>
<asp:BoundColumn DataField="CodigoPostal" HeaderText="C.P."></asp:BoundColumn>
<asp:BoundColumn DataField="Telefono" HeaderText="Telefono"></asp:BoundColumn>
<asp:BoundColumn DataField="Fax" HeaderText="Fax"></asp:BoundColumn>
<asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoEmpresa" HeaderText="Tipo"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
<asp:ListBox ID="CResultados" runat="server" Width="100%" />
</asp:Panel>
<asp:Button ID="BtnAtras" runat="server" Text="Atras" Visible="False" CausesValidation="False" />
<asp:Button ID="BtnSiguiente" runat="server" Text="Siguiente" />
<asp:Button ID="BtnFinalizar" runat="server" Text="Finalizar" Visible="False" CausesValidation="False" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
