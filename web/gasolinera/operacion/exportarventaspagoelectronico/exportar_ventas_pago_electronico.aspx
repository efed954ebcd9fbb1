<%@ Page Language="vb" AutoEventWireup="false" Inherits="gasolinera_operacion_exportarventaspagoelectronico_exportar_ventas_pago_electronico" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<%@ Register TagPrefix="cc3" Namespace="AjaxControlToolkit" Assembly="AjaxControlToolkit" %>
<html>
<head><title>Selvoto Flotillas - Exportar Ventas de Pago Electronico</title>
<script type="text/javascript" src="/privivan/js/Calendar.js"></script>
</head>
<body id="Cuerpo" runat="server">
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<cc3:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<input type="hidden" id="Avance" runat="server" />
<input type="hidden" id="submi" runat="server" />
<asp:Label ID="Titulo" runat="server" Text="Exportar Ventas de Pago Electronico" />
<asp:Label ID="LUsuario" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="NumDepto" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:TextBox ID="txtTipoVenta" runat="server" Visible="False" />
<br />Tipo de Pago Electronico:
<asp:DropDownList ID="ddTipoPagoElectronico" runat="server" AutoPostBack="True" DataTextField="Descripcion" DataValueField="TipoTransaccion" />
<asp:Label ID="lblDependencia" runat="server" Text="Dependencia:" />
<asp:DropDownList ID="ddDependenciaSiggo" runat="server" DataTextField="Descripcion" DataValueField="NumDependencia" />
<br />Fecha y Hora Inicial: <input type="text" id="CFechaInicial" runat="server" onclick="displayCalendar(this);" size="10" />
<asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4" Columns="4" />
Fecha y Hora Final: <input type="text" id="CFechaFinal" runat="server" onclick="displayCalendar(this);" size="10" />
<asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4" Columns="4" />
<asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<br /><asp:Label ID="lblMensaje" runat="server" ForeColor="Red" />
<asp:Panel ID="pnlEmpresaCentroSelvoto" runat="server" Visible="False">
Empresa: <asp:Label ID="lblRazonSocial" runat="server" /> <asp:Label ID="lblSiglas" runat="server" />
<asp:TextBox ID="txtNumEmpresa" runat="server" Visible="False" />
Centro: <asp:Label ID="lblIpClientes" runat="server" />
<br />Empresa en el Centro: <asp:Label ID="lblRazonSocialEmpCentro" runat="server" /> <asp:Label ID="lblSiglasEmpCentro" runat="server" />
Departamento: <asp:DropDownList ID="ddNumDepto" runat="server" DataTextField="Descripcion" DataValueField="NumDepto" />
<asp:DataGrid ID="DatosTicketsExportar" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:TemplateColumn HeaderText="Exportar"><ItemTemplate><asp:CheckBox ID="ChkExportar" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumMov" HeaderText="Folio" />
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha" />
<asp:BoundColumn DataField="Producto" HeaderText="Producto" />
<asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
<asp:BoundColumn DataField="Monto" HeaderText="Monto" />
<asp:BoundColumn DataField="Volumen" HeaderText="Volumen" />
<asp:BoundColumn DataField="Precio" HeaderText="Precio" />
<asp:BoundColumn DataField="Codigo" HeaderText="Codigo" />
</Columns>
</asp:DataGrid>
<cc2:BotonEnviar ID="btnExportar" runat="server" Text="Exportar" />
</asp:Panel>
</form>
</body>
</html>
