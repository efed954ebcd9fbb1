<%@ Page Language="VB" AutoEventWireup="false" Inherits="privivan.reportes_especiales" %>
<%@ Register TagPrefix="cc1" Namespace="BunnyBear" Assembly="msgBox" %>
<html>
<head>
    <title>Selvoto Flotillas - Reportes Especiales</title>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <cc1:msgBox id="Mensaje" runat="server" />
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        <asp:Label ID="Titulo" runat="server">Reportes Especiales</asp:Label>
        <asp:TextBox ID="CNumEs" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CNumUsuaDesp" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CNumEmpresa" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="UsuaDesp" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="COpcionesEstacion" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        <asp:Label ID="LRazonSocialEs" runat="server"></asp:Label>
        <asp:Label ID="LSiglasEs" runat="server"></asp:Label>
        <asp:Label ID="LRFCEs" runat="server"></asp:Label>
        <asp:Panel ID="PanelTipoReporte" runat="server">
            <asp:RadioButtonList ID="TipoReporte" runat="server" AutoPostBack="True">
                <asp:ListItem Value="0" Selected="True">Facturadores de Ingresos</asp:ListItem>
                <asp:ListItem Value="1">Movimientos de Caja</asp:ListItem>
            </asp:RadioButtonList>
            <asp:Panel ID="PanelRangoCortes" runat="server" Visible="False">
                <asp:TextBox ID="CNumCorteInicial" runat="server"></asp:TextBox>
                <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="CNumCorteInicial" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="CNumCorteInicial" Type="Integer" MinimumValue="1" MaximumValue="999999999" ErrorMessage="*"></asp:RangeValidator>
                <asp:TextBox ID="CNumCorteFinal" runat="server"></asp:TextBox>
                <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="CNumCorteFinal" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:RangeValidator ID="RangeValidator2" runat="server" ControlToValidate="CNumCorteFinal" Type="Integer" MinimumValue="1" MaximumValue="999999999" ErrorMessage="*"></asp:RangeValidator>
            </asp:Panel>
            <asp:Panel ID="PanelFechas" runat="server">
                Fecha Inicial <input id="CFechaInicial" type="text" runat="server" />
                <asp:TextBox ID="CHoraInicial" runat="server" MaxLength="4"></asp:TextBox>
                Fecha Final <input id="CFechaFinal" type="text" runat="server" />
                <asp:TextBox ID="CHoraFinal" runat="server" MaxLength="4"></asp:TextBox>
                <asp:RequiredFieldValidator ID="VFechaInicial" runat="server" ControlToValidate="CFechaInicial" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:RequiredFieldValidator ID="VHoraInicial" runat="server" ControlToValidate="CHoraInicial" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:CompareValidator ID="REFechaInicial" runat="server" ControlToValidate="CFechaInicial" Operator="DataTypeCheck" Type="Date" ErrorMessage="*"></asp:CompareValidator>
                <asp:RegularExpressionValidator ID="REHoraInicial" runat="server" ControlToValidate="CHoraInicial" ValidationExpression="\d{3,4}" ErrorMessage="*"></asp:RegularExpressionValidator>
                <asp:RequiredFieldValidator ID="VFechaFinal" runat="server" ControlToValidate="CFechaFinal" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:RequiredFieldValidator ID="VHoraFinal" runat="server" ControlToValidate="CHoraFinal" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:CompareValidator ID="REFechaFinal" runat="server" ControlToValidate="CFechaFinal" Operator="DataTypeCheck" Type="Date" ErrorMessage="*"></asp:CompareValidator>
                <asp:RegularExpressionValidator ID="REHoraFinal" runat="server" ControlToValidate="CHoraFinal" ValidationExpression="\d{3,4}" ErrorMessage="*"></asp:RegularExpressionValidator>
            </asp:Panel>
            <asp:Panel ID="PanelIntervaloEmpresas" runat="server" Visible="False">
                <asp:TextBox ID="CEmpresaInicial" runat="server"></asp:TextBox>
                <asp:RegularExpressionValidator ID="REEmpresaInicial" runat="server" ControlToValidate="CEmpresaInicial" ValidationExpression="\w*" ErrorMessage="*"></asp:RegularExpressionValidator>
                <asp:TextBox ID="CEmpresaFinal" runat="server"></asp:TextBox>
                <asp:RegularExpressionValidator ID="REEmpresaFinal" runat="server" ControlToValidate="CEmpresaFinal" ValidationExpression="\w*" ErrorMessage="*"></asp:RegularExpressionValidator>
            </asp:Panel>
            <asp:Panel ID="PanelRelacionCredito" runat="server" Visible="False">
                <input id="CFechaHasta" type="text" runat="server" />
                <asp:TextBox ID="CHoraHasta" runat="server" MaxLength="4"></asp:TextBox>
                <asp:CompareValidator ID="REFechaHasta" runat="server" ControlToValidate="CFechaHasta" Operator="DataTypeCheck" Type="Date" ErrorMessage="*"></asp:CompareValidator>
                <asp:RegularExpressionValidator ID="REHoraHasta" runat="server" ControlToValidate="CHoraHasta" ValidationExpression="\d{3,4}" ErrorMessage="*"></asp:RegularExpressionValidator>
                <asp:RequiredFieldValidator ID="VHoraHasta" runat="server" ControlToValidate="CHoraHasta" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:RequiredFieldValidator ID="VFechaHasta" runat="server" ControlToValidate="CFechaHasta" ErrorMessage="*"></asp:RequiredFieldValidator>
            </asp:Panel>
            <asp:Panel ID="pnlTipoEmpresa" runat="server" Visible="False">
                <asp:DropDownList ID="ddTipoEmpresa" runat="server">
                    <asp:ListItem Value="0">TODAS</asp:ListItem>
                    <asp:ListItem Value="1">DEBITO</asp:ListItem>
                    <asp:ListItem Value="2">CREDITO</asp:ListItem>
                </asp:DropDownList>
            </asp:Panel>
            <asp:Panel ID="PanelPosCarga" runat="server" Visible="False">
                <asp:DropDownList ID="PosCarga" runat="server"></asp:DropDownList>
            </asp:Panel>
            <asp:Panel ID="PanelCentroSelvoto" runat="server">
                Centro <asp:DropDownList ID="ddNumCentro" runat="server" DataTextField="Descripcion" DataValueField="NumCentro"></asp:DropDownList>
            </asp:Panel>
            <asp:Panel ID="PanelPosCargas" runat="server" Visible="False">
                <asp:ListBox ID="PosCargaDisp" runat="server" SelectionMode="Multiple"></asp:ListBox>
                <asp:ListBox ID="PosCargaAut" runat="server" SelectionMode="Multiple"></asp:ListBox>
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="PosCargaAut" ErrorMessage="*"></asp:RequiredFieldValidator>
            </asp:Panel>
            <asp:Panel ID="PanelDetallado" runat="server" Visible="False">
                <asp:CheckBox ID="ChkDetallado" runat="server" Text="Detallado"></asp:CheckBox>
            </asp:Panel>
            <asp:Panel ID="pnlDatosPoliza" runat="server" Visible="False">
                <asp:TextBox ID="txtTipoPoliza" runat="server">Ig</asp:TextBox>
                <asp:TextBox ID="txtNumPoliza" runat="server"></asp:TextBox>
                <asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="txtNumPoliza" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:RangeValidator ID="RangeValidator3" runat="server" ControlToValidate="txtNumPoliza" Type="Integer" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*"></asp:RangeValidator>
                <asp:TextBox ID="txtConceptoPoliza" runat="server"></asp:TextBox>
                <input id="txtFechaPoliza" type="text" runat="server" />
                <asp:RequiredFieldValidator ID="VFechaInicial0" runat="server" ControlToValidate="txtFechaPoliza" ErrorMessage="*"></asp:RequiredFieldValidator>
                <asp:CompareValidator ID="REFechaInicial0" runat="server" ControlToValidate="txtFechaPoliza" Operator="DataTypeCheck" Type="Date" ErrorMessage="*"></asp:CompareValidator>
            </asp:Panel>
            <asp:RadioButtonList ID="rbOpcionesImpresion" runat="server" AutoPostBack="True">
                <asp:ListItem Value="1">PDF</asp:ListItem>
                <asp:ListItem Value="2" Selected="True">Pantalla</asp:ListItem>
                <asp:ListItem Value="3">Excel</asp:ListItem>
                <asp:ListItem Value="4">Texto</asp:ListItem>
            </asp:RadioButtonList>
            <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" CausesValidation="False"></asp:Button>
            <asp:Button ID="BtnCancelar" runat="server" Text="Cancelar" CausesValidation="False"></asp:Button>
        </asp:Panel>
    </form>
</body>
</html>
