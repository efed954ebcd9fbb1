<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Cortes de turno por zonas por recibir: la lista a la que vuelve corte_turno_zonas (al recibir y al cancelar);
    ' cada corte que no se ha recibido (Estado 2) abre su recepción. Opción 53 como corte_turno_zonas.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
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
        Dim Datos As New DataTable, Sql As String = "Select NumCorteTurno, FechaIni = Convert(Char(16), FechaIni, 20), Fecha = Convert(Char(16), Fecha, 20), " & _
            "Despachador = (Select SobreNombre From TDespachadores Where NumDesp = TCortesTurno.NumDespachador) " & _
            "From TCortesTurno Where Estado <> 2 Order By FechaIni desc"
        Try
            Using Ad As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                Ad.Fill(Datos)
            End Using
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        DatosCortes.DataSource = Datos
        DatosCortes.DataBind()
    End Sub
</script>
<html><head><title>Cortes de Turno por Zonas</title></head>
<body><form id="forma" runat="server">
Usuario: <asp:Label ID="LUsuario" runat="server" />
<asp:DataGrid ID="DatosCortes" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="NumCorteTurno" HeaderText="Corte" />
    <asp:BoundColumn DataField="Despachador" HeaderText="Despachador" />
    <asp:BoundColumn DataField="FechaIni" HeaderText="Inicio" />
    <asp:BoundColumn DataField="Fecha" HeaderText="Fin" />
    <asp:HyperLinkColumn Text="Recibir" DataNavigateUrlField="NumCorteTurno" DataNavigateUrlFormatString="corte_turno_zonas.aspx?NumCorteTurno={0}" />
  </Columns>
</asp:DataGrid>
</form></body></html>
