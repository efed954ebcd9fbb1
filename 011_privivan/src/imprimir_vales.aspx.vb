' Prints a range of vouchers for a chosen product type, writing them to a text file and tracking
' each voucher's state in TVales. Every request refreshes the session identifiers and checks
' permission 131 before anything else runs. The first load fills the product list and suggests the
' lowest voucher number in state 1, and changing the product repeats that lookup and recomputes
' the final number from the quantity. Accepting runs a fixed chain on one shared SqlCommand whose
' parameters build up across steps: validate the range, set state 2, build the text, write the
' file, set state 3, then log to TBitacora.
Imports System.Data.SqlClient
Imports BunnyBear

Partial Public Class imprimir_vales
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Runs on postbacks too, so the identifier is recomputed from the stored value and the
            ' posted idenvalidar2 every time, and then copied into the hidden idenvalidar control.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure in either lookup sends the user to the error page with code 1100,
            ' passing the error description through Codificar.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim DatosUsuario As New ClassSelvoto
        ' Permiso is checked against permission 131. Code 0 is a lookup error, -1 means no
        ' privilege, 1 means allowed and 2 means suspended. Any other value falls through and the
        ' page continues without the user labels being filled.
        Select Case DatosUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), 131)
            Case 0 ' Error de busqueda
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario no tiene Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Crear Vales"
                Session("mensaje3") = "Opcion: Crear Vales"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 ' Tiene Privilegios
                ' CNumUsuario is filled here because the log insert in BtnAceptar_Click reads its
                ' text.
                LUsuario.Text = DatosUsuario.SobreNombre
                CNumUsuario.Text = CStr(DatosUsuario.NumUsuario)
            Case 2 'Usuario esta Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Only the first request fills the product list and the starting number, so a postback
        ' does not overwrite what the user has chosen.
        If Not (Page.IsPostBack) Then 'No es PostBack
            Dim Cmd As SqlCommand
            Dim Cn As SqlConnection = Nothing
            Dim Dr As SqlDataReader = Nothing
            Cmd = New SqlCommand
            Dim TextoSQL As String = ""
            Dim ConexionSQL As String = Application("Conexion")
            Try
                Cn = New SqlConnection(ConexionSQL)
                Cn.Open()
                Cmd.Connection = Cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try ' a Crear Consulta de Productos
                ' Only products with Tipo = 2 are listed. The reader is closed right after binding
                ' because the same connection runs the next query.
                TextoSQL = "Select Producto, Descripcion From TProductos Where Tipo = 2 Order By Codigo "
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = TextoSQL
                Dr = Cmd.ExecuteReader
                CProducto.DataSource = Dr
                CProducto.DataBind()
                Dr.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
            End Try
            Try ' a Crear Consulta del Vale Inicial
                ' Min over vouchers in state 1 gives the lowest one still pending. For example,
                ' pending numbers 500, 501 and 502 give 500; with none pending, isnull returns 0.
                ' The type comes from the first list item selected after binding, and an empty
                ' list makes SelectedItem Nothing, which ends in the error redirect.
                TextoSQL = "Select ValeSiguiente = isnull(Min(NumVale), 0)  From TVales Where TipoVale = @TipoVale and EstadoVale in (1) "
                Cmd.Parameters.AddWithValue("@TipoVale", CProducto.SelectedItem.Value.ToString())
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = TextoSQL
                Dr = Cmd.ExecuteReader
                Dr.Read()
                CValeInicial.Text = Dr("ValeSiguiente")
                Dr.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
            End Try
            Cn.Close()
            Cn = Nothing
            ' Client-side handlers that keep the start, end and quantity fields consistent in the
            ' browser before any postback.
            CValeInicial.Attributes.Add("onchange", "javascript:CambioValeInicial();")
            CValeFinal.Attributes.Add("onchange", "javascript:CambioValeFinal();")
            CCantidad.Attributes.Add("onchange", "javascript:CambioCantidad();")
        End If
    End Sub

    ''' <summary>
    ''' Repeats the starting-number lookup for the newly selected product. The empty Catch means a
    ''' failed query leaves the previous CValeInicial text in place.
    ''' </summary>
    Private Sub CProducto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CProducto.SelectedIndexChanged
        Dim Cmd As SqlCommand
        Dim Cn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Cmd = New SqlCommand
        Dim TextoSQL As String = ""
        Dim ConexionSQL As String = Application("Conexion")
        Try
            Cn = New SqlConnection(ConexionSQL)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try ' a Crear Consulta del Vale Inicial
            TextoSQL = "Select ValeSiguiente = isnull(Min(NumVale), 0)  From TVales Where TipoVale = @TipoVale and EstadoVale in (1) "
            Cmd.Parameters.AddWithValue("@TipoVale", CProducto.SelectedItem.Value.ToString())
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = TextoSQL
            Dr = Cmd.ExecuteReader
            Dr.Read()
            CValeInicial.Text = Dr("ValeSiguiente")
            Dr.Close()
        Catch
        End Try
        Cn.Close()
        Cn = Nothing
        Try
            ' Final = start + quantity - 1, so 500 with a quantity of 25 gives 524. Non-numeric
            ' input is swallowed by the empty Catch and leaves CValeFinal unchanged.
            CValeFinal.Text = CStr(CDbl(CValeInicial.Text) + CDbl(CCantidad.Text) - 1)
        Catch
        End Try
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
    ''' <summary>
    ''' Validates, marks, prints and logs the voucher range. Validation failures put a message in
    ''' LError and jump to Salir, which leaves the user on the page; other failures redirect to the
    ''' error page.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Cmd As SqlCommand
        Dim Cn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim NumVale As Integer
        Cmd = New SqlCommand
        Dim TextoSQL As String = ""
        Dim ConexionSQL As String = Application("Conexion")
        Try
            Cn = New SqlConnection(ConexionSQL)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try ' a Verificar si ya existen Vales
            ' The three parameters added here stay on Cmd and are reused by every later statement
            ' in this method, so the validation, both updates and the insert all see the same
            ' range and type.
            TextoSQL = "Select Cuantos = Count(*) From TVales Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
            Cmd.Parameters.AddWithValue("@ValeInicial", CValeInicial.Text)
            Cmd.Parameters.AddWithValue("@ValeFinal", CValeFinal.Text)
            Cmd.Parameters.AddWithValue("@TipoVale", CProducto.SelectedItem.Value.ToString())
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = TextoSQL
            Dr = Cmd.ExecuteReader
            Dr.Read()
            ' Every number in the range must already exist. For 500 to 524 with a quantity of 25,
            ' fewer than 25 matching rows means some vouchers were never created.
            If Dr("Cuantos") < CInt(CCantidad.Text) Then
                LError.Text = "No se han Creado algunos Vales<br />dentro el rango que se desean Imprimir"
                GoTo Salir
            End If
            Dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR LOS VALES&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
        End Try
        Try ' a Verificar si hay Vales Facturados, Recibidos o Cancelados
            ' Only states 1, 2 and 3 are allowed, so a range that was marked or printed before can
            ' be printed again. Any other state blocks the whole range.
            TextoSQL = "Select Cuantos = Count(*) From TVales Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale and EstadoVale not in (1,2,3) "
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = TextoSQL
            Dr = Cmd.ExecuteReader
            Dr.Read()
            If Dr("Cuantos") > 0 Then
                LError.Text = "Ya existen Vales Facturados, Recibidos o Cancelados<br />dentro el rango que se desean Imprimir"
                GoTo Salir
            End If
            Dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR LOS VALES&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
        End Try
        Try 'a Marcar los Vales como recien Creados se han Creado
            ' State 2 is set before the text is built. If building the text or writing the file
            ' fails, the redirect leaves these vouchers at state 2 rather than 3.
            TextoSQL = "Update TVales Set EstadoVale = 2 Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = TextoSQL
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE IMPRIMIR LOS VALES&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
        End Try
        'Generando el Archivo de Texto con base en CSg
        Dim RespuestaVale As String
        Dim Nombre As String
        Dim DatosVale As String = ""
        ' The loop is inclusive of both ends. A result of "0" or "1" from ImprimirVale redirects
        ' to the error page; anything else is treated as the voucher's text.
        For NumVale = CInt(CValeInicial.Text) To CInt(CValeFinal.Text)
            RespuestaVale = Facturas.ImprimirVale(ConexionSQL, NumVale, CInt(CProducto.SelectedItem.Value))
            Select Case RespuestaVale
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
                Case Else
                    ' Joins the entries with CrLf and adds no break at the end, so three vouchers
                    ' give A, CrLf, B, CrLf, C.
                    If DatosVale <> "" Then
                        DatosVale += ControlChars.CrLf
                    End If
                    DatosVale += RespuestaVale
            End Select
        Next
        Try
            ' The file is named F, then the product text with spaces removed, then .txt, inside
            ' FolderFacturas, so "Tipo A" becomes FTipoA.txt. The same product therefore reuses
            ' the same file name on every print.
            Nombre = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CProducto.SelectedItem.Text.Replace(" ", "")) & ".txt")
            Facturas.GenerarArchivoFactura(Nombre, Trim(CProducto.SelectedItem.Text), DatosVale, Request.ServerVariables("REMOTE_ADDR"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=No se pudo generar el archivo de los Vales&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try 'a Marcar los Vales como Impresos
            ' State 3 is set only after the file has been generated, reusing the range parameters
            ' still on Cmd.
            TextoSQL = "Update TVales Set EstadoVale = 3 Where NumVale Between @ValeInicial and @ValeFinal and TipoVale = @TipoVale"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = TextoSQL
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE MARCAR VALES POR IMPRESOS&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
        End Try
        Try
            TextoSQL = "Insert Into TBitacora (" & _
            "NumUsuario, " & _
            "Descripcion" & _
            ") Values (" & _
            "@NumUsuario, " & _
            "@Descripcion) "
            ' These two parameters are added to the three already on Cmd. The log text records the
            ' trimmed product name and the printed range.
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@Descripcion", "Impresion Vales " + CProducto.SelectedItem.Text.Trim() + ": " + CValeInicial.Text + " al " + CValeFinal.Text)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = TextoSQL
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=ERROR AL MOMENTO DE INSERTAR EL EVENTO EN LA BITACORA&error=" + Codificar.QuitarCambioDeLinea(Err.Description, TextoSQL))
        End Try
' Reached after success and from both validation checks. Closing the connection also ends any
' reader left open by the GoTo.
Salir:
        Cn.Close()
        Cn = Nothing
        ' The redirect happens only when no validation message was set; otherwise the page renders
        ' again showing LError.
        If LError.Text = "" Then Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
End Class
