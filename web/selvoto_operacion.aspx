<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Text.RegularExpressions" %>
<script runat="server">
    ' Inicio de la operación: identifica al usuario de la estación, muestra los mensajes que dejan las
    ' otras páginas (Session mensaje1 … mensaje4 con ?mensaje=1) y el menú de operación (comunes/menu_arriba_operacion).
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description))
        End Try
        ' Una respuesta de ObtenerIdentificador que no es el identificador de un usuario (firma que no corresponde,
        ' terminal antigua, identificador sin usuario) se muestra como en selvoto_configuracion: error 1200.
        Dim Usuario As New System.Data.SqlClient.SqlCommand("Select SobreNombre From TUsuarios Where Identificador=@Identificador", New System.Data.SqlClient.SqlConnection(Application("Conexion")))
        Usuario.Parameters.AddWithValue("@Identificador", If(CStr(Session("idenvalidar")), ""))
        Usuario.Connection.Open()
        Dim SobreNombre As Object = Usuario.ExecuteScalar()
        Usuario.Connection.Close()
        If SobreNombre Is Nothing Then Response.Redirect(Application("PaginaError") + "?back=0&err=1200&error=" + Codificar.QuitarCambioDeLinea(Session("idenvalidar")))
        If Request("mensaje") = "1" Then
            LMensajes.Text = Server.HtmlEncode(Session("mensaje1") & " " & Session("mensaje2") & " " & Session("mensaje3") & " " & Session("mensaje4"))
            Session("mensaje1") = "" : Session("mensaje2") = "" : Session("mensaje3") = "" : Session("mensaje4") = ""
        End If
        Dim Menu As New System.IO.StringWriter
        Server.Execute("/privivan/comunes/menu_arriba_operacion.aspx", Menu)
        For Each Opcion As Match In Regex.Matches(Menu.ToString, "aI\(""[^""]*""\);?")
            LMenu.Text &= Opcion.Value & vbCrLf
        Next
    End Sub
</script>
<html><head><title>Selvoto Flotillas</title>
<script type="text/javascript" src="/privivan/comunes/menu.asp"></script>
<script type="text/javascript"><asp:Literal ID="LMenu" runat="server" /></script>
</head>
<body><form id="forma" runat="server">
<asp:Label ID="LMensajes" runat="server" />
<div id="menu"></div>
</form></body></html>
