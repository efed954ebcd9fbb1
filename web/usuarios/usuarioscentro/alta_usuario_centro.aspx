<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Usuarios Remotos (menú de configuración, con las opciones de centros 111, 113 o 114): se busca un usuario de
    ' esta estación y se elige; alta_usuario_centro2.aspx?NumUsuario= lo da de alta en un centro. Opción 113
    ' (alta y modificación de centros en el menú), como modifica_centro.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Clase As New ClassSelvoto
        Select Case Clase.Permiso(Application("Conexion"), Session("idenvalidar"), OpcionesSelvoto.DC_Cambio)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Usuarios Remotos" : Session("mensaje3") = "Opcion: Centros Selvoto"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Clase.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido" : Session("mensaje2") = "Pongase en Contacto con" : Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        Dim Datos As New DataTable, Sql As String = "Select NumUsuario, SobreNombre, Nombre, Identificador From TUsuarios Where Nombre <> 'BORRADO.' and NumUsuario > 0 and " & _
            "(Identificador Like @Busqueda or SobreNombre Like @Busqueda or Nombre Like @Busqueda) Order by Nombre"
        Try
            Using Ad As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                Ad.SelectCommand.Parameters.AddWithValue("@Busqueda", "%" & CBusqueda.Text & "%")
                Ad.Fill(Datos)
            End Using
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        If Datos.Rows.Count = 0 Then LMensaje.Text = "No se Encontro Ningun Usuario"
        DatosUsuario.DataSource = Datos
        DatosUsuario.DataBind()
    End Sub
</script>
<html><head><title>Usuarios Remotos</title></head>
<body><form id="forma" runat="server">
Usuario: <asp:Label ID="LUsuario" runat="server" /><br />
Buscar <asp:TextBox ID="CBusqueda" runat="server" Columns="30" /> <asp:Button ID="BtnBuscar" runat="server" Text="Buscar" />
<asp:Label ID="LMensaje" runat="server" ForeColor="Red" />
<asp:DataGrid ID="DatosUsuario" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumUsuario" HeaderText="Num" />
    <asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto" />
    <asp:BoundColumn DataField="Nombre" HeaderText="Nombre" />
    <asp:BoundColumn DataField="Identificador" HeaderText="Identificador" />
    <asp:HyperLinkColumn Text="Seleccionar" DataNavigateUrlField="NumUsuario" DataNavigateUrlFormatString="alta_usuario_centro2.aspx?NumUsuario={0}" />
  </Columns>
</asp:DataGrid>
</form></body></html>
