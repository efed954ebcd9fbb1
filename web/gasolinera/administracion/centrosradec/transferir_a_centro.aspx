<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.transferir_a_centro" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Transferir Departamento a Centro Selvoto</title></head>
<body>
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Transferir Departamento a Centro Selvoto" />
<asp:TextBox ID="CSiglas" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
Empresa: <asp:DropDownList ID="EmpresaOrigen" runat="server" AutoPostBack="True" />
<asp:RequiredFieldValidator ID="VEmpresaOrigen" runat="server" ControlToValidate="EmpresaOrigen" ErrorMessage="*" />
Departamento: <asp:DropDownList ID="DeptoOrigen" runat="server" AutoPostBack="True" />
<asp:RequiredFieldValidator ID="VDeptoOrigen" runat="server" ControlToValidate="DeptoOrigen" ErrorMessage="*" />
<asp:DataGrid ID="DatosConductores" runat="server" AutoGenerateColumns="False" AllowPaging="True" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
    <asp:BoundColumn DataField="SobreNombre" HeaderText="SobreNombre" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="DatosVehiculos" runat="server" AutoGenerateColumns="False" AllowPaging="True" Visible="False">
  <Columns>
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Placas" HeaderText="Placas" />
  </Columns>
</asp:DataGrid>
<asp:RadioButtonList ID="RadioDestino" runat="server" AutoPostBack="True">
  <asp:ListItem Value="1" Selected="True">Gasolinera CR a Centro Selvoto (Permanente)</asp:ListItem>
  <asp:ListItem Value="2">Gasolinera Local (Temporal)</asp:ListItem>
</asp:RadioButtonList>
<asp:Label ID="LCentroSelvoto" runat="server" Text="Centro Selvoto" />
<asp:DropDownList ID="CNumCentro" runat="server" />
<asp:CheckBox ID="ChkSeguirUtilizando" runat="server" AutoPostBack="True" Text="Seguir Utilizando en esta Gasolinera" />
<asp:Panel ID="PanelNotas" runat="server">Los Vehiculos y Conductores del Departamento se daran de alta en el Centro Selvoto con el archivo que se genera.</asp:Panel>
<asp:Label ID="lblArchivoTXT" runat="server" Visible="False" />
<asp:Label ID="lblArchivoTXT0" runat="server" />
<asp:Label ID="lblMensaje" runat="server" />
<asp:Button ID="btnDescargarArchivo" runat="server" Text="Descargar Archivo" Visible="False" CausesValidation="False" />
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" />
</form>
</body>
</html>
