<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.consulta_vehiculo" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Vehiculos</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" /></td></tr>
</table>
<table>
<tr><td>Identificador</td><td><asp:Label ID="LIdentificador" runat="server" /></td></tr>
<tr><td>Descripcion</td><td><asp:Label ID="LDescripcion" runat="server" /></td></tr>
<tr><td>Placas</td><td><asp:Label ID="LPlacas" runat="server" /></td></tr>
<tr><td>Departamento</td><td><asp:Label ID="LDepto" runat="server" /></td></tr>
<tr><td>Estado</td><td><asp:Label ID="LEstadoOper" runat="server" /></td></tr>
<tr><td>Carga Maxima por Venta</td><td><asp:Label ID="LCargaMax" runat="server" /></td></tr>
<tr><td>Presupuesto por Periodo</td><td><asp:Label ID="LPresupuesto" runat="server" /></td></tr>
<tr><td>Presupuesto Disponible</td><td><asp:Label ID="LCreditoMax" runat="server" /></td></tr>
<tr><td>Tipo de Saldo</td><td><asp:Label ID="LTipoSaldo" runat="server" /></td></tr>
<tr><td>Secuencia de Despacho</td><td><asp:Label ID="LSecDespacho" runat="server" /></td></tr>
<tr><td>Fecha de Caducidad</td><td><asp:Label ID="LFechaCaducidad" runat="server" /></td></tr>
<tr><td>Productos Autorizados</td><td><asp:Label ID="LProductos" runat="server" /></td></tr>
</table>
<input id="BtnRegresar" type="button" value="Regresar" runat="server" />
</form>
</body>
</html>
