<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_empresas_factura" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Seleccion de Empresas para Facturacion</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CRazonSocial" runat="server" Visible="False" />
<asp:TextBox ID="CNumMov" runat="server" Visible="False" />
<asp:Label ID="lblEjecutar" runat="server" />
<asp:Label ID="LUsuario" runat="server" />
<asp:TextBox ID="CBusqueda" runat="server" />
<asp:CheckBox ID="Esporadicos" runat="server" Text="Esporadicos" />
<asp:Label ID="lblEjecutar0" runat="server" />
<asp:CheckBox ID="BusquedaDetallada" runat="server" Text="Busqueda Detallada" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:Label ID="lblMensaje" runat="server" />
<asp:Button ID="BtnAlta" runat="server" Text="Alta" CausesValidation="False" />
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
  <Columns>
    <asp:BoundColumn DataField="NumEmpresa" HeaderText="Empresa" />
    <asp:BoundColumn DataField="EstadoOper" Visible="False" />
    <asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social" />
    <asp:BoundColumn DataField="TipoEmpresaDescripcion" HeaderText="Tipo" />
    <asp:ButtonColumn Text="Modificar" CommandName="Delete" />
    <asp:BoundColumn DataField="RFC" HeaderText="RFC" />
    <asp:BoundColumn DataField="Saldo" HeaderText="Saldo" DataFormatString="{0:N2}" />
    <asp:EditCommandColumn EditText="Facturar" />
    <asp:BoundColumn DataField="TipoEmpresa" Visible="False" />
    <asp:BoundColumn DataField="Facturable" Visible="False" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
