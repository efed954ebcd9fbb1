<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.gasolinera_operacion_ventascombustibles_ventas_combustibles_centro_WS" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<html>
<head>
<title>Selvoto Flotillas - Venta Manual a Centro</title>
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
<asp:Label ID="Titulo" runat="server" Text="Venta Manual a Centro" />
<asp:TextBox ID="CProductoSelvoto" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="NumDepto" runat="server" Visible="False" />
<asp:TextBox ID="NumConductor" runat="server" Visible="False" />
<asp:TextBox ID="NumVehiculo" runat="server" Visible="False" />
<asp:TextBox ID="CNumCentro" runat="server" Visible="False" />
<asp:TextBox ID="CIPCentro" runat="server" Visible="False" />
<asp:TextBox ID="CNumES" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresaCentro" runat="server" Visible="False" />
<asp:TextBox ID="CNumDeptoCentro" runat="server" Visible="False" />
<asp:Label ID="lblCentroSelvoto" runat="server" />
<asp:Label ID="LUsuario" runat="server" />
<asp:Panel ID="PanelBusqueda" runat="server">
<asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:HyperLink ID="btnReporteCapturado" runat="server" Text="Reporte de lo Capturado" Target="_blank" />
</asp:Panel>
<asp:Panel ID="PanelEmpresas" runat="server" Visible="False">
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumEmpresa" Visible="False" />
    <asp:BoundColumn DataField="EstadoOper" Visible="False" />
    <asp:BoundColumn DataField="Siglas" HeaderText="Siglas" />
    <asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social" />
    <asp:BoundColumn DataField="RFC" HeaderText="RFC" />
    <asp:BoundColumn DataField="TipoEmpresa" Visible="False" />
    <asp:BoundColumn DataField="Saldo" Visible="False" />
    <asp:BoundColumn DataField="EstadoOperEmp" HeaderText="Estado" />
    <asp:ButtonColumn ButtonType="PushButton" Text="Aceptar" CommandName="Select" />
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
Producto: <asp:DropDownList ID="CProducto" runat="server" AutoPostBack="True" DataTextField="Descrip" DataValueField="Producto" />
<asp:Label ID="LPrecio" runat="server" />
<asp:Label ID="LCodigoProducto" runat="server" />
Monto: <asp:TextBox ID="CMonto" runat="server" />
<asp:RequiredFieldValidator ID="VPrecioProductoB" runat="server" ControlToValidate="CMonto" ErrorMessage="*" />
<asp:RangeValidator ID="REPrecioProductoB" runat="server" ControlToValidate="CMonto" Type="Double" MinimumValue="0.01" MaximumValue="999999" ErrorMessage="*" />
Fecha: <input type="text" id="CFecha" runat="server" />
<asp:RequiredFieldValidator ID="VFechaCaducidad" runat="server" ControlToValidate="CFecha" ErrorMessage="*" />
Hora: <asp:TextBox ID="CHora" runat="server" />
<asp:RequiredFieldValidator ID="VHoraDeEjecucion" runat="server" ControlToValidate="CHora" ErrorMessage="*" />
<asp:RangeValidator ID="REHora" runat="server" ControlToValidate="CHora" Type="Integer" MinimumValue="0" MaximumValue="2359" ErrorMessage="*" />
Descripcion: <asp:TextBox ID="CDescripcion" runat="server" />
<asp:RequiredFieldValidator ID="RRazonSocial" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="VRazonSocial" runat="server" ControlToValidate="CDescripcion" ErrorMessage="*" />
<asp:DropDownList ID="CNumDepto" runat="server" AutoPostBack="True" />
<asp:DropDownList ID="CNumConductor" runat="server" />
<asp:DropDownList ID="CNumVehiculo" runat="server" />
<asp:CheckBox ID="ChkImprimir" runat="server" Text="Imprimir" />
<asp:CheckBox ID="ChkTicket" runat="server" Text="Ticket" />
<asp:CheckBox ID="ChkTicket2" runat="server" Text="Ticket Impresora" />
<asp:CompareValidator ID="REFechaCaducidadMayor" runat="server" ControlToValidate="CFecha" Type="Date" Operator="LessThanEqual" ErrorMessage="*" />
<asp:CompareValidator ID="REFechaCaducidadMenor" runat="server" ControlToValidate="CFecha" Type="Date" Operator="GreaterThanEqual" ErrorMessage="*" />
<asp:Label ID="lblMensaje" runat="server" />
<cc2:BotonEnviar ID="BtnAceptar" runat="server" Text="Aceptar" TextoEnviando="ESPERE..." />
</asp:Panel>
<asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Label ID="LUltimoMovimiento" runat="server" />
</form>
</body>
</html>
