<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.transferir_a_centro2" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Transferir Empresa a Centro Selvoto</title></head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Transferir Empresa a Centro Selvoto" />
<asp:TextBox ID="CSiglas" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:CheckBox ID="ChkFiltrarEmpresasVacias" runat="server" AutoPostBack="True" Text="Solo Empresas con Identificadores" />
Empresa: <asp:DropDownList ID="EmpresaOrigen" runat="server" AutoPostBack="True" />
<asp:RequiredFieldValidator ID="VEmpresaOrigen" runat="server" ControlToValidate="EmpresaOrigen" ErrorMessage="*" />
<asp:Label ID="Label1" runat="server" Text="Datos de la Empresa" />
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LDireccion" runat="server" />
<asp:Label ID="LCiudad" runat="server" />
<asp:Label ID="LColonia" runat="server" />
<asp:Label ID="LEstado" runat="server" />
<asp:Label ID="LCodigoPostal" runat="server" />
<asp:Label ID="LRFC" runat="server" />
<asp:Label ID="LTelefono" runat="server" />
<asp:Label ID="LCURP" runat="server" />
<asp:Label ID="LFax" runat="server" />
<asp:Label ID="LCreditoMaximo" runat="server" />
<asp:Label ID="LCodAccesoRem" runat="server" />
<asp:Label ID="LTipoEmpresa" runat="server" />
<asp:Label ID="LDiasCreditoFact" runat="server" />
<asp:Label ID="LEstadoOper" runat="server" />
<asp:Label ID="LNumConductores" runat="server" />
<asp:Label ID="LNumFactVencidas" runat="server" />
<asp:Label ID="LNumVehiculos" runat="server" />
<asp:Label ID="LNumeroCuenta" runat="server" />
<asp:DataGrid ID="DatosConductores" runat="server" AutoGenerateColumns="False" AllowPaging="True" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
    <asp:BoundColumn DataField="SobreNombre" HeaderText="SobreNombre" />
    <asp:BoundColumn DataField="Departamento" HeaderText="Departamento" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="DatosVehiculos" runat="server" AutoGenerateColumns="False" AllowPaging="True" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Placas" HeaderText="Placas" />
    <asp:BoundColumn DataField="Departamento" HeaderText="Departamento" />
  </Columns>
</asp:DataGrid>
<asp:RadioButtonList ID="RadioDestino" runat="server" AutoPostBack="True">
  <asp:ListItem Value="1" Selected="True">Gasolinera CR a Centro Selvoto (Permanente)</asp:ListItem>
  <asp:ListItem Value="2">Gasolinera Local (Temporal)</asp:ListItem>
</asp:RadioButtonList>
<asp:Label ID="LCentroSelvoto" runat="server" Text="Centro Selvoto" />
<asp:DropDownList ID="CNumCentro" runat="server" />
<asp:CheckBox ID="ChkSeguirUtilizando" runat="server" AutoPostBack="True" Text="Seguir Utilizando en esta Gasolinera" />
<asp:CheckBox ID="ChkConfirmacion" runat="server" Text="Ver el Archivo" />
<asp:Panel ID="PanelNotas" runat="server">Los Vehiculos y Conductores de la Empresa se daran de alta en el Centro Selvoto con el archivo que se genera.</asp:Panel>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
</form>
</body>
</html>
