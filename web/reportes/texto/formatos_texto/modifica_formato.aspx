<%@ Page Language="C#" AutoEventWireup="false" Inherits="privivan.modifica_formato" %>
<html>
<head>
    <title>Selvoto Flotillas - Formatos de Archivos de Texto</title>
<script type="text/javascript">
// Cada columna va a la lista como [TABLA.Campo,largo,decimales/]; al enviar la forma se seleccionan todas, que el
// servidor lee en Request["Columnas"] en el orden de la lista.
function agregar() { var t = document.getElementById("Tabla").value + "." + document.getElementById("Campo").value + "," + document.getElementById("Largo").value + "," + document.getElementById("Decimales").value; document.getElementById("Columnas").options.add(new Option("[" + t + "/]", "[" + t + "/]")); }
function quitar() { var s = document.getElementById("Columnas"); while (s.selectedIndex >= 0) s.remove(s.selectedIndex); }
function subm() { var s = document.getElementById("Columnas"); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }
</script>
</head>
<body>
    <form id="forma" method="post" runat="server">
        <input id="idenvalidar" type="hidden" runat="server" />
        <input id="idenvalidar2" type="hidden" runat="server" />
        <input id="adaptador" type="hidden" runat="server" />
        <input id="opcion" type="hidden" runat="server" />
        <asp:Label ID="Titulo" runat="server">Formato de Archivo de Texto</asp:Label>
        <asp:TextBox ID="CNumFormato" runat="server" Visible="False"></asp:TextBox>
        <asp:TextBox ID="CNumUsuario" runat="server" Visible="False"></asp:TextBox>
        <asp:Label ID="LUsuario" runat="server"></asp:Label>
        Nombre <asp:TextBox ID="CNombre" runat="server" MaxLength="100"></asp:TextBox>
        <asp:RequiredFieldValidator ID="VNombre" runat="server" ControlToValidate="CNombre" ErrorMessage="*"></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator ID="RENombre" runat="server" ControlToValidate="CNombre" ValidationExpression="[^'&quot;]*" ErrorMessage="*"></asp:RegularExpressionValidator>
        Columnas <select id="Columnas" name="Columnas" multiple="true" size="10" runat="server"></select>
        <select id="Tabla"><option>MOV</option><option>EMPRESA</option><option>CONDUCTOR</option><option>VEHICULO</option><option>DEPTO</option><option>PROD</option><option>DESPACHADOR</option><option>ES</option><option>TEXTO</option></select>
        <input id="Campo" type="text" /> <input id="Largo" type="text" size="3" /> <input id="Decimales" type="text" size="3" />
        <input type="button" value="Agregar" onclick="agregar();" /> <input type="button" value="Quitar" onclick="quitar();" />
        <asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" OnClientClick="subm();"></asp:Button>
    </form>
</body>
</html>
