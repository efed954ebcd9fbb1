<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<script runat="server">
    ' Entrada de las estaciones de trabajo: el programa terminal manda el adaptador, los identificadores
    ' del usuario, el nombre de la PC, FechaTC y su firma; ClassSelvoto.IniciarSession registra la estación.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        If Request("mensaje") = "1" Then
            LRespuesta.Text = Server.HtmlEncode(Session("mensaje1") & " " & Session("mensaje2") & " " & Session("mensaje3") & " " & Session("mensaje4"))
        End If
        If Request("SobreNombre") IsNot Nothing Then
            ' Usuarios de COVES: sobrenombre, clave y estación.
            Dim Coves As New AccesoCoves
            Coves.ValidarUsuarioCOVES(Application("Conexion"), Request("SobreNombre"), Request("Clave"), Val(Request("NumEs")))
            Session("Usuario_COVES") = Coves.NumUsuarioCOVES
            Session("TipoUsuario") = Coves.TipoUsuarioCOVES.ToString
            If Coves.NumUsuarioCOVES > 0 Then Response.Redirect("/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx?NumEs=" & Val(Request("NumEs")))
            LRespuesta.Text = Server.HtmlEncode(Coves.SobreNombre)
        End If
        If Request("IDAdaptador") Is Nothing Then
            ' Las páginas vuelven aquí al guardar o al negar un permiso: una estación que ya entró sigue al
            ' inicio, con sus menús y los mensajes que le dejaron.
            If Session("IDSession") IsNot Nothing AndAlso Request("SobreNombre") Is Nothing Then Response.Redirect("/privivan/selvoto_operacion.aspx" & If(Request("mensaje") = "1", "?mensaje=1", ""))
            Return
        End If
        Dim Respuesta As String = New ClassSelvoto().IniciarSession(Application("Conexion"), Request("IDAdaptador"), Request("Identificador1"), _
                                                    Request("Identificador2"), Request("NombrePC"), Request("FechaTC"), Request("Firma"))
        If Left(Respuesta, 2) = "00" Then
            Session("IDSession") = Request("IDAdaptador")
            Response.Redirect("/privivan/selvoto_operacion.aspx")
        End If
        LRespuesta.Text = Server.HtmlEncode(Respuesta)
    End Sub
</script>
<html><head><title>Selvoto Flotillas</title></head>
<body><form id="forma" runat="server"><asp:Label ID="LRespuesta" runat="server" /></form></body></html>
