Imports System.Data.SqlClient
Imports privivan.Identificador
Imports privivan.ClassSelvoto
Imports System.IO

Partial Public Class alta_producto
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs before Page_Load and only calls InitializeComponent, whose body is empty here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, postbacks included. It refreshes the session identifiers and checks
    ''' the product-management privilege. On the first request only, it also fills the
    ''' voucher-format list. Page_Load always runs before BtnAceptar_Click, so the labels it fills
    ''' are set by the time the save handler reads them.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The identifier comes from the session, with the posted idenvalidar2 field also
            ' passed in. The result is stored back in the session and copied into the hidden field
            ' idenvalidar, which the final redirect after saving sends on to the product list.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' A failure in either helper ends the request on the error page with code 1100, so the
            ' permission check below never runs.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim laclase As New ClassSelvoto 'Creando el objeto Clase

        ' Permiso's result picks one of four outcomes: 0 means the option could not be read, -1
        ' means no privilege, 1 means allowed and 2 means suspended. Any other value matches no
        ' Case, so the page continues with LUsuario and CNumUsuario left unfilled.
        Select Case laclase.Permiso(Application("Conexion"), Session("idenvalidar"), Enumeraciones.Privilegio.ManejoProductos)

            Case 0 'No pudo leer la opcion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))

            Case -1 ' no tiene permisos
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta de Producto"
                Session("mensaje3") = "Opcion: Manejo de Productos"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")

            ' Only this branch fills CNumUsuario. BtnAceptar_Click later writes that value as
            ' NumUsuario in the TBitacora row.
            Case 1 ' tiene permiso, checando si ya cargo datos
                LUsuario.Text = laclase.SobreNombre
                CNumUsuario.Text = laclase.NumUsuario

            Case 2 'esta suspendido
                ' Both the denied and the suspended branches put three lines of text in the
                ' session and send the user to selvoto.aspx with mensaje=1.
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.aspx?mensaje=1")

        End Select

        ' Binding only on the first request keeps the option the user picked across postbacks,
        ' such as the one CTipo triggers. Rebinding each time would reset it.
        If Not Page.IsPostBack Then
            Dim elComando As SqlCommand
            Dim laConexion As SqlConnection = Nothing
            Dim dataReader As SqlDataReader = Nothing
            elComando = New SqlCommand
            Dim laCadena As String = ""
            Dim cadena As String = CStr(Application("Conexion"))
            Try
                laConexion = New SqlConnection(cadena)
                laConexion.Open()
                elComando.Connection = laConexion

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' The list is sorted by Descripcion. The reader is bound directly and closed
                ' before the Finally closes the connection.
                laCadena = "Select NumFormatoVale, Descripcion From TTFormatoVale Order By Descripcion"
                elComando.CommandTimeout = TimeOutCommand
                elComando.CommandText = laCadena
                dataReader = elComando.ExecuteReader()
                CFormatoVales.DataSource = dataReader
                CFormatoVales.DataBind()
                dataReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se pudo Leer la Tabla de los Formatos de los Vales&error=" & QuitarCambioDeLinea(Err.Description, laCadena))
            Finally
                ' Runs whether the read succeeded or not, so the connection is released even when
                ' the Catch redirects.
                laConexion.Close()
                laConexion = Nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Saves the optional image first. Then, in one transaction, it inserts the product, reads its
    ''' new identity, optionally authorizes dispatchers and writes the log row. It commits and
    ''' returns to the product list. Each failing database step rolls back and redirects with its
    ''' own error code: 112, 1006, -1 or 118.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim elComando As SqlCommand
        Dim laConexion As SqlConnection = Nothing
        Dim laCadena As String
        Dim RutaCompleta As String
        Dim cadena As String
        Dim NombreArchivo As String
        Dim dataReader As SqlDataReader = Nothing
        Dim elTransaction As SqlTransaction = Nothing

        elComando = New SqlCommand
        laCadena = ""
        cadena = CStr(Application("Conexion"))

        ' GetFileName drops any client-side folder part. When no file was chosen the name is
        ' empty, no file is saved, and ImageName is stored as an empty string.
        NombreArchivo = Path.GetFileName(Archivo.PostedFile.FileName)

        ' The file is written to disk before the transaction starts, so a later rollback does not
        ' remove it.
        If NombreArchivo <> "" Then ' Es un archivo
            Try
                If Not EsImagen(Archivo.PostedFile, NombreArchivo) Then
                    Throw New InvalidDataException("El archivo no es una imagen")
                End If
                RutaCompleta = Server.MapPath("/privivan/gasolinera/administracion/productos/imagenesproductos") & "\" & NombreArchivo
                Archivo.PostedFile.SaveAs(RutaCompleta)
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, "No se pudo Subir el Archivo de Imagen"))
            End Try
        End If
        Try
            laConexion = New SqlConnection(cadena)
            laConexion.Open()
            elTransaction = laConexion.BeginTransaction
            elComando.Connection = laConexion
            elComando.Transaction = elTransaction
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Disponibles and FolioVales always start at 0, and PrecioFact receives the same text
            ' as Precio. All values are sent as strings, and SQL Server converts them to the
            ' column types.
            laCadena = "Insert Into TProductos (Codigo, Descripcion, Precio, PrecioFact, Tipo, Disponibles, FolioVales, ImageName, NumFormatoVale, Unidad, ManejoInventario) Values (@Codigo, @Descripcion, @Precio, @PrecioFact, @Tipo, 0, 0, @ImageName, @NumFormatoVale, @Unidad, @ManejoInventario)"
            elComando.Parameters.Clear()
            elComando.Parameters.AddWithValue("@Codigo", CCodigo.Text)
            elComando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            elComando.Parameters.AddWithValue("@Precio", CPrecio.Text)
            elComando.Parameters.AddWithValue("@PrecioFact", CPrecio.Text)
            elComando.Parameters.AddWithValue("@Tipo", CTipo.SelectedItem.Value.ToString)
            elComando.Parameters.AddWithValue("@ImageName", NombreArchivo)
            ' The voucher format is inserted whatever Tipo is chosen; nothing here checks CTipo
            ' first.
            elComando.Parameters.AddWithValue("@NumFormatoVale", CFormatoVales.SelectedItem.Value.ToString)
            elComando.Parameters.AddWithValue("@Unidad", CUnidad.Text)
            elComando.Parameters.AddWithValue("@ManejoInventario", CManejoInventario.SelectedItem.Value.ToString)
            elComando.CommandTimeout = TimeOutCommand
            elComando.CommandText = laCadena
            elComando.ExecuteNonQuery()
        Catch
            elTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=112&ref=" & CDescripcion.Text & "&error=" & QuitarCambioDeLinea(Err.Description, laCadena))
        End Try

        Try
            elComando.Parameters.Clear()
            elComando.CommandTimeout = TimeOutCommand
            ' The query runs on the same connection and transaction as the insert, so it returns
            ' the identity that insert generated. For example, if the new row got 57,
            ' CProducto.Text becomes "57". That value is then @Producto and @NumProducto in the
            ' next steps.
            elComando.CommandText = "Select @@IDENTITY as ident"
            dataReader = elComando.ExecuteReader()

            dataReader.Read()

            CProducto.Text = dataReader("ident")

            dataReader.Close()
        Catch
            elTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1006&error=" & QuitarCambioDeLinea(Err.Description, laCadena))
        End Try

        ' The checkbox is only enabled when Tipo is "0", as set in CTipo_SelectedIndexChanged.
        If ChkAsignarDespachadores.Checked Then
            Try
                ' Adds one 'D' row per dispatcher whose NumDesp is above 0 and whose SobreNombre
                ' is not 'BORRADO.'. With three such dispatchers, three rows are inserted, all
                ' with the new product number.
                laCadena = "Insert Into dbo.TProductosAut (TipoRegistro, NumRegistro, Producto) Select TipoRegistro = 'D', NumRegistro = NumDesp, Producto = @Producto From TDespachadores Where SobreNombre <> 'BORRADO.' and NumDesp > 0"
                elComando.Parameters.Clear()
                elComando.Parameters.AddWithValue("@Producto", CProducto.Text)
                elComando.CommandTimeout = TimeOutCommand
                elComando.CommandText = laCadena
                elComando.ExecuteNonQuery()
            Catch
                elTransaction.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, laCadena))
            End Try
        End If

        Try
            laCadena = "Insert Into TBitacora (NumUsuario, NumProducto, Descripcion) Values (@NumUsuario, @NumProducto, @Descripcion)"
            elComando.Parameters.Clear()
            elComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            elComando.Parameters.AddWithValue("@NumProducto", CProducto.Text)
            ' Left cuts the description to 42 characters. With the 18-character prefix, the logged
            ' text is at most 60 characters long.
            elComando.Parameters.AddWithValue("@Descripcion", "Alta de Producto: " & Left(CDescripcion.Text, 42))
            elComando.CommandTimeout = TimeOutCommand
            elComando.CommandText = laCadena
            elComando.ExecuteNonQuery()
        Catch
            elTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Alta Producto: " & CDescripcion.Text & "&error=" & QuitarCambioDeLinea(Err.Description, laCadena))
        End Try

        Try
            ' Nothing is committed until the product, identity, dispatcher and log steps have all
            ' succeeded.
            elTransaction.Commit()
        Catch
            elTransaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & QuitarCambioDeLinea(Err.Description, laCadena))
        Finally
            laConexion.Close()
            laConexion = Nothing
        End Try
        ' The hidden identifier travels in the query string, so the list page receives the value
        ' Page_Load refreshed.
        Response.Redirect("/privivan/gasolinera/administracion/productos/listar_productos.aspx?idenvalidar=" & idenvalidar.Value)

    End Sub


    ''' <summary>
    ''' Accepts a file only when its content decodes as an image and its extension is one the
    ''' matching decoder lists. The decoder whose FormatID equals the image's RawFormat supplies
    ''' patterns such as "*.JPG;*.JPEG", and each pattern is compared after trimming the "*". For
    ''' example, "foto.jpg" holding JPEG data matches ".JPG" ignoring case and returns True, while
    ''' PNG data named "foto.jpg" returns False.
    ''' </summary>
    Private Function EsImagen(ByVal archivoSubido As System.Web.HttpPostedFile, ByVal nombre As String) As Boolean
        Dim extension As String = Path.GetExtension(nombre)
        ' A name with no extension is rejected before the stream is read.
        If String.IsNullOrEmpty(extension) Then Return False
        Try
            ' Rewinds the stream so decoding starts at the first byte, even if something read it
            ' earlier.
            archivoSubido.InputStream.Position = 0
            Using imagen As System.Drawing.Image = System.Drawing.Image.FromStream(archivoSubido.InputStream, False, False)
                For Each codec As System.Drawing.Imaging.ImageCodecInfo In System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()
                    If codec.FormatID = imagen.RawFormat.Guid AndAlso codec.FilenameExtension IsNot Nothing Then
                        For Each patron As String In codec.FilenameExtension.Split(";"c)
                            If String.Equals(patron.Trim().TrimStart("*"c), extension, StringComparison.OrdinalIgnoreCase) Then Return True
                        Next
                    End If
                Next
            End Using
        Catch ex As ArgumentException
            ' FromStream raises ArgumentException for content it cannot decode, which counts as
            ' not an image.
            Return False
        Finally
            ' Rewinds again on every exit path, leaving the stream at its start for any later
            ' reader.
            archivoSubido.InputStream.Position = 0
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Adjusts the form to the chosen Tipo. "2" (vouchers) shows the format list, "0" (gasoline)
    ''' enables the dispatcher checkbox, and "1" (service) hides the inventory-handling controls.
    ''' Each check is independent, so a single choice can change all three groups.
    ''' </summary>
    Private Sub CTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipo.SelectedIndexChanged
        If CTipo.SelectedItem.Value = "2" Then ' Tipo es Vales
            LFormatoVale.Visible = True
            LFormatoVales.Visible = True
            CFormatoVales.Visible = True
        Else
            LFormatoVale.Visible = False
            LFormatoVales.Visible = False
            CFormatoVales.Visible = False
        End If

        If CTipo.SelectedItem.Value = "0" Then ' Tipo es Gasolina
            ChkAsignarDespachadores.Enabled = True
        Else
            ChkAsignarDespachadores.Enabled = False
        End If

        If CTipo.SelectedItem.Value <> "1" Then ' Tipo no es servicio
            LManejoInventari.Visible = True
            CManejoInventario.Visible = True
        Else
            LManejoInventari.Visible = False
            LManejoInventario.Visible = False
            CManejoInventario.Visible = False
        End If
    End Sub
End Class
