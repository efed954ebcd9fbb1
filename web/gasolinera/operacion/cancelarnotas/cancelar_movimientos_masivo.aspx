<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.gasolinera_operacion_cancelarnotas_cancelar_movimientos_masivo" %>
<%@ Register TagPrefix="cc2" Namespace="BtnVELLARO" Assembly="privivan.Web" %>
<html>
<head><title>Transferencia de Movimientos</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="adaptador" type="hidden" name="adaptador" runat="server" />
<input id="opcion" type="hidden" name="opcion" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumES" runat="server" Visible="False" />
<asp:TextBox ID="CNumDeptoDestino" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" Text="Transferencia de Movimientos" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
</table>
<asp:Panel ID="PanelEmpresas" runat="server">
Empresa <asp:Label ID="lblBusquedaEmpresa" runat="server" Text="Origen" />: <asp:TextBox ID="CBusqueda" runat="server" />
<asp:Button ID="btnBuscarEmpresa" runat="server" Text="Buscar" CausesValidation="False" />
<asp:Label ID="lblSeleccioneEmpresa" runat="server" Text="Seleccione Empresa ORIGEN" />
<asp:Label ID="lblMensajeEmpresas" runat="server" ForeColor="Red" />
<asp:DataGrid ID="DatosEmpresa" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" Width="100%">
<Columns>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
<asp:BoundColumn DataField="RazonSocial" HeaderText="Razon Social"></asp:BoundColumn>
<asp:BoundColumn DataField="RFC" HeaderText="RFC"></asp:BoundColumn>
<asp:BoundColumn DataField="Saldo" HeaderText="Saldo"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoEmpresa" HeaderText="Tipo"></asp:BoundColumn>
<asp:BoundColumn DataField="FechaUltCargo" HeaderText="Ult. Cargo"></asp:BoundColumn>
<asp:BoundColumn DataField="NumDepto" HeaderText="Depto."></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Edit"></asp:ButtonColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</asp:Panel>
<asp:Panel ID="Panel" runat="server" Visible="False">
<table>
<tr><td>Origen:</td><td><asp:Label ID="LRazonSocial" runat="server" /> (<asp:Label ID="LSiglas" runat="server" />) <asp:Label ID="LRFC" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" Text="0" /></td></tr>
<tr><td>Destino:</td><td><asp:Label ID="lblRazonSocialDestino" runat="server" /> (<asp:Label ID="lblSiglasDestino" runat="server" />) <asp:Label ID="lblRFCDestino" runat="server" />
<asp:TextBox ID="CNumEmpresaDestino" runat="server" Visible="False" /></td></tr>
<tr><td>Folios:</td><td><asp:Label ID="lblNumMovs" runat="server" /></td></tr>
</table>
</asp:Panel>
<asp:Panel ID="pnlTransferencia" runat="server" Visible="False">
Folio: <asp:TextBox ID="CBusquedaMov" runat="server" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="CBusquedaMov" ValidationExpression="\d+" ErrorMessage="Folio no valido" />
<asp:Button ID="BtnBuscar" runat="server" Text="Agregar" />
<asp:Button ID="BtnCancel" runat="server" Text="Cancelar" CausesValidation="False" />
<asp:Label ID="lblMensaje" runat="server" ForeColor="Red" />
<asp:DataGrid ID="DatosTicketsFacturar" runat="server" AutoGenerateColumns="False" Width="100%">
<Columns>
<asp:TemplateColumn HeaderText="Transferir"><ItemTemplate><asp:CheckBox ID="ChkTransferir" runat="server" Checked="True" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumMov" HeaderText="Folio"></asp:BoundColumn>
<asp:BoundColumn DataField="Producto" HeaderText="Producto"></asp:BoundColumn>
<asp:BoundColumn DataField="Volumen" HeaderText="Cantidad"></asp:BoundColumn>
<asp:BoundColumn DataField="Despachador" HeaderText="Despachador"></asp:BoundColumn>
<asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:c}"></asp:BoundColumn>
<asp:BoundColumn DataField="Fecha" HeaderText="Fecha"></asp:BoundColumn>
<asp:BoundColumn DataField="NumPosCarga" HeaderText="Bomba"></asp:BoundColumn>
<asp:BoundColumn DataField="NumEs" HeaderText="Es"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
<cc2:BotonEnviar ID="BtnTransferir" runat="server" Text="Transferir" Visible="False" />
</asp:Panel>
</form>
</body>
</html>
