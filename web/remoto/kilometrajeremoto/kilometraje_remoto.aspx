<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.kilometraje_remoto" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
<title>Sistema Selvoto REMOTO</title>
<LINK href="/privivan/css/Estilo1.css" rel="stylesheet"></LINK>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" method="post" runat="server">
<input id="Bandera" type="hidden" name="Bandera" runat="server" />
<input id="BanderaK" type="hidden" name="BanderaK" runat="server" />
<asp:HiddenField ID="hdnKilometrajeANT" runat="server" />
<table class="TablaPrincipal" align="center">
<tr><td align="middle"><asp:Label ID="Titulo" runat="server"></asp:Label></td></tr>
<tr><td>Usuario: <asp:Label ID="LUsuario" runat="server"></asp:Label></td></tr>
<tr><td>Movimiento:
<asp:TextBox ID="CBusquedaMov" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="CBusquedaMov" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="CBusquedaMov" ValidationExpression="\d+" ErrorMessage="*"></asp:RegularExpressionValidator>
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar"></asp:Button>
<asp:Button ID="BtnCancel" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
<asp:LinkButton ID="LinkManual" runat="server" CausesValidation="False">Captura Manual</asp:LinkButton>
</td></tr>
<tr><td>
<asp:Panel ID="Panel" runat="server" Visible="False">
<table class="TablaAncha" align="center">
<tr><td>Razon Social</td><td><asp:Label ID="LRazonSocial" runat="server"></asp:Label></td><td>Siglas</td><td><asp:Label ID="LSiglas" runat="server"></asp:Label></td></tr>
<tr><td>Tipo Movimiento</td><td><asp:Label ID="LTipoMov" runat="server"></asp:Label></td><td>Departamento</td><td><asp:Label ID="LDepartamento" runat="server"></asp:Label></td></tr>
<tr><td>Descripcion</td><td><asp:Label ID="LDescripcion" runat="server"></asp:Label></td><td>Vehiculo</td><td><asp:Label ID="LVehiculo" runat="server"></asp:Label></td></tr>
<tr><td>Fecha</td><td><asp:Label ID="LFecha" runat="server"></asp:Label></td><td>Conductor</td><td><asp:Label ID="LConductor" runat="server"></asp:Label></td></tr>
<tr><td>Producto</td><td><asp:Label ID="LProducto" runat="server"></asp:Label></td><td>Usuario</td><td><asp:Label ID="LUsuarioMov" runat="server"></asp:Label></td></tr>
<tr><td>Volumen</td><td><asp:Label ID="LVolumen" runat="server"></asp:Label></td><td>Despachador</td><td><asp:Label ID="LDespachador" runat="server"></asp:Label></td></tr>
<tr><td>Monto</td><td><asp:Label ID="LMonto" runat="server"></asp:Label></td><td><asp:Label ID="LKilometraje1" runat="server"></asp:Label></td><td></td></tr>
<tr><td><asp:Label ID="LKilometraje2" runat="server"></asp:Label></td><td colspan="3">
<asp:TextBox ID="CKilometraje" runat="server"></asp:TextBox>
<asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="CKilometraje" ErrorMessage="*"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="Regularexpressionvalidator2" runat="server" ControlToValidate="CKilometraje" ValidationExpression="\d+(\.\d+)?" ErrorMessage="*"></asp:RegularExpressionValidator>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar"></asp:Button>
<asp:Button ID="BtnEliminar" runat="server" Text="Eliminar" CausesValidation="False"></asp:Button>
</td></tr>
</table>
</asp:Panel>
<asp:Panel ID="PanelNo" runat="server" Visible="False">No existe el movimiento</asp:Panel>
</td></tr>
</table>
</form>
</body>
</html>
