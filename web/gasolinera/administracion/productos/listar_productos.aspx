<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Lista de productos: la página a la que vuelven alta_producto, consulta_productos, manejo_productos y
    ' entradas_salidas; de aquí se llega a ellas y a las demás páginas de productos. Opción 69 como ellas.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim RadRec As New ClassSelvoto()
        Select Case RadRec.Permiso(Application("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios" : Session("mensaje2") = "Privilegio Denegado: Manejo de Productos" : Session("mensaje3") = "Opcion: Manejo de Productos"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
            Case 2
                Session("mensaje1") = "Usuario Suspendido" : Session("mensaje2") = "Pongase en Contacto con" : Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
        End Select
        Dim Datos As New DataTable
        Try
            Using Ad As New SqlDataAdapter("Select Producto, Codigo, Descripcion, Precio, Disponibles From TProductos Where Producto > 0 Order By Producto", CStr(Application("Conexion")))
                Ad.Fill(Datos)
            End Using
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "TProductos"))
        End Try
        DatosProductos.DataSource = Datos
        DatosProductos.DataBind()
    End Sub
</script>
<html><head><title>Productos</title></head>
<body><form id="forma" runat="server">
<a href="alta_producto.aspx">Alta de Producto</a> | <a href="compras_productos.aspx">Compras</a> |
<a href="entrada_salida_exhibidor.aspx">Traspaso entre Exhibidores</a> | <a href="reporte_productos.aspx">Reporte de Inventario</a>
<asp:DataGrid id="DatosProductos" runat="server" AutoGenerateColumns="False">
  <Columns>
    <asp:BoundColumn DataField="Producto" HeaderText="Producto" />
    <asp:BoundColumn DataField="Codigo" HeaderText="Codigo" />
    <asp:BoundColumn DataField="Descripcion" HeaderText="Descripcion" />
    <asp:BoundColumn DataField="Precio" HeaderText="Precio" />
    <asp:BoundColumn DataField="Disponibles" HeaderText="Disponibles" />
    <asp:HyperLinkColumn Text="Consultar" DataNavigateUrlField="Producto" DataNavigateUrlFormatString="consulta_productos.aspx?Producto={0}" />
    <asp:HyperLinkColumn Text="Modificar" DataNavigateUrlField="Producto" DataNavigateUrlFormatString="manejo_productos.aspx?Producto={0}" />
    <asp:HyperLinkColumn Text="Entradas/Salidas" DataNavigateUrlField="Producto" DataNavigateUrlFormatString="entradas_salidas.aspx?Producto={0}" />
  </Columns>
</asp:DataGrid>
</form></body></html>
