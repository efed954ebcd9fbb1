Imports System.Web.SessionState
Imports System.Data.SqlClient
Imports System.IO.Path

''' <summary>
''' Web Forms page that loads one product, keyed by the Producto request value, into paired controls
''' (an L-prefixed label and a C-prefixed input per field). It lets a user with the
''' product-management privilege edit the product, or delete it, and then returns to the product
''' list.
''' </summary>
Public Class manejo_productos
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the identity and permission checks below guard
    ''' the save and delete handlers too. Only the first request reads the product from the database
    ''' and switches the page to edit mode.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir el código de usuario para inicializar la página
        Try
            ' The lookup result is kept in session. Any failure here or on the next two lines
            ' jumps to the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is resolved from the connection, the session id, the identifier
            ' already in session and the posted idenvalidar2 value. It is stored back in session
            ' and copied into the hidden field, so the final redirects can pass it on to the list
            ' page.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Every later read, update, log entry and delete is keyed on this value. It is re-read
        ' from the request on each load, so the page must always be called with Producto.
        CProducto.Text = Request("Producto")

        ' Permiso returns a status code: 0 is a database failure, -1 is a missing privilege, 1 is
        ' allowed and 2 is a suspended user. Any other value falls through with no redirect and no
        ' user fields filled in.
        Dim Selvoto As New ClassSelvoto()
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos) '(bd, idUsuario, Opcion)
            Case 0 'False
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Previlegios Denegados
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Manejo de Productos"
                Session("mensaje3") = "Opcion: Manejo de Productos"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
            Case 1 'Ok 
                ' CNumUsuario holds the user number later written to TBitacora by both the save
                ' and the delete.
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2 'Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")
        End Select

        ' On postbacks the controls keep their values and visibility through view state, so this
        ' block runs only on the first request. Modifi must not be called again, because it
        ' toggles visibility.
        If Page.IsPostBack = False Then

            Dim sqlAd As SqlDataAdapter
            Dim sqlC As SqlCommand
            Dim sqlCn As SqlConnection = Nothing
            Dim ds As New DataSet
            sqlC = New SqlCommand
            sqlAd = Nothing
            Dim MySqlDataReader As SqlDataReader = Nothing
            Dim st As String = ""
            Dim Conexion As String = Application("Conexion")

            Try
                sqlCn = New SqlConnection(Conexion)
                sqlCn.Open()
                sqlC.Connection = sqlCn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                st = "Select NumFormatoVale, Descripcion From TTFormatoVale Order By Descripcion"
                ' Every command on this page uses the same shared timeout setting.
                sqlC.CommandTimeout = Variables.TimeOutCommand
                sqlC.CommandText = st
                MySqlDataReader = sqlC.ExecuteReader()
                ' The dropdown is bound straight from the open reader. The reader is closed
                ' afterwards because the shared command cannot run the next query while a reader
                ' on its connection is still open.
                CFormatoVales.DataSource = MySqlDataReader
                CFormatoVales.DataBind()
                MySqlDataReader.Close()
            Catch
                ' On failure the reader and the connection are closed before the redirect, because
                ' the redirect ends the request.
                If MySqlDataReader IsNot Nothing Then MySqlDataReader.Close()
                sqlCn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se pudo Leer la Tabla de los Formatos de los Vales&error=" & Codificar.QuitarCambioDeLinea(Err.Description, st))
            End Try

            Try
                ' FormatoVale is the description of the product's voucher format, taken from a
                ' correlated subquery. When no format matches, isnull turns it into 0, which is
                ' what LFormatoVales later displays.
                st = "Select Producto, Codigo, Descripcion, Precio, PrecioFact, Tipo, " & _
                "ClavePemex, FolioVales, ImageName, IEPS, IEPSFact, NumFormatoVale, ManejoInventario, Unidad, Orden, " & _
             "FormatoVale = isnull((Select Descripcion From TTFormatoVale Where NumFormatoVale = TProductos.NumFormatoVale), 0) " & _
             "From TProductos Where Producto= @Producto"
                sqlC.CommandTimeout = Variables.TimeOutCommand
                sqlC.CommandText = st
                ' @Producto is the only parameter of this query. A parameter (not text built into
                ' the SQL) carries the request value.
                sqlC.Parameters.AddWithValue("@Producto", CProducto.Text)
                MySqlDataReader = sqlC.ExecuteReader()
                ' The result of Read is not checked. If no row matches, the first field access
                ' throws and the outer Catch reports the product as probably deleted (code 171).
                MySqlDataReader.Read()
                ' Each field fills both the read-only label and the editable input, so Modifi can
                ' swap between them without reloading. A NULL in any of these columns makes Trim
                ' fail, which also ends in the outer Catch.
                CCodigo.Text = Trim(MySqlDataReader("Codigo"))
                LCodigo.Text = Trim(MySqlDataReader("Codigo"))
                CDescripcion.Text = Trim(MySqlDataReader("Descripcion"))
                LDescripcion.Text = Trim(MySqlDataReader("Descripcion"))
                CPrecio.Text = Trim(MySqlDataReader("Precio"))
                LPrecio.Text = Trim(MySqlDataReader("Precio"))
                CPrecioFact.Text = Trim(MySqlDataReader("PrecioFact"))
                LPrecioFact.Text = Trim(MySqlDataReader("PrecioFact"))
                CIEPS.Text = Trim(MySqlDataReader("IEPS"))
                LIEPS.Text = Trim(MySqlDataReader("IEPS"))
                CUnidad.Text = Trim(MySqlDataReader("Unidad"))
                CIEPSFact.Text = Trim(MySqlDataReader("IEPSFact"))
                LIEPSFact.Text = Trim(MySqlDataReader("IEPSFact"))
                CClavePemex.Text = Trim(MySqlDataReader("ClavePemex"))
                LClavePemex.Text = Trim(MySqlDataReader("ClavePemex"))
                ' FindByValue returns Nothing when the stored value has no item, and IndexOf then
                ' finds no position. So an unknown Orden leaves no valid item selected, rather
                ' than raising an error.
                COrden.SelectedIndex = COrden.Items.IndexOf(COrden.Items.FindByValue(MySqlDataReader("Orden")))
                Try
                    ' ImageName is the only column allowed to be NULL. Trim on a DBNull fails, and
                    ' the inner Catch shows the placeholder text instead of aborting the load.
                    LImageName.Text = Trim(MySqlDataReader("ImageName"))
                Catch
                    LImageName.Text = "Producto Sin Imagen"
                End Try
                ' CTipoAnt keeps the type as loaded, so Modifi can tell whether the product was a
                ' voucher product (type 2) before any user change.
                CTipoAnt.Text = MySqlDataReader("Tipo")
                CTipo.SelectedIndex = CTipo.Items.IndexOf(CTipo.Items.FindByValue(MySqlDataReader("Tipo")))
                ' Products 1, 2 and 3 are handled as fuels. They cannot be deleted, and their
                ' inventory setting is neither shown nor selected.
                If CProducto.Text = "1" Or CProducto.Text = "2" Or CProducto.Text = "3" Then
                    BtnEliminar.Visible = False
                Else
                    LManejoInventari.Visible = True
                    LManejoInventario.Visible = True
                    CManejoInventario.SelectedIndex = CManejoInventario.Items.IndexOf(CManejoInventario.Items.FindByValue(MySqlDataReader("ManejoInventario")))
                    ' ManejoInventario is compared as a number: 1 shows "Si", and any other value,
                    ' such as 0, shows "No".
                    If MySqlDataReader("ManejoInventario") = 1 Then
                        LManejoInventario.Text = "Si"
                    Else
                        LManejoInventario.Text = "No"
                    End If
                End If
                ' Type codes are "0" Productos, "1" Combustibles, "2" Vales and "3" Servicios.
                ' Dispatcher assignment is disabled here for types 1 and 2. Only type 2 shows the
                ' voucher format and preselects it from NumFormatoVale.
                If MySqlDataReader("Tipo") = "1" Then
                    LTipo.Text = "Combustibles"
                    RadioAsignarDespachadores.Enabled = False
                ElseIf MySqlDataReader("Tipo") = "2" Then
                    RadioAsignarDespachadores.Enabled = False
                    LTipo.Text = "Vales"
                    LFormatoVale.Visible = True
                    LFormatoVales.Visible = True
                    LFormatoVales.Text = MySqlDataReader("FormatoVale")
                    CFormatoVales.SelectedIndex = CFormatoVales.Items.IndexOf(CFormatoVales.Items.FindByValue(MySqlDataReader("NumFormatoVale")))
                ElseIf MySqlDataReader("Tipo") = "0" Then
                    LTipo.Text = "Productos"
                ElseIf MySqlDataReader("Tipo") = "3" Then
                    LTipo.Text = "Servicios"
                End If
                MySqlDataReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=171&ref=Producto: " & CProducto.Text & "&ref2=Probablemente haya sido Borrado&error=" & Codificar.QuitarCambioDeLinea(Err.Description, st))
            Finally
                ' Runs even after the Catch redirect has ended the request, so the connection is
                ' always released.
                sqlCn.Close()
                sqlCn = Nothing
            End Try

            ' The labels start out visible and the inputs hidden. A single call flips them into
            ' edit mode.
            Modifi()
        End If
    End Sub

    ''' <summary>
    ''' Flips every paired label and input, and both buttons, to the opposite visibility. The result
    ''' depends on the current state, so each call reverses the previous one. It then applies fixed
    ''' rules that do not toggle: fuels (products 1 to 3) keep code, description and price read-only
    ''' and show the type as a label. Other products get the inventory dropdown but lose the billing
    ''' price and IEPS inputs.
    ''' </summary>
    Protected Sub Modifi()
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
        If CProducto.Text = "1" Or CProducto.Text = "2" Or CProducto.Text = "3" Then
            CCodigo.ReadOnly = True
            CDescripcion.ReadOnly = True
            CPrecio.ReadOnly = True
            CTipo.Visible = False
            LTipo.Visible = True
            ' Besides the read-only fields, the fuel branch leaves the billing price and IEPS
            ' inputs in their toggled, visible state, so for fuels those are the fields the user
            ' can still change.
            Mensaje.alert("Este Producto es un Combustible, asi que solo podra Modificar el Precio de Facturacion")
        Else
            CManejoInventario.Visible = True
            LManejoInventario.Visible = False
            LPrecio2.Visible = False
            ' Hiding the billing price here matters on save: BtnGuardar_Click copies Precio into
            ' PrecioFact whenever this box is hidden.
            CPrecioFact.Visible = False
            LIEPS2.Visible = False
            CIEPS.Visible = False
            LIEPS3.Visible = False
            CIEPSFact.Visible = False
            ChkModificarIEPS.Visible = False
        End If
        ' The voucher-format pair is toggled only when the product was loaded as type 2. Otherwise
        ' CTipo_SelectedIndexChanged controls its visibility.
        If CTipoAnt.Text = "2" Then
            LFormatoVales.Visible = Not LFormatoVales.Visible
            CFormatoVales.Visible = Not CFormatoVales.Visible
        End If
        Javascript.SetFocusControl("CCodigo", Page)
    End Sub

    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        Dim sqlC As SqlCommand
        Dim sqlCn As SqlConnection = Nothing
        Dim sqlTra As SqlTransaction = Nothing
        Dim MySqlDataReader As SqlDataReader = Nothing
        sqlC = New SqlCommand
        Dim sql As String = "", Conexion As String
        Dim FormatoVales As Integer
        Conexion = Application("Conexion")

        ' For non-fuel products the billing price input is hidden. The stored billing price then
        ' always equals the sale price, e.g. Precio 25.50 also saves PrecioFact 25.50.
        If CPrecioFact.Visible = False Then
            CPrecioFact.Text = CPrecio.Text
        End If
        '////////////////////////////// Operaciones con el Archivo
        Dim fileArchivo As String = GetFileName(Archivo.PostedFile.FileName)
        Dim NombreArchivo As String

        If Not fileArchivo = "" Then
            Try
                ' Only extensions claimed by one of the installed image decoders are saved. Any
                ' other file aborts the save before the database is touched.
                If Not EsExtensionDeImagen(fileArchivo) Then
                    Throw New ArgumentException("El archivo no tiene un formato de imagen reconocido")
                End If
                ' The file is stored under its own name in a single fixed folder, and the database
                ' keeps only that name.
                NombreArchivo = Server.MapPath("/privivan/gasolinera/administracion/productos/imagenesproductos") & "\" & fileArchivo
                Archivo.PostedFile.SaveAs(NombreArchivo)
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "No se pudo Subir el Archivo de Imagen"))
            End Try
            ' From here on, fileArchivo holds SQL text, not a file name. With an upload it is the
            ' parameter name @ImageName. Without one it is the bare column name ImageName, so the
            ' UPDATE assigns the column to itself and keeps the current image.
            sqlC.Parameters.AddWithValue("@ImageName", fileArchivo)
            fileArchivo = "@ImageName"
        Else
            fileArchivo = "ImageName"
        End If

        Try
            sqlCn = New SqlConnection(Conexion)
            sqlCn.Open()
            ' The transaction starts only after any image file has been written. A later rollback
            ' therefore undoes the database changes but leaves the uploaded file on disk.
            sqlTra = sqlCn.BeginTransaction
            sqlC.Connection = sqlCn
            sqlC.Transaction = sqlTra
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        sqlC.Parameters.AddWithValue("@Producto", CProducto.Text)

        ' The option list is enabled only while the type is 0 (Productos), as set in Page_Load and
        ' CTipo_SelectedIndexChanged. Value "2" grants the product to dispatchers, "3" revokes it,
        ' and any other value changes nothing.
        If RadioAsignarDespachadores.Enabled = True Then
            Select Case RadioAsignarDespachadores.SelectedItem.Value
                Case "2"
                    Try
                        ' Adds a 'D' authorization row for each dispatcher not marked 'BORRADO.'
                        ' and with NumDesp above 0. The NOT IN subquery skips dispatchers that
                        ' already have a row for this product, so repeated saves create no
                        ' duplicates.
                        sql = "Insert Into dbo.TProductosAut (" & _
                                 "TipoRegistro, NumRegistro, Producto) " & _
                                 "Select 'D', NumRegistro = NumDesp, @Producto" & _
                                 " From TDespachadores " & _
                                     "Where 	SobreNombre <> 'BORRADO.' and NumDesp > 0 and " & _
                                         "NumDesp not in (Select NumRegistro From TProductosAut Where TipoRegistro = 'D' And Producto = @Producto)"
                        sqlC.CommandTimeout = Variables.TimeOutCommand
                        sqlC.CommandText = sql
                        sqlC.ExecuteNonQuery()
                    Catch
                        sqlTra.Rollback()
                        sqlCn.Close()
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
                    End Try
                Case "3"
                    Try
                        ' Removes every dispatcher ('D') authorization for this product in one
                        ' statement.
                        sql = "Delete TProductosAut Where TipoRegistro = 'D' and Producto = @Producto"
                        sqlC.CommandTimeout = Variables.TimeOutCommand
                        sqlC.CommandText = sql
                        sqlC.ExecuteNonQuery()
                    Catch
                        sqlTra.Rollback()
                        sqlCn.Close()
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
                    End Try
            End Select
        End If

        Try
            ' If no format is selected or the value is not numeric, the conversion fails and
            ' NumFormatoVale is saved as 0. The integer is then placed directly into the UPDATE
            ' text.
            FormatoVales = CFormatoVales.SelectedItem.Value
        Catch
            FormatoVales = 0
        End Try

        sqlC.Parameters.AddWithValue("@Codigo", CCodigo.Text)
        sqlC.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
        sqlC.Parameters.AddWithValue("@Tipo", CTipo.SelectedItem.Value.ToString)
        sqlC.Parameters.AddWithValue("@Precio", CPrecio.Text)
        sqlC.Parameters.AddWithValue("@PrecioFact", CPrecioFact.Text)
        sqlC.Parameters.AddWithValue("@IEPS", CIEPS.Text)
        sqlC.Parameters.AddWithValue("@IEPSFact", CIEPSFact.Text)
        sqlC.Parameters.AddWithValue("@ClavePemex", CClavePemex.Text)
        sqlC.Parameters.AddWithValue("@Unidad", CUnidad.Text)
        sqlC.Parameters.AddWithValue("@ManejoInventario", CManejoInventario.SelectedItem.Value.ToString)
        sqlC.Parameters.AddWithValue("@Orden", COrden.SelectedItem.Value.ToString)

        ' ImageName and NumFormatoVale are built into the statement text from the choices above.
        ' Every other column is set through the parameters added just before.
        sql = "Update TProductos set " & _
           " Codigo = @Codigo" & _
           ", Descripcion = @Descripcion" & _
           ", Tipo = @Tipo" & _
           ", Precio  = @Precio" & _
           ", PrecioFact  = @PrecioFact" & _
           ", IEPS = @IEPS" & _
           ", IEPSFact = @IEPSFact" & _
           ", ClavePemex = @ClavePemex" & _
           " , Unidad = @Unidad" & _
           " , ImageName = " & fileArchivo & _
           ", ManejoInventario = @ManejoInventario" & _
           ", NumFormatoVale = " & FormatoVales.ToString & _
           ", Orden = @Orden" & _
           "  Where Producto = @Producto"

        sqlC.CommandTimeout = Variables.TimeOutCommand
        sqlC.CommandText = sql
        Try
            sqlC.ExecuteNonQuery()
        Catch
            sqlTra.Rollback()
            sqlCn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=251&ref=" & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Parte que registra la operación que realizo el usuario en Bitácora
        Try
            sqlC.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The description is cut to 41 characters, so with the 19-character prefix the log
            ' text never exceeds 60 characters. The delete path uses 18 + 42 for the same total.
            sqlC.Parameters.AddWithValue("@DescBitacora", "Modif de Producto: " & Left(CDescripcion.Text, 41))
            sql = "Insert Into TBitacora (NumUsuario, NumProducto, Descripcion) " & _
                    "Values (@NumUsuario,@Producto,@DescBitacora)"
            sqlC.CommandTimeout = Variables.TimeOutCommand
            sqlC.CommandText = sql
            sqlC.ExecuteNonQuery()
        Catch
            sqlTra.Rollback()
            sqlCn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Modificar Producto: " & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Try
            ' The commit covers the authorization change, the update and the log insert together.
            ' The list page is reached only after a successful commit.
            sqlTra.Commit()
        Catch
            sqlTra.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            sqlCn.Close()
            sqlCn = Nothing
        End Try
        Response.Redirect("/privivan/gasolinera/administracion/productos/listar_productos.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' Takes the file's extension and searches the patterns of every installed image decoder for
    ''' it, ignoring case. For example, "foto.JPG" gives ".JPG", which matches a decoder pattern
    ''' "*.jpg" through its extension ".jpg". A name with no extension returns False at once.
    ''' </summary>
    Private Function EsExtensionDeImagen(ByVal nombre As String) As Boolean
        Dim ext As String = GetExtension(nombre)
        If String.IsNullOrEmpty(ext) Then Return False
        For Each codec As System.Drawing.Imaging.ImageCodecInfo In System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()
            If codec.FilenameExtension Is Nothing Then Continue For
            ' Each decoder lists its patterns in a single string separated by semicolons, so the
            ' patterns are split and trimmed before their extensions are compared.
            For Each patron As String In codec.FilenameExtension.Split(";"c)
                If String.Equals(GetExtension(patron.Trim()), ext, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Next
        Return False
    End Function

    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click
        ' The text product id is converted to Integer when passed, so a non-numeric value fails
        ' before any database work.
        EliminarProducto(CProducto.Text)
    End Sub

    ''' <summary>
    ''' Deletes the product row and writes a log entry in a transaction named BajaProducto, then
    ''' returns to the list page. On any step's failure it rolls back and redirects with back=-2.
    ''' </summary>
    Protected Sub EliminarProducto(ByVal key As Integer)

        If key.ToString = "IEPS" Then
            CIEPS.Enabled = True
        Else

            Dim sqlC As New SqlCommand
            Dim sqlCn As SqlConnection = Nothing
            Dim sql, Conexion As String
            Dim sqlTra As SqlTransaction = Nothing
            Conexion = Application("Conexion")
            Dim MySqlDataReader As SqlDataReader = Nothing
            Dim st As String = ""

            Try
                sqlCn = New SqlConnection(Conexion)
                sqlCn.Open()
                sqlTra = sqlCn.BeginTransaction("BajaProducto")
                sqlC.Connection = sqlCn
                sqlC.Transaction = sqlTra
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' The integer key is placed directly into the statement text, and only the row
                ' whose Producto equals it is deleted.
                st = "Delete From TProductos Where Producto = " & key.ToString
                sqlC.CommandTimeout = Variables.TimeOutCommand
                sqlC.CommandText = st
                sqlC.ExecuteNonQuery()
            Catch
                sqlTra.Rollback()
                sqlCn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=210&ref=" & LDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, st))
            End Try

            Try
                sqlC.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                ' The log text comes from CDescripcion, so it records the description as shown on
                ' the page rather than a value re-read from the deleted row.
                sqlC.Parameters.AddWithValue("@DescBitacora", "Elimino Producto: " & Left(CDescripcion.Text, 42))
                st = "Insert Into TBitacora (NumUsuario, NumProducto, Descripcion) Values (@NumUsuario," & key.ToString & ",@DescBitacora)"
                sqlC.CommandTimeout = Variables.TimeOutCommand
                sqlC.CommandText = st
                sqlC.ExecuteNonQuery()
            Catch
                sqlTra.Rollback()
                sqlCn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=118&ref=Eliminar Producto: " & LDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, st))
            End Try

            Try
                sqlTra.Commit()
            Catch
                sqlTra.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, st))
            Finally
                sqlCn.Close()
                sqlCn = Nothing
            End Try
            Response.Redirect("/privivan/gasolinera/administracion/productos/listar_productos.aspx?idenvalidar=" & idenvalidar.Value)
        End If

    End Sub 'EliminarProducto

    ''' <summary>
    ''' Picks a default Orden for each type: Productos 3, Combustibles 1, Vales 5, Servicios 7. It
    ''' shows the voucher-format picker only for Vales and enables dispatcher assignment only for
    ''' Productos. These rules must match the ones Page_Load applies to a loaded product.
    ''' </summary>
    Private Sub CTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipo.SelectedIndexChanged

        Select Case CTipo.SelectedItem.Value
            Case 0 'Productos
                COrden.SelectedIndex = COrden.Items.IndexOf(COrden.Items.FindByValue(3))
            Case 1 'Combustibles
                COrden.SelectedIndex = COrden.Items.IndexOf(COrden.Items.FindByValue(1))
            Case 2 'Vales
                COrden.SelectedIndex = COrden.Items.IndexOf(COrden.Items.FindByValue(5))
            Case 3 'Servicios
                COrden.SelectedIndex = COrden.Items.IndexOf(COrden.Items.FindByValue(7))
        End Select
        If CTipo.SelectedItem.Value = "2" Then 'Vales
            LFormatoVale.Visible = True
            CFormatoVales.Visible = True
        Else
            LFormatoVale.Visible = False
            LFormatoVales.Visible = False
            CFormatoVales.Visible = False
        End If
        If CTipo.SelectedItem.Value = "0" Then 'Producto
            RadioAsignarDespachadores.Enabled = True
        Else
            RadioAsignarDespachadores.Enabled = False
        End If

        ' The inventory setting applies to every type except fuels. For type 1 both its label and
        ' its dropdown are hidden.
        If CTipo.SelectedItem.Value <> "1" Then 'Combustible
            LManejoInventari.Visible = True
            CManejoInventario.Visible = True
        Else
            LManejoInventari.Visible = False
            LManejoInventario.Visible = False
            CManejoInventario.Visible = False

        End If
    End Sub

    Protected Sub BtnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModificar.Click

    End Sub


    ''' <summary>
    ''' Only calls Mensaje.alert with a warning when the box becomes checked. It changes no data,
    ''' and unchecking does nothing.
    ''' </summary>
    Protected Sub ChkModificarIEPS_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs)
        If ChkModificarIEPS.Checked = True Then
            Mensaje.alert("La Modificacion del campo IEPS afectara a las Ventas de toda la Gasolinera")
        End If
    End Sub
End Class
