<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.listar_solo_facturas1" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head><title>Selvoto Flotillas - Mantenimiento de Facturas</title>
<script type="text/javascript">
function combo(c, NumFactura, NumSerie, TipoFactura, TipoBusqueda, Factura, NumEmpresa, Pagina, NumEs) {
  var q = 'NumFactura=' + NumFactura + '&NumSerie=' + NumSerie + '&NumEmpresa=' + NumEmpresa + '&tipobusqueda=' + TipoBusqueda +
          '&FacturaInicial=' + document.getElementById('CFacturaInicial').value + '&FacturaFinal=' + document.getElementById('CFacturaFinal').value;
  var r = '/privivan/facturacion/mantenimiento_facturas/';
  switch (c.value) {
    case '81': if (TipoFactura == 5 || TipoFactura == 6) { location.href = r + 'Cancelar_Factura_Vales.aspx?' + q; break; }
               if (confirm('Cancelar la factura ' + Factura + '?')) location.href = r + 'Cancelar_Factura.aspx?' + q + '&serie_factura=' + Factura + '&tipofactura=' + TipoFactura + '&desmarcar=0&pagina=' + Pagina; break;
    case '90': if (confirm('Cancelar la factura ' + Factura + ' y liberar sus ventas?')) location.href = r + 'Cancelar_Factura.aspx?' + q + '&serie_factura=' + Factura + '&tipofactura=' + TipoFactura + '&desmarcar=1&pagina=' + Pagina; break;
    case '83': location.href = r + 'reimpresion_factura.aspx?' + q + '&Serie_Factura=' + Factura + '&NuevoFolio=' + (confirm('Reimprimir con nuevo folio?') ? '1' : '0'); break;
    case '87': location.href = r + 'pago_facturas.aspx?' + q; break;
    case '89': location.href = r + 'factura.aspx?' + q; break;
    case '154': if (confirm('Nota de credito para la factura ' + Factura + '?')) location.href = r + 'Nota_Credito.aspx?' + q; break;
  }
  c.selectedIndex = 0;
}
function VerFactura(Archivo, Carpeta) {
  window.open('/FE-PDF/' + Carpeta + '/' + Archivo, 'FacturaElectronica', '');
}
</script>
</head>
<body>
<%If Session("mensaje") = "1" Then%><script language="javascript">
      pag=window.showModalDialog('/privivan/comunes/mensajes.asp?mensaje1=<%=Session("mensaje1")%>&mensaje2=<%=Session("mensaje2")%>&mensaje3=<%=Session("mensaje3")%>&mensaje4=<%=Session("mensaje4")%>','message','dialogHeight: 290px; dialogWidth: 350px; dialogTop: 150px; dialogLeft: 150px; edge: Sunken; center: Yes; help: No; resizable: No; status: No;');
</script><%
  Session("mensaje") = "" : Session("mensaje1") = "" : Session("mensaje2") = "" : Session("mensaje3") = "" : Session("mensaje4") = ""
End If%>
<form id="forma" method="post" runat="server">
<cc1:msgBox ID="Mensaje" runat="server" />
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="adaptador" runat="server" />
<input type="hidden" id="opcion" runat="server" />
<asp:Label ID="Titulo" runat="server">Mantenimiento de Facturas</asp:Label>
<asp:DropDownList ID="Combo" runat="server" Visible="False" />
<asp:TextBox ID="Bandera" runat="server" Visible="False" />
<asp:TextBox ID="CNumEs" runat="server" Visible="False" />
<asp:Label ID="lblEjecutar" runat="server" />
<asp:TextBox ID="CCancelarFacturasPropias" runat="server" Visible="False" Text="0" />
<asp:TextBox ID="CCancelarFacturasTodas" runat="server" Visible="False" Text="0" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:Label ID="LUsuario" runat="server" />
<asp:DropDownList ID="CNumSerie" runat="server" />
<asp:TextBox ID="CFacturaInicial" runat="server" />
<asp:RequiredFieldValidator ID="VFacturaInicial" runat="server" ControlToValidate="CFacturaInicial" ErrorMessage="Factura Inicial" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REFacturaInicial" runat="server" ControlToValidate="CFacturaInicial" Type="Integer" MinimumValue="0" MaximumValue="999999999" ErrorMessage="Factura Inicial" Display="Dynamic">*</asp:RangeValidator>
<asp:TextBox ID="CFacturaFinal" runat="server" />
<asp:RequiredFieldValidator ID="VFacturaFinal" runat="server" ControlToValidate="CFacturaFinal" ErrorMessage="Factura Final" Display="Dynamic">*</asp:RequiredFieldValidator>
<asp:RangeValidator ID="REFacturaFinal" runat="server" ControlToValidate="CFacturaFinal" Type="Integer" MinimumValue="0" MaximumValue="999999999" ErrorMessage="Factura Final" Display="Dynamic">*</asp:RangeValidator>
<asp:CompareValidator ID="CmpFacturas" runat="server" ControlToValidate="CFacturaFinal" ControlToCompare="CFacturaInicial" Operator="GreaterThanEqual" Type="Integer" ErrorMessage="La Factura Final debe ser mayor o igual a la Inicial" Display="Dynamic">*</asp:CompareValidator>
<asp:Button ID="BtnBuscarFactura" runat="server" Text="Buscar" />
<asp:Button ID="BtnBuscarPorEmpresa" runat="server" Text="Buscar por Empresa" CausesValidation="False" />
<asp:Label ID="lblMensaje" runat="server" />
<asp:DataGrid ID="DatosFacturas" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20">
  <Columns>
    <asp:BoundColumn DataField="NumFactura" Visible="False" />
    <asp:BoundColumn DataField="NumSerie" Visible="False" />
    <asp:TemplateColumn HeaderText="Factura"><ItemTemplate><asp:Label ID="lblFactura" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "Factura") %>' /></ItemTemplate></asp:TemplateColumn>
    <asp:ButtonColumn DataTextField="Siglas" HeaderText="Empresa" CommandName="Delete" />
    <asp:BoundColumn DataField="Concepto" HeaderText="Concepto" />
    <asp:BoundColumn DataField="Adeudo" HeaderText="Adeudo" DataFormatString="{0:C}" />
    <asp:BoundColumn DataField="Monto" HeaderText="Monto" DataFormatString="{0:C}" />
    <asp:TemplateColumn HeaderText="Reportes" />
    <asp:TemplateColumn HeaderText="Opcion"><ItemTemplate><asp:DropDownList ID="COpcion" runat="server" /><asp:Label ID="lblCorreoEnviado" runat="server" /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="Cancelada" Visible="False" />
    <asp:BoundColumn DataField="TipoFactura" Visible="False" />
    <asp:BoundColumn DataField="NumEmpresa" Visible="False" />
    <asp:BoundColumn DataField="SerieElectronica" Visible="False" />
    <asp:BoundColumn DataField="VerificadaCFD" Visible="False" />
    <asp:BoundColumn DataField="VerificadaCCFD" Visible="False" />
    <asp:BoundColumn DataField="NombreArchivo" Visible="False" />
    <asp:BoundColumn DataField="EnviadoPorCorreo" Visible="False" />
    <asp:BoundColumn DataField="NumUsuario" Visible="False" />
    <asp:BoundColumn DataField="ErrorFacturaElectronica" Visible="False" />
    <asp:BoundColumn DataField="Fecha_Emision" Visible="False" />
  </Columns>
</asp:DataGrid>
</form>
</body>
</html>
