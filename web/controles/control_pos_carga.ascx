<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="control_pos_carga.ascx.vb" Inherits="privivan.controles_control_pos_carga" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="cc1" %>
<asp:UpdatePanel runat="server" ID="UpdatePanel1" RenderMode="Inline" UpdateMode="Always">
<ContentTemplate>
  <asp:Label runat="server" ID="lblNumPosCarga" Visible="false"></asp:Label>
<asp:Label runat="server" ID="lblEstadoActual" Visible="false"></asp:Label>
<table border='1' cellpadding="0" cellspacing='0' width='125' bgColor='#ffffff'>
    <tr>
        <td>
            <table border="1" cellpadding="0" cellspacing="0">
                <tr>
                    <td>
                        <asp:ImageButton ID="btnPC" ImageUrl="/privivan/design/imagenes/Diesel1.gif" AlternateText="Monto Aut.: $9,190.80 Folio: 4917641 Fecha: 10/01/2011 10:05 Despachador: 0" style="width:45px" runat="server" />
                    </td>
                    <td>
                        <table border='1' cellpadding="0" cellspacing="0">
                            <tr>
                                <td>
                                    <table bgcolor='#C0C0C0'>
                                        <tr>
                                            <td align='middle'>
                                                <asp:Image ID="imgPC1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:10px" /><asp:Image ID="imgPC2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:10px" /></td>
                                        </tr>
                                        <tr>
                                            <td align='center'>
                                                <font size='1'>Monto<font><br />
                                                <asp:Image ID="imgMonto1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgMonto2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgMonto3" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgMonto4" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><img width='5' src='/privivan/design/imagenes/numeros/Punto.jpg'><asp:Image ID="imgMontoD1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgMontoD2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /></td>
                                        </tr>
                                        <tr>
                                            <td align='center'>
                                                <font size='1'>Volumen<font><br />
                                                <asp:Image ID="imgVolumen1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgVolumen2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgVolumen3" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgVolumen4" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><img width='5' src='/privivan/design/imagenes/numeros/Punto.jpg'><asp:Image ID="imgVolumenD1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /><asp:Image ID="imgVolumenD2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:9px" /></td>
                                        </tr>
                                    </table>
                                </td>
                            </tr>
                        </table>
                    </td>
                </tr>
            </table>
        </td>
    </tr>
    <tr>
        <td align='center' valign="top">
            <font size='1'><asp:Label ID="lblDescripcion" runat="server" ></asp:Label></font><br />
            <font size='1'><b><asp:Label ID="lblEstadoPC" runat="server"></asp:Label></b></font><br />
            <font size='1'><b><blink><asp:Label ID="lblInfoExtra" runat="server" Text="&nbsp;"></asp:Label></blink></b></font></td>
    </tr>
</table>

<asp:Panel ID="pnlPC" runat="server" BackColor="White">
<table>
    <tr>
        <td>
            <table border="1" cellpadding="0" cellspacing="0">
        <tr>
            <td colspan="2">Captura de Datos Extras</td>
        </tr>
        <tr>
            <td valign="top">
                <table>
                    <tr>
                        <td align="center">
                            <table style="background-color:Black" cellpadding="5" cellspacing="5">
                                <tr>
                                    <td style="color:White" align="center">VENTA</td>
                                </tr>
                                <tr>
                                    <td>
                                        <table style="background-color:Silver">
                                            <tr>
                                                <td align="right">
                                                <asp:Image ID="imgMontoG1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgMontoG2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgMontoG3" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgMontoG4" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><img width='5' src='/privivan/design/imagenes/numeros/Punto.jpg'><asp:Image ID="imgMontoGD1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgMontoGD2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /></td>
                                            </tr>
                                            <tr>
                                                <td align="right">
                                                <asp:Image ID="imgVolumenG1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgVolumenG2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgVolumenG3" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgVolumenG4" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><img width='5' src='/privivan/design/imagenes/numeros/Punto.jpg'><asp:Image ID="imgVolumenGD1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /><asp:Image ID="imgVolumenGD2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" runat="server" style="width:12px" /></td>
                                            </tr>
                                        </table>
                                    </td>
                                </tr>
                                <tr>
                                    <td style="color:White" align="center">LITROS</td>
                                </tr>
                            </table>
                        </td>
                    </tr>
                    <tr>
                        <td>&nbsp;</td>
                    </tr>
                    <tr>
                        <td>
                            <table ID="tblPrecio" runat="server" style="background-image:url(/privivan/design/tag_magna.bmp);height:80px;width:150px">
                                <tr>
                                    <td style="width:10px" rowspan="3">&nbsp;</td>
                                    <td style="height:5px;width:50px"></td>
                                    <td style="width:90px" rowspan="3">&nbsp;</td>
                                </tr>
                                <tr>
                                    <td style="height:5px;background-color:Silver">
                                        <asp:Image 
                                            ID="imgPrecio1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" 
                                            runat="server" style="width:9px" /><asp:Image 
                                            ID="imgPrecio2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" 
                                            runat="server" style="width:9px" /><img width='5' src='/privivan/design/imagenes/numeros/Punto.jpg'><asp:Image 
                                            ID="imgPrecioD1" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" 
                                            runat="server" style="width:9px" /><asp:Image 
                                            ID="imgPrecioD2" ImageUrl="/privivan/design/imagenes/numeros/Blanco.jpg" 
                                            runat="server" style="width:9px" /></td>
                                </tr>
                                <tr>
                                    <td>&nbsp;</td>
                                </tr>
                            </table>
                        </td>
                    </tr>
                </table>
            </td>
            <td valign="top">
                <table border="1" cellpadding="0" cellspacing="0">
                    <tr>
                        <td>
                            <table>
                                <tr>
                                    <td>KILOMETRAJE</td>
                                </tr>
                                <tr>
                                    <td><asp:TextBox ID="txtKilometraje" runat="server" Width="100px" style="text-align:right"></asp:TextBox><asp:Button ID="btnAceptarKilometraje" runat="server" 
                                            Text="->" /> </td>
                                </tr>
                            </table>
                        </td>
                    </tr>
                    <tr>
                        <td>
                            <table>
                                <tr>
                                    <td>DOLARES</td>
                                </tr>
                                <tr>
                                    <td><asp:TextBox ID="txtCantidadDolares" runat="server" 
                                            Width="100px" style="text-align:right"></asp:TextBox><asp:Button ID="btnAceptarDolares" runat="server" 
                                            Text="->" /> </td>
                                </tr>
                            </table>
                        </td>
                    </tr>
                </table><br />
                <asp:Label ID="lblPC" runat="server" Font-Size="XXLarge" ></asp:Label>
            </td>
        </tr>
    </table>
        </td>
        <td valign="top"><asp:Button ID="btnCancelar" runat="server" style="border:0px;background-color:White" BorderColor="White" 
                Text="x"/></td>
    </tr>
</table>
</asp:Panel>    
<cc1:ModalPopupExtender ID="mpeSeleccion" runat="server" 
    TargetControlID="btnPC" CancelControlID="btnCancelar" PopupControlID="pnlPC" 
    BackgroundCssClass="FondoAplicacion" DropShadow="true">
</cc1:ModalPopupExtender>

</ContentTemplate>
</asp:UpdatePanel>
