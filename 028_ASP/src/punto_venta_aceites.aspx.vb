Imports System.Data.SqlClient

' Punto de venta de aceites y productos: /privivan/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx
' Se lee al despachador (número, sobrenombre o tarjeta), que vende del exhibidor que tiene asignado;
' los productos se buscan por nombre (autocompletado) o por código de barras ("cantidad*código" también)
' y se juntan en la lista. "Finalizar Venta" graba un movimiento de venta contado (TMovs, TipoMov 2)
' por producto, descuenta la existencia del exhibidor (TExistenciasProductos) y, si se pide, manda el
' ticket a la impresora de la estación (TImpresionesPend).
Public Class gasolinera_operacion_puntoventa_punto_venta_aceites
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ToolkitScriptManager1 As Global.AjaxControlToolkit.ToolkitScriptManager
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CTotal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCantidad As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDescripcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CPrecio As System.Web.UI.WebControls.TextBox
    Protected WithEvents CImporte As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTipo As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCodigo As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumMov As System.Web.UI.WebControls.TextBox
    Protected WithEvents CProducto As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' These hidden text boxes carry the sale's keys (exhibitor, user, dispatcher, station,
    ''' printer) between postbacks. Handlers read them back through Val/CInt, so an empty box
    ''' becomes 0.
    ''' </summary>
    Protected WithEvents CNumExhibidorProductos As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumDespachador As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumImpresora As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDisponibles As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblDespachador As System.Web.UI.WebControls.Label
    Protected WithEvents txtDespachador As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnBuscarDespachador As System.Web.UI.WebControls.Button
    Protected WithEvents LNombre As System.Web.UI.WebControls.Label
    Protected WithEvents LSobreNombre As System.Web.UI.WebControls.Label
    Protected WithEvents lblExhibidor As System.Web.UI.WebControls.Label
    Protected WithEvents LNingun As System.Web.UI.WebControls.Label
    Protected WithEvents DatosProductos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents BusquedaProducto As Global.privivan.controles_busquedaAJAX
    Protected WithEvents BtnBuscar As System.Web.UI.WebControls.Button
    Protected WithEvents lblMensaje As System.Web.UI.WebControls.Label
    Protected WithEvents BtnFinalizarVenta As Global.BtnVELLARO.BotonEnviar
    Protected WithEvents chkImprimirTicket As System.Web.UI.WebControls.CheckBox
    Protected WithEvents pnlX As System.Web.UI.WebControls.Panel
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Checked on every load, postbacks included, so a user who is suspended mid-sale is redirected
    ''' on the next click.
    ''' </summary>
    Private Const PermisoPuntoVenta As Integer = 23

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Runs before the permission check on every request, which keeps the idenvalidar and
            ' adaptador hidden fields current. Any failure here goes to the error page with code
            ' 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            ' adaptador takes the session ID, which the first load uses to find this workstation
            ' in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Privilegios As New ClassSelvoto
        ' Only result 1 fills LUsuario and CNumUsuario. Results 0, -1 and 2 redirect, and any
        ' other value falls through with both left as they were.
        Select Case Privilegios.Permiso(Application("Conexion"), Session("idenvalidar"), PermisoPuntoVenta)
            Case 0 'No hay conexion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Punto de Venta"
                Session("mensaje3") = "Opcion: Punto de Venta"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Tiene privilegios
                LUsuario.Text = Privilegios.SobreNombre
                CNumUsuario.Text = Privilegios.NumUsuario
            Case 2 'Usuario suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Cleared on each request, so a message shows for one round trip only.
        lblMensaje.Text = ""

        ' The station, printer and empty list are set up only on the first load. On postbacks they
        ' come back from the text boxes and ViewState.
        If Not Page.IsPostBack Then
            Dim Comando As New SqlCommand
            Dim Conexion As SqlConnection = Nothing
            Dim Lector As SqlDataReader = Nothing
            Dim Sql As String = ""

            Try
                Conexion = New SqlConnection(CStr(Application("Conexion")))
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' La estación de la estación de trabajo y su impresora de tickets.
                Sql = "Select NumEs, NumImpAutoServicio From TEstaciones " & _
                      "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
                Comando.Parameters.AddWithValue("@Identificador", CStr(Session("adaptador")))
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Sql
                Lector = Comando.ExecuteReader()
                ' The result of Read is not checked. If the identifier matches no workstation,
                ' reading NumEs throws and the catch redirects with err 19.
                Lector.Read()
                CNumEs.Text = Lector("NumEs").ToString
                CNumImpresora.Text = Lector("NumImpAutoServicio").ToString
                Lector.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Conexion.Close()
                Conexion = Nothing
            End Try

            CNumDespachador.Text = ""
            CNumExhibidorProductos.Text = ""
            ' Passing an empty table stores it in ViewState, sets the total to 0.00 and shows
            ' LNingun instead of the grid.
            MostrarProductos(NuevaTabla())
            Javascript.SetFocusControl("txtDespachador", Me)
        End If

    End Sub

    '--------------------------------------------------------------------- La lista de la venta
    ' Se guarda en el ViewState; NumMov es 0 hasta que se finaliza la venta.
    Private Function NuevaTabla() As DataTable
        ' One row per product. Cantidad is the sum of every scan of that product, Importe is
        ' Cantidad times Precio, and a ManejoInventario of 1 means stock is checked and
        ' decremented on sale.
        Dim Tabla As New DataTable("Productos")
        Tabla.Columns.Add("Codigo", GetType(String))
        Tabla.Columns.Add("Cantidad", GetType(Decimal))
        Tabla.Columns.Add("Descripcion", GetType(String))
        Tabla.Columns.Add("Precio", GetType(Decimal))
        Tabla.Columns.Add("Importe", GetType(Decimal))
        Tabla.Columns.Add("Producto", GetType(Integer))
        Tabla.Columns.Add("NumMov", GetType(Integer))
        Tabla.Columns.Add("ManejoInventario", GetType(Integer))
        Return Tabla
    End Function

    Private Property Productos() As DataTable
        Get
            ' TryCast yields Nothing when the key is missing or holds something else, so the
            ' getter then returns a fresh empty table.
            Dim Tabla As DataTable = TryCast(ViewState("Productos"), DataTable)
            If Tabla Is Nothing Then Tabla = NuevaTabla()
            Return Tabla
        End Get
        Set(ByVal value As DataTable)
            ViewState("Productos") = value
        End Set
    End Property

    Private Sub MostrarProductos(ByVal Tabla As DataTable)
        ' The total is summed from Importe. For example, rows of 37.50 and 8.00 give 45.50.
        Dim Total As Decimal = 0
        For Each Fila As DataRow In Tabla.Rows
            Total += CDec(Fila("Importe"))
        Next
        Productos = Tabla
        ' CTotal is set before DataBind because the footer handler reads it while the grid binds.
        CTotal.Text = Total.ToString("0.00")
        DatosProductos.DataSource = Tabla
        DatosProductos.DataBind()
        DatosProductos.Visible = Tabla.Rows.Count > 0
        LNingun.Visible = Tabla.Rows.Count = 0
    End Sub

    ' En el pie: el total de la venta bajo la columna Importe.
    Private Sub DatosProductos_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles DatosProductos.ItemDataBound
        ' CTotal already holds this table's total, set by MostrarProductos before binding. A total
        ' of 45.50 is shown in cell 4 as currency with two decimals.
        If e.Item.ItemType = ListItemType.Footer Then
            e.Item.Cells(3).Text = "TOTAL"
            e.Item.Cells(4).Text = FormatCurrency(CDec(CTotal.Text), 2)
        End If
    End Sub

    Private Sub DatosProductos_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosProductos.DeleteCommand
        Dim Tabla As DataTable = Productos
        ' The grid is bound to this table in row order, so the item index is the row's position.
        ' An index out of range changes nothing, and the list is simply redrawn.
        If e.Item.ItemIndex >= 0 And e.Item.ItemIndex < Tabla.Rows.Count Then
            Tabla.Rows.RemoveAt(e.Item.ItemIndex)
        End If
        MostrarProductos(Tabla)
        BusquedaProducto.Enfocar()
    End Sub

    '--------------------------------------------------------------------- Despachador
    Private Sub btnBuscarDespachador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarDespachador.Click
        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Lector As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Encontrado As Boolean = False
        Dim Numero As String = "", Resto As String = ""

        ' Sin texto se lee la tarjeta del despachador en el lector de la estación de trabajo.
        If txtDespachador.Text.Trim() = "" Then
            Try
                txtDespachador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
        End If

        Dim Busqueda As String = txtDespachador.Text.Trim()
        Dim NumDesp As Integer = -1
        ' When SepararValor succeeds, its Numero part is taken as the dispatcher number. Otherwise
        ' a plain integer is used. Integer.TryParse writes 0 when it fails, so the value is set
        ' back to -1 and only the nickname or identifier can match.
        If controles_busquedaAJAX.SepararValor(Busqueda, Numero, Resto) Then
            NumDesp = CInt(Numero)
        ElseIf Busqueda <> "" AndAlso Not Integer.TryParse(Busqueda, NumDesp) Then
            NumDesp = -1
        End If

        Try
            Conexion = New SqlConnection(CStr(Application("Conexion")))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' El exhibidor del despachador; sin exhibidor asignado vende del 1 (Almacén General).
            Sql = "Select Top 1 NumDesp, Nombre, SobreNombre, NumExhibidorProductos = isnull(NumExhibidorProductos, 0) " & _
                  "From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and " & _
                  "(NumDesp = @NumDesp or (@Busqueda <> '' and (Identificador = @Busqueda or SobreNombre = @Busqueda))) " & _
                  "Order By NumDesp"
            ' A NumDesp of -1 can match no dispatcher, and an empty @Busqueda turns off the
            ' identifier and nickname match. If several dispatchers match, the lowest number wins.
            ' Dispatchers whose nickname is 'BORRADO.' are never found.
            Comando.Parameters.AddWithValue("@NumDesp", NumDesp)
            Comando.Parameters.AddWithValue("@Busqueda", Busqueda)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader()
            If Lector.Read() Then
                Encontrado = True
                CNumDespachador.Text = Lector("NumDesp").ToString
                LNombre.Text = Trim(Lector("Nombre").ToString)
                LSobreNombre.Text = Trim(Lector("SobreNombre").ToString)
                CNumExhibidorProductos.Text = Lector("NumExhibidorProductos").ToString
                ' Negative exhibitor numbers are also sent to exhibitor 1, not only a null value.
                If CInt(CNumExhibidorProductos.Text) <= 0 Then CNumExhibidorProductos.Text = "1"
            End If
            Lector.Close()

            If Encontrado Then
                ' Exhibitor 0 rows are shared by every station. An empty CNumEs gives Val 0, which
                ' then matches only the shared rows.
                Sql = "Select Descripcion From TExhibidoresProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs in (0, @NumEs)"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumExhibidorProductos", CInt(CNumExhibidorProductos.Text))
                Comando.Parameters.AddWithValue("@NumEs", CInt(Val(CNumEs.Text)))
                Comando.CommandText = Sql
                Dim Descripcion As Object = Comando.ExecuteScalar()
                ' ExecuteScalar returns Nothing when no row matches and DBNull when Descripcion is
                ' null. Either way the label shows the general warehouse.
                If Descripcion Is Nothing OrElse IsDBNull(Descripcion) Then
                    lblExhibidor.Text = "Almacen General"
                Else
                    lblExhibidor.Text = Trim(Descripcion.ToString)
                End If
            End If
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' Otro despachador vende de otro exhibidor: la lista empieza de nuevo.
        MostrarProductos(NuevaTabla())
        ' The list has already been reset whether or not a dispatcher was found, so a failed read
        ' also discards the items gathered so far.
        If Encontrado Then
            txtDespachador.Text = ""
            BusquedaProducto.Enfocar()
        Else
            ' Clearing CNumDespachador makes both product search and sale finish refuse to run
            ' until a dispatcher is read successfully.
            CNumDespachador.Text = ""
            CNumExhibidorProductos.Text = ""
            LNombre.Text = ""
            LSobreNombre.Text = ""
            lblExhibidor.Text = ""
            lblMensaje.Text = "No se encontro el Despachador: " & Busqueda
            Javascript.SetFocusControl("txtDespachador", Me)
        End If
    End Sub

    '--------------------------------------------------------------------- Productos
    ' Enter en la caja de búsqueda (botón por omisión del panel): nombre elegido de la lista
    ' ("Producto,Descripcion") o código de barras, con "cantidad*" delante si son varias piezas.
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Dim Texto As String = BusquedaProducto.Texto.Trim()
        Dim Cantidad As Decimal = 1
        Dim Numero As String = "", Resto As String = ""
        Dim Sql As String = ""

        ' A dispatcher is required first because the exhibitor used for stock and the product
        ' authorization both depend on it.
        If CNumDespachador.Text = "" Then
            lblMensaje.Text = "Primero lea al Despachador"
            Javascript.SetFocusControl("txtDespachador", Me)
            Exit Sub
        End If

        ' Only an asterisk after the first character splits off a quantity. "3*7501" adds 3 pieces
        ' of code "7501", "1.5*7501" adds 1.5, and "*7501" is searched whole as a code. A quantity
        ' that fails to parse, such as "x*7501", becomes 0 and is refused below.
        Dim Asterisco As Integer = Texto.IndexOf("*"c)
        If Asterisco > 0 Then
            If Not Decimal.TryParse(Texto.Substring(0, Asterisco).Trim(), Cantidad) Then Cantidad = 0
            Texto = Texto.Substring(Asterisco + 1).Trim()
        End If
        If Texto = "" Or Cantidad <= 0 Then
            lblMensaje.Text = "Escriba el Producto o su Codigo de Barras"
            BusquedaProducto.Enfocar()
            Exit Sub
        End If

        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Lector As SqlDataReader = Nothing
        Dim Encontrado As Boolean = False
        Dim Autorizado As Boolean = False
        Dim Producto As Integer, Tipo As Integer, ManejoInventario As Integer
        Dim Codigo As String = "", Descripcion As String = ""
        Dim Precio As Decimal, Existencia As Decimal

        Try
            Conexion = New SqlConnection(CStr(Application("Conexion")))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The product is found by number when SepararValor succeeds and by barcode otherwise. Type
        ' 1 products are left out. Existencia is 0 when the station and exhibitor have no stock
        ' row, and Autorizado counts this dispatcher's 'D' rows in TProductosAut.
        Try
            Sql = "Select Top 1 Producto, Codigo, Descripcion, Precio, Tipo, ManejoInventario, " & _
                  "Existencia = isnull((Select Existencia From TExistenciasProductos Where NumEs = @NumEs and " & _
                  "NumExhibidorProductos = @NumExhibidorProductos and Producto = TProductos.Producto), 0), " & _
                  "Autorizado = (Select Count(*) From TProductosAut Where TipoRegistro = 'D' and NumRegistro = @NumDesp and Producto = TProductos.Producto) " & _
                  "From TProductos Where Producto > 0 and Tipo <> 1 and "
            If controles_busquedaAJAX.SepararValor(Texto, Numero, Resto) Then
                Sql &= "Producto = @Producto"
                Comando.Parameters.AddWithValue("@Producto", CInt(Numero))
            Else
                Sql &= "Codigo = @Codigo"
                Comando.Parameters.AddWithValue("@Codigo", Texto)
            End If
            Comando.Parameters.AddWithValue("@NumEs", CInt(Val(CNumEs.Text)))
            Comando.Parameters.AddWithValue("@NumExhibidorProductos", CInt(Val(CNumExhibidorProductos.Text)))
            Comando.Parameters.AddWithValue("@NumDesp", CInt(Val(CNumDespachador.Text)))
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader()
            If Lector.Read() Then
                Encontrado = True
                Producto = CInt(Lector("Producto"))
                Codigo = Trim(Lector("Codigo").ToString)
                Descripcion = Trim(Lector("Descripcion").ToString)
                ' The price is rounded to cents before any amount is derived from it, so 12.345
                ' becomes 12.35 wherever it is multiplied.
                Precio = Math.Round(CDec(Lector("Precio")), 2)
                Tipo = CInt(Lector("Tipo"))
                ManejoInventario = CInt(Lector("ManejoInventario"))
                Existencia = CDec(Lector("Existencia"))
                Autorizado = CInt(Lector("Autorizado")) > 0
            End If
            Lector.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        If Not Encontrado Then
            lblMensaje.Text = "No se encontro el Producto: " & Texto
            BusquedaProducto.Enfocar()
            Exit Sub
        End If
        ' A product with no authorization row for this dispatcher is never added, however much
        ' stock it has.
        If Not Autorizado Then
            lblMensaje.Text = "Producto no autorizado al Despachador: " & Descripcion
            BusquedaProducto.Enfocar()
            Exit Sub
        End If

        ' Si el producto ya está en la lista se suman las piezas.
        Dim Tabla As DataTable = Productos
        Dim Fila As DataRow = Nothing
        ' Matching rows are merged below, so each product has at most one row and this loop finds
        ' that row.
        For Each Renglon As DataRow In Tabla.Rows
            If CInt(Renglon("Producto")) = Producto Then Fila = Renglon
        Next
        Dim CantidadTotal As Decimal = Cantidad
        If Fila IsNot Nothing Then CantidadTotal += CDec(Fila("Cantidad"))

        ' Stock is checked against the combined pieces. With 2 already listed and 3 more scanned
        ' against a stock of 4, the total of 5 is refused and the list stays as it was. Products
        ' whose ManejoInventario is not 1 skip the check.
        If ManejoInventario = 1 And CantidadTotal > Existencia Then
            lblMensaje.Text = "Solo hay en existencia " & Existencia.ToString("0.##") & " piezas de " & Descripcion
            BusquedaProducto.Enfocar()
            Exit Sub
        End If

        If Fila Is Nothing Then
            Fila = Tabla.NewRow()
            Fila("Codigo") = Codigo
            Fila("Descripcion") = Descripcion
            Fila("Precio") = Precio
            Fila("Producto") = Producto
            Fila("NumMov") = 0
            Fila("ManejoInventario") = ManejoInventario
            Tabla.Rows.Add(Fila)
        End If
        ' Cantidad and Importe are recomputed from the combined total. For example, 3 pieces at
        ' 12.50 give 37.50.
        Fila("Cantidad") = CantidadTotal
        Fila("Importe") = Math.Round(CantidadTotal * Precio, 2)

        ' These boxes describe only the latest scan: CCantidad and CImporte are the pieces and
        ' amount added this time, not the row's totals.
        CProducto.Text = Producto.ToString
        CCodigo.Text = Codigo
        CDescripcion.Text = Descripcion
        CPrecio.Text = Precio.ToString
        CCantidad.Text = Cantidad.ToString
        CImporte.Text = Math.Round(Cantidad * Precio, 2).ToString
        CTipo.Text = Tipo.ToString
        CDisponibles.Text = Existencia.ToString
        CNumMov.Text = "0"

        ' MostrarProductos stores the changed table back in ViewState, which keeps the addition
        ' for the next postback.
        MostrarProductos(Tabla)
        BusquedaProducto.Limpiar()
        BusquedaProducto.Enfocar()
    End Sub

    '--------------------------------------------------------------------- Venta
    Private Sub BtnFinalizarVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFinalizarVenta.Click
        Dim Tabla As DataTable = Productos

        ' Both checks run before any connection is opened, so an empty sale or a missing
        ' dispatcher touches nothing in the database.
        If CNumDespachador.Text = "" Then
            lblMensaje.Text = "Primero lea al Despachador"
            Javascript.SetFocusControl("txtDespachador", Me)
            Exit Sub
        End If
        If Tabla.Rows.Count = 0 Then
            lblMensaje.Text = "Ningun Producto Agregado"
            BusquedaProducto.Enfocar()
            Exit Sub
        End If

        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Transaccion As SqlTransaction = Nothing
        Dim Sql As String = ""
        Dim NumCorteTurno As Integer
        Dim Faltante As String = ""

        Try
            Conexion = New SqlConnection(CStr(Application("Conexion")))
            Conexion.Open()
            ' Every stock update, movement and ticket row for the whole list goes through this one
            ' transaction, so the sale is saved entirely or not at all.
            Transaccion = Conexion.BeginTransaction
            Comando.Connection = Conexion
            Comando.Transaction = Transaccion
            Comando.CommandTimeout = Variables.TimeOutCommand
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' El corte de turno abierto (0 si no hay), como en el traspaso entre exhibidores.
            Sql = "Select Top 1 NumCorteTurno From TCortesTurnoPC Where CorteCerrado = 0 Order by NumCorteTurno"
            Comando.CommandText = Sql
            Dim Corte As Object = Comando.ExecuteScalar()
            ' ExecuteScalar returns Nothing when no turn cut is open, and the movements are then
            ' recorded with cut 0.
            If Corte Is Nothing OrElse IsDBNull(Corte) Then NumCorteTurno = 0 Else NumCorteTurno = CInt(Corte)

            For Each Fila As DataRow In Tabla.Rows
                ' Cleared for each row because the ticket parameters are added later in the loop
                ' body. Without this, the same names would be added again on the next row.
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEs", CInt(Val(CNumEs.Text)))
                Comando.Parameters.AddWithValue("@NumExhibidorProductos", CInt(Val(CNumExhibidorProductos.Text)))
                Comando.Parameters.AddWithValue("@NumDespachador", CInt(Val(CNumDespachador.Text)))
                Comando.Parameters.AddWithValue("@NumUsuario", CInt(Val(CNumUsuario.Text)))
                Comando.Parameters.AddWithValue("@NumCorteTurno", NumCorteTurno)
                Comando.Parameters.AddWithValue("@Producto", CInt(Fila("Producto")))
                Comando.Parameters.AddWithValue("@Volumen", CDec(Fila("Cantidad")))
                Comando.Parameters.AddWithValue("@Precio", CDec(Fila("Precio")))
                Comando.Parameters.AddWithValue("@Monto", CDec(Fila("Importe")))

                If CInt(Fila("ManejoInventario")) = 1 Then
                    ' La existencia se vuelve a revisar dentro de la transacción.
                    Sql = "Select isnull((Select Existencia From TExistenciasProductos Where NumEs = @NumEs and " & _
                          "NumExhibidorProductos = @NumExhibidorProductos and Producto = @Producto), 0)"
                    Comando.CommandText = Sql
                    ' When the stock is short, the loop stops at that product. The rollback below
                    ' also undoes the stock updates and inserts already made for earlier rows.
                    If CDec(Comando.ExecuteScalar()) < CDec(Fila("Cantidad")) Then
                        Faltante = Fila("Descripcion").ToString
                        Exit For
                    End If
                    ' The decrement runs only after the recheck inside the transaction has
                    ' confirmed enough stock for this row's Cantidad.
                    Sql = "Update TExistenciasProductos Set Existencia = Existencia - @Volumen " & _
                          "Where NumEs = @NumEs and NumExhibidorProductos = @NumExhibidorProductos and Producto = @Producto"
                    Comando.CommandText = Sql
                    Comando.ExecuteNonQuery()
                End If

                ' Venta contado del despachador; NumKioscoSelvoto lleva el exhibidor, como lo lee la
                ' captura de aceites del corte de turno.
                Sql = "Insert Into TMovs (NumEs, NumDespachador, NumUsuario, NumCorteTurno, NumKioscoSelvoto, TipoMov, Descripcion, " & _
                      "SaldoAnt, Saldo, Monto, Producto, Volumen, Precio) Values (@NumEs, @NumDespachador, @NumUsuario, @NumCorteTurno, " & _
                      "@NumExhibidorProductos, 2, 'Venta Punto de Venta Aceites', 0, 0, @Monto, @Producto, @Volumen, @Precio)"
                Comando.CommandText = Sql
                Comando.ExecuteNonQuery()

                ' @@IDENTITY gives the last identity value generated on this connection, which
                ' here is the TMovs row just inserted.
                Sql = "Select @@IDENTITY as ident"
                Comando.CommandText = Sql
                ' The movement number is kept in the list row so that the ticket insert and
                ' CNumMov can use it.
                Fila("NumMov") = CInt(Comando.ExecuteScalar())

                ' Each product movement gets its own pending print row, sent to the station's
                ' self-service printer read at first load.
                If chkImprimirTicket.Checked Then
                    Sql = "Insert Into TImpresionesPend (NumEs, NumMov, NumImpresora, Monto) Values (@NumEs, @NumMov, @NumImpresora, @Monto)"
                    Comando.Parameters.AddWithValue("@NumMov", CInt(Fila("NumMov")))
                    Comando.Parameters.AddWithValue("@NumImpresora", CInt(Val(CNumImpresora.Text)))
                    Comando.CommandText = Sql
                    Comando.ExecuteNonQuery()
                End If
            Next

            ' A shortfall ends with a rollback, not a redirect, so the user keeps the list and
            ' sees which product ran out.
            If Faltante <> "" Then
                Transaccion.Rollback()
            Else
                Transaccion.Commit()
            End If
        Catch
            ' Any database error rolls back every row written so far before going to the error
            ' page.
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        If Faltante <> "" Then
            lblMensaje.Text = "Ya no hay existencia suficiente de " & Faltante
            ' The rollback undid the inserts, so the movement numbers written into the list no
            ' longer exist and are reset to 0.
            For Each Fila As DataRow In Tabla.Rows
                Fila("NumMov") = 0
            Next
            MostrarProductos(Tabla)
            Exit Sub
        End If

        ' With one movement per product, CNumMov keeps only the last row's number.
        CNumMov.Text = Tabla.Rows(Tabla.Rows.Count - 1)("NumMov").ToString
        Mensaje.alert("Venta realizada por " & FormatCurrency(CDec(CTotal.Text), 2))
        ' The sale is saved, so the list is emptied for the next customer, while the dispatcher
        ' and exhibitor stay loaded.
        MostrarProductos(NuevaTabla())
        BusquedaProducto.Enfocar()
    End Sub

End Class
