<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.importar_deptos2" %>
<html>
<head><title>Selvoto Flotillas - Importar Departamentos de Centro Selvoto</title></head>
<body>
<form id="forma" name="forma" method="post" enctype="multipart/form-data" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Importar Departamentos de Centro Selvoto" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<asp:TextBox ID="CIdentificadores" runat="server" Visible="False" />
<asp:TextBox ID="CIDEN" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
Usuario: <asp:Label ID="LUsuario" runat="server" />
<asp:Panel ID="PanelArchivo" runat="server">
Archivo: <input type="file" id="Archivo" name="Archivo" runat="server" />
<asp:RequiredFieldValidator ID="VArchivo" runat="server" ControlToValidate="Archivo" ErrorMessage="*" />
</asp:Panel>
<asp:Panel ID="PanelIdentificadores" runat="server" Visible="False">
<asp:Panel ID="PanelError" runat="server" Visible="False">
<asp:Label ID="LDuplicado" runat="server" ForeColor="Red" />
<asp:RadioButtonList ID="RadioAccionRealizar" runat="server" AutoPostBack="True">
  <asp:ListItem Value="1">Agregar un numero a los datos repetidos</asp:ListItem>
  <asp:ListItem Value="2">Agregar a la Empresa existente</asp:ListItem>
  <asp:ListItem Value="3">Cancelar</asp:ListItem>
</asp:RadioButtonList>
</asp:Panel>
<asp:Label ID="Label1" runat="server" Text="Datos de la Empresa" />
Razon Social: <asp:Label ID="LRazonSocial" runat="server" />
Siglas: <asp:Label ID="LSiglas" runat="server" />
Direccion: <asp:Label ID="LDireccion" runat="server" />
Ciudad: <asp:Label ID="LCiudad" runat="server" />
Colonia: <asp:Label ID="LColonia" runat="server" />
Estado: <asp:Label ID="LEstado" runat="server" /><asp:Label ID="CEstado" runat="server" Visible="False" />
Codigo Postal: <asp:Label ID="LCodigoPostal" runat="server" />
RFC: <asp:Label ID="LRFC" runat="server" />
Telefono: <asp:Label ID="LTelefono" runat="server" />
CURP: <asp:Label ID="LCURP" runat="server" />
Fax: <asp:Label ID="LFax" runat="server" />
Credito Maximo: <asp:Label ID="LCreditoMaximo" runat="server" />
Codigo de Acceso Remoto: <asp:Label ID="LCodAccesoRem" runat="server" />
Tipo de Empresa: <asp:Label ID="LTipoEmpresa" runat="server" /><asp:Label ID="CTipoEmpresa" runat="server" Visible="False" />
Dias de Credito: <asp:Label ID="LDiasCreditoFact" runat="server" />
Estado de Operacion: <asp:Label ID="LEstadoOper" runat="server" /><asp:Label ID="CEstadoOper" runat="server" Visible="False" />
Numero de Cuenta: <asp:Label ID="LNumeroCuenta" runat="server" />
Facturas Vencidas: <asp:Label ID="LNumFactVencidas" runat="server" />
Conductores: <asp:Label ID="LConductores" runat="server" />
<asp:DataGrid ID="DatosConductor" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Identificador" HeaderText="Identificador" />
    <asp:BoundColumn DataField="Firma" HeaderText="Firma" />
    <asp:BoundColumn DataField="Departamento" HeaderText="Departamento" />
    <asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
    <asp:BoundColumn DataField="SobreNombre" HeaderText="SobreNombre" />
    <asp:BoundColumn DataField="CargaMax" HeaderText="CargaMax" />
    <asp:BoundColumn DataField="CreditoMax" HeaderText="CreditoMax" />
    <asp:BoundColumn DataField="EstadoOper" HeaderText="EstadoOper" />
    <asp:BoundColumn DataField="CargaMaxPeriodo" HeaderText="CargaMaxPeriodo" />
    <asp:BoundColumn DataField="TipoPeriodo" HeaderText="TipoPeriodo" />
    <asp:BoundColumn DataField="SecDespacho" HeaderText="SecDespacho" />
    <asp:BoundColumn DataField="FechaCaducidad" HeaderText="FechaCaducidad" />
    <asp:BoundColumn DataField="UnidadDeSaldo" HeaderText="UnidadDeSaldo" />
    <asp:BoundColumn DataField="TipoSaldo" HeaderText="TipoSaldo" />
    <asp:BoundColumn DataField="DiasAut" HeaderText="DiasAut" />
    <asp:BoundColumn DataField="DiasAutSem" HeaderText="DiasAutSem" />
    <asp:BoundColumn DataField="HorasAut" HeaderText="HorasAut" />
    <asp:BoundColumn DataField="ProductosAutorizados" HeaderText="ProductosAutorizados" />
  </Columns>
</asp:DataGrid>
Vehiculos: <asp:Label ID="LVehiculos" runat="server" />
<asp:DataGrid ID="DatosVehiculo" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Identificador" HeaderText="Identificador" />
    <asp:BoundColumn DataField="Firma" HeaderText="Firma" />
    <asp:BoundColumn DataField="Departamento" HeaderText="Departamento" />
    <asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
    <asp:BoundColumn DataField="SobreNombre" HeaderText="SobreNombre" />
    <asp:BoundColumn DataField="CargaMax" HeaderText="CargaMax" />
    <asp:BoundColumn DataField="CreditoMax" HeaderText="CreditoMax" />
    <asp:BoundColumn DataField="EstadoOper" HeaderText="EstadoOper" />
    <asp:BoundColumn DataField="CargaMaxPeriodo" HeaderText="CargaMaxPeriodo" />
    <asp:BoundColumn DataField="TipoPeriodo" HeaderText="TipoPeriodo" />
    <asp:BoundColumn DataField="SecDespacho" HeaderText="SecDespacho" />
    <asp:BoundColumn DataField="FechaCaducidad" HeaderText="FechaCaducidad" />
    <asp:BoundColumn DataField="UnidadDeSaldo" HeaderText="UnidadDeSaldo" />
    <asp:BoundColumn DataField="TipoSaldo" HeaderText="TipoSaldo" />
    <asp:BoundColumn DataField="DiasAut" HeaderText="DiasAut" />
    <asp:BoundColumn DataField="DiasAutSem" HeaderText="DiasAutSem" />
    <asp:BoundColumn DataField="HorasAut" HeaderText="HorasAut" />
    <asp:BoundColumn DataField="ProductosAutorizados" HeaderText="ProductosAutorizados" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelResultados" runat="server" Visible="False">
<asp:Label ID="LResultadosIden" runat="server" /><br />
<asp:ListBox ID="CResultadosIden" runat="server" />
<asp:Label ID="LResultadosCond" runat="server" /><br />
<asp:ListBox ID="CResultadosCond" runat="server" />
<asp:Label ID="LResultadosVehi" runat="server" /><br />
<asp:ListBox ID="CResultadosVehi" runat="server" />
<asp:Button ID="BtnBitacora" runat="server" Text="Bitacora" CausesValidation="False" />
</asp:Panel>
<asp:Button ID="BtnAtras" runat="server" Text="Atras" Visible="False" CausesValidation="False" />
<asp:Button ID="BtnSiguiente" runat="server" Text="Siguiente" />
<asp:Button ID="BtnFinalizar" runat="server" Text="Finalizar" Visible="False" CausesValidation="False" />
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</form>
</body>
</html>
