<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.comunes_bitacora" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title></title>
    <link rel="stylesheet" href="/privivan/css/Estilo3.css"></LINK>
    <SCRIPT language="JavaScript" src="/privivan/js/Calendar.js"></SCRIPT>
</head>
<body>
    <form id="form1" runat="server">
    <div>
    <table width="100%">
        <tr>
            <td>
                <table width="100%">
                    <tr>
                        <td>Fecha Inicial</td>
                        <td>
                            <input name="CFechaInicial" type="text" id="CFechaInicial" onclick="displayCalendar(this);"  runat="server" size="10" title="DD-MM-YYYY">
                            <asp:TextBox ID="CHoraInicial" runat="server" Columns="1" MaxLength="4"></asp:TextBox>
                        </td>
                        <td>
                            <asp:CheckBox ID="chkSoloAutorizaciones" runat="server" 
                                AutoPostBack="True" Text="Solo Autorizaciones" Visible="False" />
                        </td>
                        <td>
                            <asp:Button ID="BtnCincoMinutos" runat="server" 
                                Text="Ultimos 5 Minutos" Width="160px" />
                        </td>
                        <td>
                            &nbsp;</td>
                    </tr>
                    <tr>
                        <td>Fecha Final</td>
                        <td>
                            <input name="CFechaFinal" type="text" id="CFechaFinal" onclick="displayCalendar(this);"  runat="server" size="10" title="DD-MM-YYYY">
                            <asp:TextBox ID="CHoraFinal" runat="server" Columns="1" MaxLength="4"></asp:TextBox>
                        </td>
                        <td></td>
                        <td>
                            <asp:Button ID="BtnTodas" runat="server" Text="Buscar" Width="160px" />
                        </td>
                        <td></td>
                    </tr>
                    <tr>
                        <td>Descripcion</td>
                        <td>
                            <asp:TextBox ID="txtDescripcion" runat="server" Width="185px"></asp:TextBox>
                        </td>
                        <td></td>
                        <td></td>
                        <td></td>
                    </tr>
                    <tr>
                        <td>
                            <asp:Label ID="lblErrores" runat="server" ForeColor="Red"></asp:Label>
                        </td>
                        <td></td>
                        <td></td>
                        <td></td>
                        <td></td>
                    </tr>
                </table>
            </td>
        </tr>
        <tr>
            <td><asp:DataGrid ID="GResultados" runat="server" 
            BorderColor="#999999" BorderStyle="Solid" BorderWidth="1px" 
            BackColor="White" CellPadding="3" GridLines="Vertical" ForeColor="Black" 
                    EnableViewState="False">
                    <SelectedItemStyle Font-Size="Smaller" Font-Bold="True" ForeColor="White" 
                        BackColor="#000099" />
                    <EditItemStyle Font-Size="Smaller" />
                    <AlternatingItemStyle Font-Size="Smaller" BackColor="#CCCCCC" />
                    <ItemStyle Font-Size="Smaller" />
                    <HeaderStyle Font-Bold="True" ForeColor="White" BackColor="Black" />
                    <FooterStyle BackColor="#CCCCCC" />
                    <PagerStyle HorizontalAlign="Center" ForeColor="Black" 
                        BackColor="#999999" />
                </asp:DataGrid></td>
        </tr>
    </table>
    </div>
    </form>
</body>
</html>
