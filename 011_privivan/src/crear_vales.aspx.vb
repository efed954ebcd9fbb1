Imports System.Data.SqlClient

Partial Class crear_vales
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. It first refreshes the session identifier, then
    ''' checks permission 131. Only if both pass does it fill the form on the first load.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The value obtained from the client's REMOTE_ADDR is kept in session. The identifier
            ' call then receives the previous session value and the posted idenvalidar2 field. The
            ' result is written back to the session and to the idenvalidar hidden field, so the
            ' next postback sends it again.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while getting the identifier sends the user to the configured error page
            ' with code 1100. Response.Redirect ends the request, so the permission check below
            ' does not run.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Dim ChequarPermiso As New ClassSelvoto
        ' Each result code leads to a different outcome. 1 is the only case that lets the page
        ' continue, and it fills the user labels. -1 and 2 store four message lines in session and
        ' redirect to the operation page. 0 redirects to the error page with the database and
        ' server names. Any other value falls through without filling the labels.
        Select Case ChequarPermiso.Permiso(Application("Conexion"), Session("idenvalidar"), 131)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Crear Vales"
                Session("mensaje3") = "Opcion: Crear Vales"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' CNumUsuario is refilled on every request because BtnAceptar later uses its text
                ' as @NumUsuario in the log entries.
                LUsuario.Text = ChequarPermiso.SobreNombre
                CNumUsuario.Text = ChequarPermiso.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The product list and the first free vale number are loaded only on the first GET. On
        ' postbacks the controls keep their posted or view-state values, so a user's edits are not
        ' overwritten.
        If Not Page.IsPostBack Then

            Dim Comando As SqlCommand : Dim Conexion As SqlConnection = Nothing : Dim Leer As SqlDataReader = Nothing
            Comando = New SqlCommand : Dim Qry As String = ""
            Dim Cn As String = Application("Conexion")
            Try
                ' If opening the connection fails, the redirect ends the request before any query
                ' is attempted.
                Conexion = New SqlConnection(Cn)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Only products with Tipo = 2 are listed, ordered by Codigo. After binding, the
                ' selected item is used as @TipoVale just below. If the list is empty,
                ' SelectedItem is Nothing and the next block's Catch redirects to the error page.
                Qry = "Select Producto, Descripcion From TProductos Where Tipo = 2 Order By Codigo "
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Qry : Leer = Comando.ExecuteReader
                ' The reader must be closed before the same connection runs the next
                ' ExecuteReader.
                CProducto.DataSource = Leer : CProducto.DataBind() : Leer.Close()
            Catch
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

            Try
                ' Computes the next number for the selected vale type as the highest existing
                ' NumVale plus one. Example: if vales 1 to 50 exist, the result is 51. With no
                ' rows, isnull turns the NULL maximum into 0, so the result is 1.
                Qry = "Select ValeSiguiente = isnull(Max(NumVale), 0) + 1 From TVales Where TipoVale = @TipoVale"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@TipoVale", CProducto.SelectedItem.Value.ToString)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Qry : Leer = Comando.ExecuteReader : Leer.Read()
                CValeInicial.Text = Leer("ValeSiguiente") : Leer.Close()
            Catch
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

            Conexion.Close() : Conexion = Nothing

            ' Attaches browser-side onchange handlers to the three range fields. This is done only
            ' on the first load, together with the rest of the setup.
            CValeInicial.Attributes.Add("onchange", "javascript:CambioValeInicial();")
            CValeFinal.Attributes.Add("onchange", "javascript:CambioValeFinal();")
            CCantidad.Attributes.Add("onchange", "javascript:CambioCantidad();")

        End If

    End Sub

    ''' <summary>
    ''' Repeats the next-number query for the newly chosen product. It then recomputes the final
    ''' number from the current quantity, so the range always starts right after that type's last
    ''' vale.
    ''' </summary>
    Private Sub CProducto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CProducto.SelectedIndexChanged

        Dim Comando As SqlCommand : Dim Conexion As SqlConnection = Nothing : Dim Leer As SqlDataReader = Nothing
        Comando = New SqlCommand : Dim Qry As String = ""
        Dim Cn As String = Application("Conexion")
        Try
            Conexion = New SqlConnection(Cn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Qry = "Select ValeSiguiente = isnull(Max(NumVale), 0) + 1 From TVales Where TipoVale = @TipoVale"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@TipoVale", CProducto.SelectedItem.Value.ToString)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Qry : Leer = Comando.ExecuteReader : Leer.Read()
            CValeInicial.Text = Leer("ValeSiguiente") : Leer.Close()
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        Conexion.Close() : Conexion = Nothing

        Try
            ' The last vale equals the first vale plus the quantity minus one. Example: first 51
            ' and quantity 10 give 60. If either text is empty or not numeric, CDbl throws, the
            ' empty Catch swallows it, and CValeFinal keeps its previous text.
            CValeFinal.Text = CDbl(CValeInicial.Text) + CDbl(CCantidad.Text) - 1
        Catch
        End Try

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click

        Response.Redirect("/privivan/selvoto_operacion.aspx")

    End Sub

    ''' <summary>
    ''' Replaces every parameter on the shared command with the range and type taken from the form.
    ''' It must be called again after ParametrosBitacora, because that method clears these
    ''' parameters.
    ''' </summary>
    Private Sub ParametrosRango(ByVal Comando As SqlCommand)
        Comando.Parameters.Clear()
        Comando.Parameters.AddWithValue("@ValeInicial", CValeInicial.Text)
        Comando.Parameters.AddWithValue("@ValeFinal", CValeFinal.Text)
        Comando.Parameters.AddWithValue("@TipoVale", CProducto.SelectedItem.Value.ToString)
    End Sub

    ''' <summary>
    ''' Clears the range parameters and sets only the two that the TBitacora insert needs. The user
    ''' number comes from the label that Page_Load fills.
    ''' </summary>
    Private Sub ParametrosBitacora(ByVal Comando As SqlCommand, ByVal Descripcion As String)
        Comando.Parameters.Clear()
        Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
        Comando.Parameters.AddWithValue("@Descripcion", Descripcion)
    End Sub

    ''' <summary>
    ''' Creates the vales for the selected range on one connection and one shared command. First it
    ''' rejects any overlap, then it inserts the range and logs the creation. Then, depending on
    ''' RadioOcupaImprimir, it either prints and marks the vales, does nothing more, or marks them
    ''' with FechaImpreso. Every failure closes the connection and redirects to the error page.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim Comando As SqlCommand : Dim Conexion As SqlConnection = Nothing : Dim Leer As SqlDataReader = Nothing
        Comando = New SqlCommand : Dim Qry As String = ""
        Dim Cn As String = Application("Conexion")
        Try
            Conexion = New SqlConnection(Cn)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Counts existing vales of this type inside the requested range, bounds included.
            ' Example: requesting 51 to 60 when 55 already exists gives 1, so nothing is inserted
            ' and the message is shown on the page instead. If the first number is larger than the
            ' last, BETWEEN matches nothing.
            Qry = "Select Cuantos = Count(*) From TVales Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
            ParametrosRango(Comando)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Qry : Leer = Comando.ExecuteReader : Leer.Read()
            If Leer("Cuantos") > 0 Then
                LError.Text = "Ya existen Vales dados de Alta <br />dentro el rango que se desean Crear"
                Leer.Close() : Conexion.Close() : Conexion = Nothing : Exit Sub
            End If : Leer.Close()

            ' Builds a single T-SQL batch that inserts one row per number from @ValeInicial to
            ' @ValeFinal, both included. It reuses the parameters set by ParametrosRango above,
            ' since they are not cleared in between. Example: 51 to 60 inserts 10 rows. A reversed
            ' range inserts none.
            Qry = "Declare @i int " & _
                  "Set @i = @ValeInicial " & _
                  "WHILE @i <= @ValeFinal " & _
                  "BEGIN " & _
                  "Insert Into TVales (NumVale, TipoVale) " & _
                  "Values (@i, @TipoVale) " & _
                  "Set @i = @i + 1 " & _
                  "END"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Qry : Comando.ExecuteNonQuery()
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR LOS VALES&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        ' Insertamos en la BITACORA...
        Try
            Qry = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion) "
            ' The log text combines the product name and the range. This call also clears the
            ' range parameters, which is why the later updates call ParametrosRango again.
            ParametrosBitacora(Comando, "Crear Vales " + CProducto.SelectedItem.Text.Trim + ": " & CValeInicial.Text & " al " & CValeFinal.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Qry : Comando.ExecuteNonQuery()
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR EL EVENTO EN LA BITACORA&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        ' Value "1" means printing is involved. When the checkbox is also checked, the vales are
        ' set to state 2, printed to a text file, set to state 3 and logged. When it is not
        ' checked, nothing follows the creation log. Any other value takes the Else branch.
        If RadioOcupaImprimir.SelectedItem.Value = "1" Then
            If ChkMandarImprimir.Checked Then
                Try
                    Qry = "Update TVales Set EstadoVale = 2 Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
                    ParametrosRango(Comando)
                    Comando.CommandTimeout = Variables.TimeOutCommand
                    Comando.CommandText = Qry : Comando.ExecuteNonQuery()
                Catch
                    Conexion.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE IMPRIMIR LOS VALES&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
                End Try

                Dim TextoVales As String = "" : Dim SalidaVale As String = ""
                ' The text-box bounds are converted to Integer for the loop. Each vale number is
                ' passed to ImprimirVale. The results "0" and "1" redirect to the error page. Any
                ' other result is appended to TextoVales, with a newline placed only between
                ' entries.
                For NumVale As Integer = CValeInicial.Text To CValeFinal.Text
                    SalidaVale = Facturas.ImprimirVale(Cn, NumVale, CInt(CProducto.SelectedItem.Value))

                    Select Case SalidaVale
                        Case "0"
                            Conexion.Close()
                            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                        Case "1"
                            Conexion.Close()
                            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
                        Case Else
                            If TextoVales <> "" Then TextoVales = TextoVales & vbNewLine
                            TextoVales = TextoVales & SalidaVale
                    End Select

                Next

                Try
                    ' The file name is the configured folder, then "F", then the product name with
                    ' its spaces removed, then ".txt". Example: "Producto A" becomes
                    ' FProductoA.txt inside that folder.
                    Dim ArchivoTXT As String = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CProducto.SelectedItem.Text.Replace(" ", "")) & ".txt")
                    Facturas.GenerarArchivoFactura(ArchivoTXT, Trim(CProducto.SelectedItem.Text), TextoVales, Request.ServerVariables("REMOTE_ADDR"))
                Catch
                    Conexion.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=No se pudo generar el archivo de los Vales&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                End Try

                Try
                    ' This update runs only after the file was generated, so state 3 is set only
                    ' for vales that were written out. It does not set FechaImpreso, unlike the
                    ' Else branch.
                    Qry = "Update TVales Set EstadoVale = 3 Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
                    ParametrosRango(Comando)
                    Comando.CommandTimeout = Variables.TimeOutCommand
                    Comando.CommandText = Qry : Comando.ExecuteNonQuery()
                Catch
                    Conexion.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE MARCAR VALES POR IMPRESOS&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
                End Try

                ' Insertamos en la BITACORA...
                Try
                    Qry = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion) "
                    ParametrosBitacora(Comando, "Impresion Vales " + CProducto.SelectedItem.Text.Trim + ": " & CValeInicial.Text & " al " & CValeFinal.Text)
                    Comando.CommandTimeout = Variables.TimeOutCommand
                    Comando.CommandText = Qry : Comando.ExecuteNonQuery()
                Catch
                    Conexion.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR EL EVENTO EN LA BITACORA&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
                End Try

            End If
        Else
            Try
                ' When printing is not required, the vales go directly to state 3 with the current
                ' server date as FechaImpreso. The log entry then records them as vales to
                ' invoice.
                Qry = "Update TVales Set EstadoVale = 3, FechaImpreso = GetDate() Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
                ParametrosRango(Comando)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Qry : Comando.ExecuteNonQuery()
            Catch
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE MARCAR VALES POR IMPRESOS&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

            ' Insertamos en la BITACORA...
            Try
                Qry = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion) "
                ParametrosBitacora(Comando, "Vales a Facturar " + CProducto.SelectedItem.Text.Trim + ": " & CValeInicial.Text & " al " & CValeFinal.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Qry : Comando.ExecuteNonQuery()
            Catch
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR EL EVENTO EN LA BITACORA&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

        End If

        Conexion.Close() : Conexion = Nothing

        ' Every successful path ends by returning to the operation page. Error paths have already
        ' left through their own redirects.
        Response.Redirect("/privivan/selvoto_operacion.aspx")

    End Sub

    Private Sub RadioOcupaImprimir_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioOcupaImprimir.SelectedIndexChanged
        ' The radio value is compared with the numbers 0 and 1. "1" shows the print checkbox and
        ' "0" hides it. Any other value leaves its visibility unchanged.
        Select Case RadioOcupaImprimir.SelectedItem.Value
            Case 0
                ChkMandarImprimir.Visible = False
            Case 1
                ChkMandarImprimir.Visible = True
        End Select
    End Sub

End Class
