<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.reportes_remoto" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="uc1" Namespace="ASP" Assembly="privivan.Web" %>
<html>
<head><title>Sistema Selvoto REMOTO - Reportes</title>
<LINK href="/privivan/css/Estilo1.css" rel="stylesheet"></LINK></head>
<body>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<asp:Label ID="Titulo" runat="server">Reportes de la Empresa</asp:Label>
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumCondVehi" runat="server" Visible="False" />
<asp:TextBox ID="CondVehi" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="CTipoReporteAux" runat="server" Visible="False" />
<asp:TextBox ID="TTipoReporte" runat="server" Visible="False" />
<table>
<tr><td>Usuario:</td><td><asp:Label ID="LUsuario" runat="server" /></td><td>Base de Datos:</td><td><asp:LinkButton ID="LBD" runat="server" CausesValidation="False" /></td></tr>
<tr><td>Razon Social</td><td><asp:Label ID="CRazonSocial" runat="server" /></td><td>Nombre Corto</td><td><asp:Label ID="CSiglas" runat="server" /></td></tr>
<tr><td>RFC</td><td><asp:Label ID="CRFC" runat="server" /></td><td>Saldo</td><td><asp:Label ID="CSaldo" runat="server" /></td></tr>
<tr><td>Tipo</td><td><asp:Label ID="CTipoEmpresa" runat="server" /></td><td>Estado</td><td><asp:Label ID="CEstadoOper" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Label ID="CNumConductores" runat="server" /></td><td colspan="2"><asp:Label ID="CNumVehiculos" runat="server" /></td></tr>
</table>
<asp:Panel ID="PanelDatosCondVehi" runat="server" Visible="False">
<asp:Label ID="LDatosCondVehi" runat="server" />
<table>
<tr><td>Nombre</td><td><asp:Label ID="LNombre" runat="server" /></td><td>Sobrenombre</td><td><asp:Label ID="LSobreNombre" runat="server" /></td></tr>
<tr><td>Disponible</td><td><asp:Label ID="LDisponible" runat="server" /></td><td>Departamento</td><td><asp:Label ID="LDepartamento" runat="server" /></td></tr>
</table>
<asp:Button ID="BtnCambiarCondVehi" runat="server" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="Panel1" runat="server">
<asp:Panel ID="PanelTipoReporte" runat="server">
<asp:LinkButton ID="LinkverPersonalizados" runat="server" CausesValidation="False">Reportes Personalizados</asp:LinkButton>
<asp:RadioButtonList ID="TipoReporte" runat="server" AutoPostBack="True" CausesValidation="False">
<asp:ListItem Value="0" Selected="True">Estado de Cuenta</asp:ListItem>
<asp:ListItem Value="1">Movimientos por Conductor</asp:ListItem>
<asp:ListItem Value="2">Movimientos por Vehiculo</asp:ListItem>
<asp:ListItem Value="9">Rendimiento de los Vehiculos</asp:ListItem>
<asp:ListItem Value="3">Movimientos</asp:ListItem>
<asp:ListItem Value="4">Cargos</asp:ListItem>
<asp:ListItem Value="5">Ventas de un Conductor</asp:ListItem>
<asp:ListItem Value="6">Ventas de un Vehiculo</asp:ListItem>
<asp:ListItem Value="10">Rendimiento de un Vehiculo</asp:ListItem>
<asp:ListItem Value="7">Facturas Agrupadas</asp:ListItem>
<asp:ListItem Value="8">Facturas</asp:ListItem>
<asp:ListItem Value="11">Lista de Precios</asp:ListItem>
<asp:ListItem Value="12">Estado de Cuenta Rapido</asp:ListItem>
<asp:ListItem Value="13">Estado de Cuenta Flotilla</asp:ListItem>
<asp:ListItem Value="14">Bitacora</asp:ListItem>
<asp:ListItem Value="15">Relacion de Credito</asp:ListItem>
<asp:ListItem Value="16">Archivo de Texto</asp:ListItem>
</asp:RadioButtonList>
<asp:Panel ID="PanelFechas" runat="server">
Fecha Inicial <input type="text" id="CFechaInicial" runat="server" size="10" /> Hora <asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4" Columns="4" />
<asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*" Display="Dynamic" />
<asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*" Display="Dynamic" />
<asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" Display="Dynamic" />
<asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="[0-2]?[0-9][0-5][0-9]" ErrorMessage="Hora no valida" Display="Dynamic" /><br>
Fecha Final <input type="text" id="CFechaFinal" runat="server" size="10" /> Hora <asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4" Columns="4" />
<asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*" Display="Dynamic" />
<asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*" Display="Dynamic" />
<asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" Display="Dynamic" />
<asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="[0-2]?[0-9][0-5][0-9]" ErrorMessage="Hora no valida" Display="Dynamic" />
<asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="CFechaFinal" ControlToCompare="CFechaInicial" Operator="GreaterThanEqual" Type="Date" ErrorMessage="La fecha final es menor que la inicial" Display="Dynamic" />
</asp:Panel>
<asp:Panel ID="PanelTexto" runat="server" Visible="False">
<asp:CheckBox ID="ChkConsumos" runat="server" Text="Consumos" /> <asp:CheckBox ID="ChkFacturacion" runat="server" Text="Facturacion" />
</asp:Panel>
<asp:Panel ID="PanelFechaFact" runat="server" Visible="False">
<asp:RadioButtonList ID="CAgrupado" runat="server" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="True">Por Conductor</asp:ListItem>
<asp:ListItem Value="2">Por Vehiculo</asp:ListItem>
<asp:ListItem Value="3">Por Departamento</asp:ListItem>
</asp:RadioButtonList>
</asp:Panel>
<asp:Panel ID="PanelSoloConductores" runat="server" Visible="False"><asp:CheckBox ID="ChkSoloConductores" runat="server" Text="Solo Conductores" /></asp:Panel>
<asp:Panel ID="PanelSoloVehiculos" runat="server" Visible="False"><asp:CheckBox ID="ChkSoloVehiculos" runat="server" Text="Solo Vehiculos" /></asp:Panel>
<asp:Panel ID="PanelDetallado" runat="server"><asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado" /></asp:Panel>
<asp:Panel ID="PanelSoloFacturasEmpresas" runat="server" Visible="False"><asp:CheckBox ID="chkSoloFacturasEmpresas" runat="server" Text="Solo Facturas de Empresas" /></asp:Panel>
<asp:Panel ID="PanelEnGrafico" runat="server" Visible="False"><asp:CheckBox ID="ChkEnGrafico" runat="server" Text="En Grafico" /></asp:Panel>
<asp:Panel ID="PanelPrecios" runat="server" Visible="False">
<asp:DataGrid ID="DatosProductos" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:BoundColumn DataField="Descripcion" HeaderText="Producto" />
<asp:BoundColumn DataField="Precio" HeaderText="Precio" DataFormatString="{0:C}" />
</Columns>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="PanelBitacora" runat="server" Visible="False">
Conductor <asp:DropDownList ID="CNumConductor" runat="server" /> Vehiculo <asp:DropDownList ID="CNumVehiculo" runat="server" />
<asp:CheckBox ID="ChkBitacoraCombinada" runat="server" Text="Bitacora Combinada" />
</asp:Panel>
<asp:Panel ID="PanelRelacionCredito" runat="server" Visible="False">
Hasta <input type="text" id="CFechaHasta" runat="server" size="10" /> Hora <asp:TextBox ID="CHoraHasta" runat="server" MaxLength="4" Columns="4" />
<asp:RequiredFieldValidator ID="VFechaHasta" runat="server" ControlToValidate="CFechaHasta" ErrorMessage="*" Display="Dynamic" />
<asp:RequiredFieldValidator ID="VHoraHasta" runat="server" ControlToValidate="CHoraHasta" ErrorMessage="*" Display="Dynamic" />
<asp:CompareValidator ID="REFechaHasta" runat="server" ControlToValidate="CFechaHasta" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" Display="Dynamic" />
<asp:RegularExpressionValidator ID="REHoraHasta" runat="server" ControlToValidate="CHoraHasta" ValidationExpression="[0-2]?[0-9][0-5][0-9]" ErrorMessage="Hora no valida" Display="Dynamic" />
</asp:Panel>
<asp:Panel ID="PanelTexto2" runat="server" Visible="False">
Formato <asp:DropDownList ID="CNumFormato" runat="server" />
<asp:CheckBoxList ID="ChkTexto" runat="server" RepeatDirection="Horizontal">
<asp:ListItem Value="0">Abonos</asp:ListItem>
<asp:ListItem Value="1">Cargos</asp:ListItem>
<asp:ListItem Value="3">Ventas</asp:ListItem>
</asp:CheckBoxList>
</asp:Panel>
<asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" /> <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False" />
</asp:Panel>
<asp:Panel ID="PanelCondVehi" runat="server" Visible="False">
<asp:TextBox ID="CBusqueda2" runat="server" /> <asp:Button ID="BtnBuscar" runat="server" Text="Buscar" CausesValidation="False" />
<asp:DataGrid ID="DatosCondVehi" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
<Columns>
<asp:BoundColumn DataField="NumCondVehi" HeaderText="Num" />
<asp:BoundColumn DataField="EstadoOper" HeaderText="Estado" />
<asp:BoundColumn DataField="SobreNombre" HeaderText="Sobrenombre/Placas" />
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre/Descripcion" />
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible" />
<asp:BoundColumn DataField="Depto" HeaderText="Departamento" />
<asp:ButtonColumn Text="Elegir" CommandName="Select" />
<asp:BoundColumn DataField="UnidadDeSaldo" HeaderText="Unidad" />
</Columns>
</asp:DataGrid>
<asp:Button ID="BtnRegresar" runat="server" Text="Regresar" CausesValidation="False" />
</asp:Panel>
</asp:Panel>
<asp:Panel ID="PanelPersonalizados" runat="server" Visible="False">
<asp:LinkButton ID="Linkbutton1" runat="server" CausesValidation="False">Reportes Estandar</asp:LinkButton>
<asp:RadioButtonList ID="TipoReportePersonalizado" runat="server" AutoPostBack="True" CausesValidation="False" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte1" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte2" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte3" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte4" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte5" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte6" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte7" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte8" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte9" runat="server" />
<uc1:controles_condicion_reporte_ascx ID="Condicion_reporte10" runat="server" />
<asp:Panel ID="Panel2" runat="server" Visible="False">
<asp:TextBox ID="Textbox1" runat="server" /> <asp:TextBox ID="Textbox2" runat="server" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="Textbox1" ErrorMessage="*" Display="Dynamic" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator3" runat="server" ControlToValidate="Textbox2" ErrorMessage="*" Display="Dynamic" />
<asp:CompareValidator ID="Comparevalidator2" runat="server" ControlToValidate="Textbox1" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" Display="Dynamic" />
<asp:RegularExpressionValidator ID="Regularexpressionvalidator1" runat="server" ControlToValidate="Textbox2" ValidationExpression="[0-2]?[0-9][0-5][0-9]" ErrorMessage="Hora no valida" Display="Dynamic" />
<asp:TextBox ID="Textbox3" runat="server" /> <asp:TextBox ID="Textbox4" runat="server" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator4" runat="server" ControlToValidate="Textbox3" ErrorMessage="*" Display="Dynamic" />
<asp:RequiredFieldValidator ID="Requiredfieldvalidator5" runat="server" ControlToValidate="Textbox4" ErrorMessage="*" Display="Dynamic" />
<asp:CompareValidator ID="Comparevalidator3" runat="server" ControlToValidate="Textbox3" Operator="DataTypeCheck" Type="Date" ErrorMessage="Fecha no valida" Display="Dynamic" />
<asp:RegularExpressionValidator ID="Regularexpressionvalidator2" runat="server" ControlToValidate="Textbox4" ValidationExpression="[0-2]?[0-9][0-5][0-9]" ErrorMessage="Hora no valida" Display="Dynamic" />
</asp:Panel>
<asp:Button ID="BtnAcepta" runat="server" Text="Aceptar" CausesValidation="False" /> <asp:Button ID="BtnCancela" runat="server" Text="Cancelar" CausesValidation="False" />
</asp:Panel>
</form>
</body>
</html>
