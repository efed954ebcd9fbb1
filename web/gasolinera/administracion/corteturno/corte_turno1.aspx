<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Collections.Generic" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Corte por despachador, el paso antes de corte_turno2: se eligen los despachadores (DespAut) y se pasa a su
    ' corte; "Atras" de corte_turno2 vuelve aquí con la elección en DespAutBack. Opción 53 como corte_turno2.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Clase As New ClassSelvoto
        Select Case Clase.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Corte de Turno" : Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Clase.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido" : Session("mensaje2") = "Pongase en Contacto con" : Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        If Page.IsPostBack Then Return
        ' Los despachadores elegidos antes (solo números) quedan a la derecha; los demás a la izquierda.
        Dim Elegidos As New List(Of Integer), Numero As Integer
        For Each Parte As String In (Request("DespAutBack") & "").Split(","c)
            If Integer.TryParse(Trim(Parte), Numero) Then Elegidos.Add(Numero)
        Next
        Dim Datos As New DataTable
        Try
            Using Ad As New SqlDataAdapter("Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' Order by SobreNombre", CStr(Application("Conexion")))
                Ad.Fill(Datos)
            End Using
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "TDespachadores"))
        End Try
        For Each Fila As DataRow In Datos.Rows
            If Elegidos.Contains(CInt(Fila("NumDesp"))) Then
                DespAut.Items.Add(New ListItem(Fila("SobreNombre"), Fila("NumDesp")))
            Else
                DespDisp.Items.Add(New ListItem(Fila("SobreNombre"), Fila("NumDesp")))
            End If
        Next
    End Sub

    Sub BtnSiguiente_ServerClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Los elegidos se pasan de una lista a la otra en el navegador: se leen de lo enviado.
        LMensaje.Text = "Seleccione los despachadores"
        If Request("DespAut") <> "" Then Response.Redirect("/privivan/gasolinera/administracion/corteturno/corte_turno2.aspx?idenvalidar=" & idenvalidar.Value & "&DespAut=" & Request("DespAut"))
    End Sub
</script>
<html><head><title>Corte de Turno</title>
<script type="text/javascript">
function mover(de, a) { var o = document.getElementById(de), d = document.getElementById(a); for (var i = o.options.length - 1; i >= 0; i--) { if (o.options[i].selected) { d.appendChild(o.options[i]); } } }
function subm() { var d = document.getElementById('DespAut'); for (var i = 0; i < d.options.length; i++) { d.options[i].selected = true; } }
</script>
</head>
<body><form id="forma" runat="server" onsubmit="subm();">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
<select id="DespDisp" multiple="true" size="15" runat="server"></select>
<input type="button" value="&gt;&gt;" onclick="mover('DespDisp', 'DespAut');" />
<input type="button" value="&lt;&lt;" onclick="mover('DespAut', 'DespDisp');" />
<select id="DespAut" multiple="true" size="15" runat="server"></select>
<asp:Label ID="LMensaje" runat="server" ForeColor="Red" /><br />
<input type="submit" id="BtnSiguiente" value="Siguiente&gt;" runat="server" onserverclick="BtnSiguiente_ServerClick" />
</form></body></html>
