<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.ventas_combustibles_centro" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<html>
<head>
<title>Selvoto Flotillas - Venta Manual a Centro Selvoto</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body id="Cuerpo" runat="server">
<form id="forma" name="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="Avance" runat="server" />
<input type="hidden" id="submi" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Venta Manual a Centro Selvoto" />
<asp:Label ID="LEstacion" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="NumDepto" runat="server" Visible="False" />
<asp:TextBox ID="NumConductor" runat="server" Visible="False" />
<asp:TextBox ID="NumVehiculo" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<asp:TextBox ID="CNumPosCarga" runat="server" Visible="False" />
<asp:TextBox ID="CPrecio" runat="server" Visible="False" />
<asp:TextBox ID="CIPClientes" runat="server" Visible="False" />
<asp:TextBox ID="CFolio" runat="server" Visible="False" />
<a id="LinkHTML" runat="server"></a>
<asp:Label ID="L" runat="server" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Panel ID="PanelBusqueda" runat="server">
<asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" CausesValidation="False" />
</asp:Panel>
<asp:Label ID="LMensaje" runat="server" />
<asp:Panel ID="PanelEmpresas" runat="server" Visible="False">
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumEmpresa" Visible="False" />
    <asp:BoundColumn DataField="EstadoOper" Visible="False" />
    <asp:BoundColumn DataField="Siglas" HeaderText="Siglas" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="IPClientes" HeaderText="Direccion IP" />
    <asp:BoundColumn HeaderText="Conn" />
    <asp:ButtonColumn ButtonType="PushButton" Text="Elegir" HeaderText="Aceptar" CommandName="Select" />
    <asp:BoundColumn DataField="EstadoOperEmp" Visible="False" />
    <asp:BoundColumn DataField="NumCentro" Visible="False" />
    <asp:BoundColumn DataField="IPClientes" Visible="False" />
  </Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelEmpresa" runat="server" Visible="False">
<asp:Label ID="LRazonSocial" runat="server" />
<asp:Label ID="LSiglas" runat="server" />
<asp:Label ID="LEstadoOperEmp" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
</asp:Panel>
<asp:Panel ID="PanelMovimiento" runat="server" Visible="False">
Monto: <asp:TextBox ID="CMonto" runat="server" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator1" runat="server" ControlToValidate="CMonto" ErrorMessage="*" />
<asp:RangeValidator ID="Rangevalidator1" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0.01" MaximumValue="999999" ErrorMessage="*" />
Producto: <asp:DropDownList ID="CProducto" runat="server" AutoPostBack="True" />
<asp:Label ID="LMensaje2" runat="server" />
Descripcion: <asp:TextBox ID="CDescripcion" runat="server" />
<asp:RequiredFieldValidator ID="RRazonSocial" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="VRazonSocial" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
Fecha: <input type="text" id="CFecha" runat="server" />
<asp:RequiredFieldValidator ID="VFechaCaducidad" runat="server" ControlToValidate="CFecha" ErrorMessage="*" />
Hora: <asp:TextBox ID="CHora" runat="server" />
<asp:RequiredFieldValidator ID="VHoraDeEjecucion" runat="server" ControlToValidate="CHora" ErrorMessage="*" />
<asp:RangeValidator ID="REHora" runat="server" ControlToValidate="CHora" Type="Integer" MinimumValue="0" MaximumValue="2359" ErrorMessage="*" />
<asp:DropDownList ID="CNumDepto" runat="server" />
<asp:CompareValidator ID="REFechaCaducidadMayor" runat="server" ControlToValidate="CFecha" Type="Date" Operator="LessThanEqual" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaCaducidadMenor" runat="server" ControlToValidate="CFecha" Type="Date" Operator="GreaterThanEqual" ErrorMessage="*" />
<cc2:BotonEnviar ID="BtnAceptar" runat="server" Text="Aceptar" TextoEnviando="ESPERE..." />
</asp:Panel>
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Label ID="LUltimoMovimiento" runat="server" />
</form>
</body>
</html>
