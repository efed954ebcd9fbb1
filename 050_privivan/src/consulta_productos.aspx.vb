Imports System.Data.SqlClient
Imports System.IO

' Consulta y modificación de un producto: /privivan/gasolinera/administracion/productos/consulta_productos.aspx?Producto=
' Muestra el producto con etiquetas; "Modificar" cambia a los campos de captura y "Guardar" graba
' TProductos, las asignaciones a despachadores (TProductosAut) y la bitácora.
Partial Public Class consulta_productos
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Privilegios As New ClassSelvoto
        ' Permiso's result picks the path. Only case 1 lets the page continue with the signed-in
        ' user's nickname and number. CNumUsuario keeps that number for the log insert in
        ' BtnGuardar_Click. Cases -1 and 2 fill the three Session messages and then send the user
        ' to selvoto.aspx with mensaje=1.
        Select Case Privilegios.Permiso(Application("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos)
            Case 0 'No pudo leer la opcion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene permisos
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Consulta de Producto"
                Session("mensaje3") = "Opcion: Manejo de Productos"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
            Case 1 'Tiene permiso
                LUsuario.Text = Privilegios.SobreNombre
                CNumUsuario.Text = Privilegios.NumUsuario
            Case 2 'Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
        End Select

        ' The product is read only on the first request. Later post backs depend on the values the
        ' controls already hold, above all CProducto, which EsCombustible and the save both use.
        If Not Page.IsPostBack Then
            ' The product number is kept as text exactly as it came in the query string.
            CProducto.Text = Request("Producto")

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
                Sql = "Select NumFormatoVale, Descripcion From TTFormatoVale Order By Descripcion"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Sql
                Lector = Comando.ExecuteReader()
                CFormatoVales.DataSource = Lector
                CFormatoVales.DataBind()
                Lector.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se pudo Leer la Tabla de los Formatos de los Vales&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            Try
                Sql = "Select Producto, Codigo, Descripcion, Precio, PrecioFact, Tipo, ClavePemex, ImageName, IEPS, IEPSFact, " & _
                      "NumFormatoVale, ManejoInventario, Unidad, " & _
                      "FormatoVale = isnull((Select Descripcion From TTFormatoVale Where NumFormatoVale = TProductos.NumFormatoVale), '') " & _
                      "From TProductos Where Producto = @Producto"
                ' The same command is reused for the product query, so its parameters are cleared
                ' first.
                Comando.Parameters.Clear()
                ' Val reads the leading digits and gives 0 for text with none. For example,
                ' "12abc" becomes 12 and "abc" becomes 0. A number with no row then fails at the
                ' Read check below.
                Comando.Parameters.AddWithValue("@Producto", CInt(Val(CProducto.Text)))
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Sql
                Lector = Comando.ExecuteReader()
                ' A missing product is turned into an exception, so the Catch below sends the user
                ' to the error page with err=171 and the note that it was probably deleted.
                If Not Lector.Read() Then
                    Throw New ApplicationException("No existe el producto " & CProducto.Text)
                End If

                ' Each value goes into both the edit box (C...) and its label (L...). This lets
                ' Modifi switch views by changing visibility alone.
                CCodigo.Text = Trim(Lector("Codigo").ToString)
                LCodigo.Text = CCodigo.Text
                CDescripcion.Text = Trim(Lector("Descripcion").ToString)
                LDescripcion.Text = CDescripcion.Text
                CPrecio.Text = Trim(Lector("Precio").ToString)
                LPrecio.Text = CPrecio.Text
                CPrecioFact.Text = Trim(Lector("PrecioFact").ToString)
                LPrecioFact.Text = CPrecioFact.Text
                CIEPS.Text = Trim(Lector("IEPS").ToString)
                LIEPS.Text = CIEPS.Text
                CIEPSFact.Text = Trim(Lector("IEPSFact").ToString)
                LIEPSFact.Text = CIEPSFact.Text
                CClavePemex.Text = Trim(Lector("ClavePemex").ToString)
                LClavePemex.Text = CClavePemex.Text
                LUnidad.Text = Trim(Lector("Unidad").ToString)
                LImageName.Text = Trim(Lector("ImageName").ToString)
                If LImageName.Text = "" Then LImageName.Text = "Producto Sin Imagen"

                ' CTipoAnt keeps the stored type. Modifi uses it later to decide on the
                ' voucher-format controls, even if CTipo has been changed since.
                CTipoAnt.Text = Lector("Tipo").ToString
                ' FindByValue gives Nothing for a value that is not in the list, and IndexOf then
                ' gives -1, so no item is selected.
                CTipo.SelectedIndex = CTipo.Items.IndexOf(CTipo.Items.FindByValue(CTipoAnt.Text))
                CManejoInventario.SelectedIndex = CManejoInventario.Items.IndexOf(CManejoInventario.Items.FindByValue(Lector("ManejoInventario").ToString))
                CFormatoVales.SelectedIndex = CFormatoVales.Items.IndexOf(CFormatoVales.Items.FindByValue(Lector("NumFormatoVale").ToString))

                ' For non-fuel products the inventory label shows "Si" only when the stored value
                ' is exactly "1", and "No" otherwise.
                If Not EsCombustible() Then
                    LManejoInventari.Visible = True
                    If Lector("ManejoInventario").ToString = "1" Then
                        LManejoInventario.Text = "Si"
                    Else
                        LManejoInventario.Text = "No"
                    End If
                End If

                ' Only type "0" leaves the dispatcher assignment enabled, which is the same rule
                ' as CTipo_SelectedIndexChanged. Type "2" also shows its voucher format.
                Select Case CTipoAnt.Text
                    Case "0"
                        LTipo.Text = "Productos"
                    Case "1"
                        LTipo.Text = "Combustibles"
                        RadioAsignarDespachadores.Enabled = False
                    Case "2"
                        LTipo.Text = "Vales"
                        RadioAsignarDespachadores.Enabled = False
                        LFormatoVale.Visible = True
                        LFormatoVales.Visible = True
                        LFormatoVales.Text = Lector("FormatoVale").ToString
                    Case "3"
                        LTipo.Text = "Servicios"
                        RadioAsignarDespachadores.Enabled = False
                End Select
                Lector.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=171&ref=Producto: " & CProducto.Text & "&ref2=Probablemente haya sido Borrado&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Conexion.Close()
                Conexion = Nothing
            End Try
        End If

    End Sub

    ' Los productos 1, 2 y 3 son los combustibles: de ellos sólo se cambian el precio de facturación y el IEPS.
    Private Function EsCombustible() As Boolean
        ' This compares the text exactly. "2" counts as a fuel, but "02" or " 2" does not.
        Return CProducto.Text = "1" Or CProducto.Text = "2" Or CProducto.Text = "3"
    End Function

    ' Cambia entre la vista de consulta (etiquetas) y la de modificación (campos de captura).
    Protected Sub Modifi()
        ' Each Visible is flipped rather than set, so the outcome depends on the current state.
        ' The fixed settings in the branches below then override some of these flips.
        LCodigo.Visible = Not LCodigo.Visible
        LDescripcion.Visible = Not LDescripcion.Visible
        LPrecio.Visible = Not LPrecio.Visible
        LPrecioFact.Visible = Not LPrecioFact.Visible
        LIEPS.Visible = Not LIEPS.Visible
        LIEPSFact.Visible = Not LIEPSFact.Visible
        LClavePemex.Visible = Not LClavePemex.Visible
        LTipo.Visible = Not LTipo.Visible
        LImageName.Visible = Not LImageName.Visible
        BtnGuardar.Visible = Not BtnGuardar.Visible
        BtnModificar.Visible = Not BtnModificar.Visible
        PanelArchivo.Visible = Not PanelArchivo.Visible
        CCodigo.Visible = Not CCodigo.Visible
        CDescripcion.Visible = Not CDescripcion.Visible
        CPrecio.Visible = Not CPrecio.Visible
        CPrecioFact.Visible = Not CPrecioFact.Visible
        CIEPS.Visible = Not CIEPS.Visible
        CIEPSFact.Visible = Not CIEPSFact.Visible
        CClavePemex.Visible = Not CClavePemex.Visible
        CTipo.Visible = Not CTipo.Visible
        ChkModificarIEPS.Visible = Not ChkModificarIEPS.Visible
        RadioAsignarDespachadores.Visible = Not RadioAsignarDespachadores.Visible
        ' For fuels the code, description and price stay read-only and the type cannot be changed.
        ' The billing price and IEPS boxes stay editable.
        If EsCombustible() Then
            CCodigo.ReadOnly = True
            CDescripcion.ReadOnly = True
            CPrecio.ReadOnly = True
            CTipo.Visible = False
            LTipo.Visible = True
            Mensaje.alert("Este Producto es un Combustible, asi que solo podra Modificar el Precio de Facturacion")
        Else
            ' For non-fuels the billing price and IEPS controls are hidden, because the save
            ' copies the price into the billing price. The inventory list is shown in their place.
            CManejoInventario.Visible = True
            LManejoInventario.Visible = False
            LPrecioFact.Visible = False
            CPrecioFact.Visible = False
            LIEPS.Visible = False
            CIEPS.Visible = False
            LIEPSFact.Visible = False
            CIEPSFact.Visible = False
            ChkModificarIEPS.Visible = False
        End If
        ' This decision uses the stored type, not the current CTipo choice.
        If CTipoAnt.Text = "2" Then
            LFormatoVales.Visible = Not LFormatoVales.Visible
            CFormatoVales.Visible = Not CFormatoVales.Visible
        End If
        Javascript.SetFocusControl("CCodigo", Page)
    End Sub

    Private Sub BtnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModificar.Click
        Modifi()
    End Sub

    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        ' If the page validators fail, nothing is written.
        If Not Page.IsValid Then Exit Sub

        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim Transaccion As SqlTransaction = Nothing
        Dim Sql As String = ""
        Dim FormatoVales As Integer
        ' With no upload the update reads "ImageName = ImageName", which keeps the stored file
        ' name. An upload switches this to the parameter.
        Dim Imagen As String = "ImageName"

        ' Fuera de los combustibles el precio de facturación es el mismo precio.
        If Not EsCombustible() Then
            ' For a non-fuel product the billing price always equals the price. For example, a
            ' price of 25.50 is saved as both Precio and PrecioFact.
            CPrecioFact.Text = CPrecio.Text
        End If

        Dim NombreArchivo As String = ""
        ' Only the file-name part of the name the client posted is kept. An empty name means
        ' nothing was uploaded.
        If Archivo.PostedFile IsNot Nothing Then NombreArchivo = Path.GetFileName(Archivo.PostedFile.FileName)
        If NombreArchivo <> "" Then
            Try
                ' The extension check ignores case, so "FOTO.PNG" passes. A ".tif" file throws,
                ' and the Catch redirects to the error page before any database work starts.
                If Not EsExtensionDeImagen(NombreArchivo) Then
                    Throw New ArgumentException("El archivo no tiene un formato de imagen reconocido")
                End If
                ' The file is written to disk before the transaction begins. A rollback later on
                ' leaves the file in place, and a file already there with the same name is
                ' replaced.
                Archivo.PostedFile.SaveAs(Path.Combine(Server.MapPath("/privivan/gasolinera/administracion/productos/imagenesproductos"), NombreArchivo))
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "No se pudo Subir el Archivo de Imagen"))
            End Try
            Comando.Parameters.AddWithValue("@ImageName", NombreArchivo)
            Imagen = "@ImageName"
        End If

        Try
            Conexion = New SqlConnection(CStr(Application("Conexion")))
            Conexion.Open()
            ' The dispatcher change, the product update and the log insert all run in this one
            ' transaction. A failure in any of them rolls back all three.
            Transaccion = Conexion.BeginTransaction
            Comando.Connection = Conexion
            Comando.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' @Producto is shared by every statement below, along with @ImageName when a file was
        ' uploaded.
        Comando.Parameters.AddWithValue("@Producto", CInt(Val(CProducto.Text)))

        ' 1 = sin cambios, 2 = asignar el producto a todos los despachadores, 3 = quitárselo a todos.
        If RadioAsignarDespachadores.Enabled And RadioAsignarDespachadores.SelectedItem IsNot Nothing Then
            Select Case RadioAsignarDespachadores.SelectedItem.Value
                Case "2"
                    ' Only dispatchers that do not already have the product are inserted, so
                    ' repeating this adds no duplicates. For example, with dispatchers 1, 2 and 3,
                    ' where 2 already has the product, rows go in for 1 and 3. Dispatchers marked
                    ' 'BORRADO.' and numbers of 0 or less are skipped.
                    Sql = "Insert Into dbo.TProductosAut (TipoRegistro, NumRegistro, Producto) " & _
                          "Select 'D', NumRegistro = NumDesp, @Producto From TDespachadores " & _
                          "Where SobreNombre <> 'BORRADO.' and NumDesp > 0 and " & _
                          "NumDesp not in (Select NumRegistro From TProductosAut Where TipoRegistro = 'D' And Producto = @Producto)"
                Case "3"
                    ' Only dispatcher ('D') authorizations for this product are removed.
                    Sql = "Delete TProductosAut Where TipoRegistro = 'D' and Producto = @Producto"
                Case Else
                    Sql = ""
            End Select
            If Sql <> "" Then
                Try
                    Comando.CommandTimeout = TimeOutCommand
                    Comando.CommandText = Sql
                    Comando.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
        End If

        Try
            ' A missing selection or a non-numeric value raises an error here, and the product is
            ' then saved with format 0.
            FormatoVales = CInt(CFormatoVales.SelectedItem.Value)
        Catch
            FormatoVales = 0
        End Try

        Comando.Parameters.AddWithValue("@Codigo", CCodigo.Text)
        Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
        Comando.Parameters.AddWithValue("@Tipo", CInt(CTipo.SelectedItem.Value))
        Comando.Parameters.AddWithValue("@Precio", CDec(CPrecio.Text))
        Comando.Parameters.AddWithValue("@PrecioFact", CDec(CPrecioFact.Text))
        Comando.Parameters.AddWithValue("@IEPS", CDec(CIEPS.Text))
        Comando.Parameters.AddWithValue("@IEPSFact", CDec(CIEPSFact.Text))
        Comando.Parameters.AddWithValue("@ClavePemex", CClavePemex.Text)
        Comando.Parameters.AddWithValue("@ManejoInventario", CInt(CManejoInventario.SelectedItem.Value))
        Comando.Parameters.AddWithValue("@NumFormatoVale", FormatoVales)

        ' Imagen is either the column name or "@ImageName", as set above, so the same statement
        ' covers both the upload and no-upload cases.
        Sql = "Update TProductos Set Codigo = @Codigo, Descripcion = @Descripcion, Tipo = @Tipo, Precio = @Precio, " & _
              "PrecioFact = @PrecioFact, IEPS = @IEPS, IEPSFact = @IEPSFact, ClavePemex = @ClavePemex, " & _
              "ImageName = " & Imagen & ", ManejoInventario = @ManejoInventario, NumFormatoVale = @NumFormatoVale " & _
              "Where Producto = @Producto"
        Try
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=251&ref=" & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The prefix "Modif de Producto: " is 19 characters. Adding at most 41 characters of
            ' the description keeps the log text to 60 characters.
            Comando.Parameters.AddWithValue("@DescBitacora", "Modif de Producto: " & Left(CDescripcion.Text, 41))
            Sql = "Insert Into TBitacora (NumUsuario, NumProducto, Descripcion) Values (@NumUsuario, @Producto, @DescBitacora)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Modificar Producto: " & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The work is committed only after all three statements succeed. The user then returns
            ' to the product list, and idenvalidar is passed on with the redirect.
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        Response.Redirect("/privivan/gasolinera/administracion/productos/listar_productos.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    Private Function EsExtensionDeImagen(ByVal nombre As String) As Boolean
        ' GetExtension includes the dot and gives an empty string for a name without one, so such
        ' files are rejected.
        Select Case Path.GetExtension(nombre).ToLowerInvariant()
            Case ".jpg", ".jpeg", ".gif", ".png", ".bmp"
                Return True
        End Select
        Return False
    End Function

    Private Sub CTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipo.SelectedIndexChanged
        ' The voucher-format list is shown only for type "2". Any other type hides both the list
        ' and the format labels.
        If CTipo.SelectedItem.Value = "2" Then 'Vales
            LFormatoVale.Visible = True
            CFormatoVales.Visible = True
        Else
            LFormatoVale.Visible = False
            LFormatoVales.Visible = False
            CFormatoVales.Visible = False
        End If

        ' This keeps the dispatcher assignment tied to type "0", which is the condition the save
        ' checks before running it.
        RadioAsignarDespachadores.Enabled = (CTipo.SelectedItem.Value = "0") 'Productos

        ' Fuel type hides every inventory control. The other types show the inventory label and
        ' the list.
        If CTipo.SelectedItem.Value <> "1" Then 'No es Combustible
            LManejoInventari.Visible = True
            CManejoInventario.Visible = True
        Else
            LManejoInventari.Visible = False
            LManejoInventario.Visible = False
            CManejoInventario.Visible = False
        End If
    End Sub

    ' Enlazado en la página (OnCheckedChanged): el IEPS sólo se captura con esta casilla marcada.
    Protected Sub ChkModificarIEPS_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The IEPS box can be edited only while this box is checked. Checking it also shows a
        ' warning message.
        CIEPS.Enabled = ChkModificarIEPS.Checked
        If ChkModificarIEPS.Checked Then
            Mensaje.alert("La Modificacion del campo IEPS afectara a las Ventas de toda la Gasolinera")
        End If
    End Sub

End Class
