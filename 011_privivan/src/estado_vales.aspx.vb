' Web Forms page that changes the state of a vale and then shows its details. Page_Load checks
' privileges 135 and 137 through ClassSelvoto and sends denied or suspended users elsewhere. On
' first load it also fills the product list, the default date and time, and the state changes the
' user may pick. A code comes either from the barcode box or from a product plus a typed number.
' BtnBuscarPorTeclado_Click passes it to MarcarVale, which runs the stored procedure for the
' chosen state and then calls BuscarVale to show the result. The first two characters of a code
' are the vale type and the rest its number; the chosen date and time are kept in Session between
' changes.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HTMLControls
Imports BunnyBear

Partial Public Class estado_vales
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PanelError.Visible = False 'Ocultar Mensaje de Error que se vuelven visibles al encontrar un error
        Try
            ' The identifier is stored in Session before the permission checks below, which read
            ' Session("idenvalidar"), and it is copied into the idenvalidar field of the page.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure here goes to the error page with code 1100 and the error text without
            ' line breaks; the redirect ends the request, so the permission checks never run.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' As the cases read it, Permiso gives 0 on error, -1 when denied, 1 when granted and 2
        ' when the user is suspended. Privilege 135 is tried first, and only a denial of it falls
        ' back to 137, so either privilege opens the page.
        Dim acceso As New ClassSelvoto

        '2.- Verificamos si el usuario tiene permiso en esta opcion
        Select Case acceso.Permiso(Application("Conexion"), Session("idenvalidar"), 135)
            Case Is = 0 ''Ocurrio un error en el procedimiento
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case Is = -1 'El permiso es denegado
                Select Case acceso.Permiso(Application("Conexion"), Session("idenvalidar"), 137)
                    Case Is = 0 ''Ocurrio un error en el procedimiento
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case Is = -1 'El permiso es denegado
                        Session("mensaje1") = "Usuario no tiene Privilegios"
                        Session("mensaje2") = "Privilegio Denegado: Recibir Vales"
                        Session("mensaje3") = "Opcion: Vales"
                        Session("mensaje4") = ""
                        ' The four Session messages are left for the operations page, which is
                        ' opened with mensaje=1; a denial of both privileges never reaches the
                        ' page body.
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case Is = 1
                        LUsuario.Text = acceso.SobreNombre
                        ' CNumUsuario keeps the user number that MarcarVale later sends to every
                        ' procedure as @NumUsuario.
                        CNumUsuario.Text = acceso.NumUsuario
                    Case Is = 2
                        Session("mensaje1") = "Usuario Suspendido"
                        Session("mensaje2") = "Pongase en Contacto con"
                        Session("mensaje3") = "el Administrador del Sistema"
                        Session("mensaje4") = ""
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                End Select
            Case Is = 1
                LUsuario.Text = acceso.SobreNombre
                CNumUsuario.Text = acceso.NumUsuario
            Case Is = 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Setup runs only on the first request; postbacks skip to the button handlers.
        If Not Page.IsPostBack Then 'Se carga la primera vez
            Dim Comando As SqlClient.SqlCommand
            Dim Conexion As SqlClient.SqlConnection = Nothing
            Dim DataReader As SqlClient.SqlDataReader = Nothing

            Comando = New SqlClient.SqlCommand()
            Dim Cmd As String = ""
            Dim Cnn As String = Application("Conexion") 'Nuestra cadena de conexión

            Try 'Abrimos la conexion a la Base de Datos
                Conexion = New SqlClient.SqlConnection(Cnn)
                Conexion.Open()

                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Products of Tipo 2, ordered by Codigo, fill CProducto, whose selected value becomes
            ' the two-digit type prefix in BtnBuscarPorTeclado_Click.
            Try 'Obtenemos los Productos de Vale
                ''Obtenemos los Productos            
                Cmd = "Select Producto, Descripcion From TProductos Where Tipo = 2 Order By Codigo "
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cmd
                DataReader = Comando.ExecuteReader()

                ' The list is bound straight from the open reader, so binding must finish before
                ' the reader is closed on the next line.
                CProducto.DataSource = DataReader
                CProducto.DataBind()
                DataReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cmd))
            End Try
            ' The connection is closed here because the later Permiso call takes the connection
            ' string on its own.
            Conexion.Close()
            Conexion = Nothing

            Javascript.SetFocusControl("CCodigoBarras", Page)
            ' A keypress in either entry box calls the client function submitbuscar with the name
            ' BtnBuscarPorTeclado, whose server handler then reads whichever panel is visible.
            CCodigoBarras.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarPorTeclado');")
            CNumVale.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarPorTeclado');")

            ' The flag starts at 1 and only a denial (-1) of privilege 137 clears it; an error
            ' redirects, and 1 or 2 leave every option in place.
            Dim RecibirPrestadosYVales As Integer = 1
            ''Antes de empezar verificamos el privilegio de Recibir Vales Prestados
            Select Case acceso.Permiso(Application("Conexion"), Session("idenvalidar"), 137)
                Case Is = 0 ''Ocurrio un error en el procedimiento
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case Is = -1 'El permiso es denegado
                    RecibirPrestadosYVales = 0
            End Select
            If RecibirPrestadosYVales = 0 Then
                ' Options 3, 4 and 5 are removed, which in MarcarVale run ValesImpresoEnTransito,
                ' ValesPerdidos and ValesEncontrados, so without privilege 137 only options 1 and
                ' 2 stay.
                RadioEstadoVale.Items.RemoveAt(RadioEstadoVale.Items.IndexOf(RadioEstadoVale.Items.FindByValue("3")))
                RadioEstadoVale.Items.RemoveAt(RadioEstadoVale.Items.IndexOf(RadioEstadoVale.Items.FindByValue("4")))
                RadioEstadoVale.Items.RemoveAt(RadioEstadoVale.Items.IndexOf(RadioEstadoVale.Items.FindByValue("5")))
            End If

            ' A date and hour saved by MarcarVale after an earlier change are reused, so a run of
            ' scans keeps the same stamp; with nothing saved, the current date and the current
            ' time through Fechas.Hora4 are shown.
            If Session("FechaVales") <> "" Then
                CFecha.Value = Session("FechaVales")
                CHora.Text = Session("HoraVales")
            Else
                CFecha.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                CHora.Text = Fechas.Hora4(FormatDateTime(Now(), DateFormat.ShortTime))
            End If
            Return
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' The button caption itself holds the mode, so the captions set here must match the Case
    ''' strings exactly; each press swaps the visible entry panel and moves focus to its box.
    ''' </summary>
    Private Sub BtnBuscarPorTipo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscarPorTipo.Click
        PanelInformacion.Visible = False
        PanelError.Visible = False
        Select Case BtnBuscarPorTipo.Text
            Case Is = "Capturar Codigo Manualmente"
                BtnBuscarPorTipo.Text = "Usar Lector de Codigos de Barras"
                PanelCodigoBarras.Visible = False
                PanelTeclado.Visible = True

                Javascript.SetFocusControl("CNumVale", Page)

                Return
            Case Is = "Usar Lector de Codigos de Barras"
                BtnBuscarPorTipo.Text = "Capturar Codigo Manualmente"
                PanelCodigoBarras.Visible = True
                PanelTeclado.Visible = False

                Javascript.SetFocusControl("CCodigoBarras", Page)

                Return
        End Select
    End Sub

    Private Sub BtnCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    Private Sub BtnBuscarPorTeclado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscarPorTeclado.Click
        ' The visible panel decides where the code comes from: the whole barcode, or the product
        ' prefix plus the typed number.
        If PanelCodigoBarras.Visible = True Then
            MarcarVale(CCodigoBarras.Text, "CCodigoBarras")
        Else
            ' Example: a selected product value of "7" and a typed number of "123" give "07123".
            ' PadLeft only pads, so a value longer than two characters would move the split that
            ' MarcarVale and BuscarVale make.
            MarcarVale(CProducto.SelectedItem.Value.PadLeft(2, "0"c) + CNumVale.Text, "CNumVale")
        End If
    End Sub

    ''' <summary>
    ''' Reads one vale by its code and fills the information panel, or shows a "not found" message
    ''' on any failure. It opens and closes its own connection, and it clears both entry boxes
    ''' before moving focus to the box named by PonerleFocusA.
    ''' </summary>
    Protected Sub BuscarVale(ByVal CodigoBarras As String, ByVal PonerleFocusA As String)
        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim DataReader As SqlClient.SqlDataReader = Nothing

        Comando = New SqlClient.SqlCommand()
        Dim Cmd As String = ""
        Dim Cnn As String = Application("Conexion") 'Nuestra cadena de conexión

        Try 'Abrimos la conexion a la Base de Datos
            Conexion = New SqlClient.SqlConnection(Cnn)
            Conexion.Open()

            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try ' Primer Filtro para el Producto
            ' For "07123", Substring(2, 3) gives "123", so NumVale is 123, and Substring(0, 2)
            ' gives "07", so TipoVale is 7. A code shorter than three characters or holding
            ' non-digits throws here and ends in the "not found" Catch.
            Dim NumVale As Integer = CodigoBarras.Substring(2, CodigoBarras.Length - 2)
            Dim TipoVale As Integer = CodigoBarras.Substring(0, 2)

            ''Obtenemos los datos del Vale             
            Cmd = "Select " + vbTab + "NumVale, " + _
                  "TipoVale = TProductos.Descripcion, " + _
                  "EstadoVale= TTEstadoVale.Descripcion, " + _
                  "TEmpresas.RazonSocial, " + _
                  "MontoFactura = TFacturas.Monto, " + _
                  "FechaCreado = Convert(Char(16), Fecha, 21), " + _
                  " FechaTransito = Convert(Char(16), FechaTransito, 21), " + _
                  " FechaRecibido = Convert(Char(16), FechaRecibido, 21), " + _
                  " FechaCancelado = Convert(Char(16), FechaCancelado, 21), " + _
                  " FechaCaducado = Convert(Char(16), FechaCaducado, 21), " + _
                  " NumFactura = TSeriesFact.Descripcion + Str(TVales.NumFactura) " + _
                  "From TVales Inner Join TProductos On TVales.TipoVale = TProductos.Producto " + _
                  "Inner Join TTEstadoVale On TVales.EstadoVale = TTEstadoVale.EstadoVale " + _
                  "Left Join TSeriesFact On TVales.NumSerie = TSeriesFact.NumSerie " + _
                  "Left Join TFacturas On TVales.NumFactura = TFacturas.NumFactura and TVales.NumSerie = TFacturas.NumSerie " + _
                  "Left Join TEmpresas On TFacturas.NumEmpresa = TEmpresas.NumEmpresa " + _
                  " Where " + vbTab + _
                  "TVales.NumVale = " + NumVale.ToString + " and TVales.TipoVale = " + TipoVale.ToString

            ' Only the two parsed integers go into the SQL text. The inner joins mean a vale whose
            ' product or state has no match is reported as not found. The left joins leave the
            ' invoice, company and amount null for a vale without an invoice. Convert style 21 cut
            ' to 16 characters gives "yyyy-mm-dd hh:mi".
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Cmd
            DataReader = Comando.ExecuteReader()

            ' The result of Read is not checked; when no row matches, reading NumVale below throws
            ' and the outer Catch shows the "not found" message.
            DataReader.Read()

            LNumVale.Text = DataReader("NumVale")
            LTipoVale.Text = DataReader("TipoVale")
            LEstadoVale.Text = DataReader("EstadoVale")
            LFechaCreado.Text = DataReader("FechaCreado")
            ' Assigning a DBNull column to Text throws, which is caught here and blanks the
            ' fields. The four invoice fields share one Try, so one null among them blanks all
            ' four, even a transit date that was already set.
            Try
                LFechaTransito.Text = DataReader("FechaTransito")
                LNumFactura.Text = DataReader("NumFactura")
                LRazonSocial.Text = DataReader("RazonSocial")
                ' FormatCurrency uses two decimals and the currency format of the server's
                ' culture.
                LMontoFactura.Text = FormatCurrency(DataReader("MontoFactura"), 2)
            Catch
                LFechaTransito.Text = ""
                LNumFactura.Text = ""
                LRazonSocial.Text = ""
                LMontoFactura.Text = ""
            End Try
            ' Each remaining date has its own Try, so a null date blanks only its own label.
            Try
                LFechaRecibido.Text = DataReader("FechaRecibido")
            Catch
                LFechaRecibido.Text = ""
            End Try
            Try
                LFechaCancelado.Text = DataReader("FechaCancelado")
            Catch
                LFechaCancelado.Text = ""
            End Try
            Try
                LFechaCaducado.Text = DataReader("FechaCaducado")
            Catch
                LFechaCaducado.Text = ""
            End Try
            DataReader.Close()

            ' The panel is shown only after every field is filled. PanelError is not hidden here,
            ' so a message set by MarcarVale stays visible next to the details.
            PanelInformacion.Visible = True
        Catch ex As Exception
            ' The Catch covers parse failures, query errors, a missing row and null values in the
            ' required columns.
            LError.Text = "NO SE ENCONTRO EL VALE QUE SE ESTABA BUSCANDO"
            PanelError.Visible = True
            PanelInformacion.Visible = False
        End Try
        ' Closing the connection also ends the reader when an exception skipped DataReader.Close.
        Conexion.Close()
        Conexion = Nothing

        ''Blanqueamos las cajas
        CCodigoBarras.Text = ""
        ' Both boxes are cleared whichever one was used, and focus goes back to the box the caller
        ' named, ready for the next scan.
        CNumVale.Text = ""
        Javascript.SetFocusControl(PonerleFocusA, Page) 'CCodigoBarras CNumVale
    End Sub

    ''' <summary>
    ''' Applies the state change chosen in RadioEstadoVale to one vale, stamped with the user and
    ''' the date and time on the form. It then shows the vale through BuscarVale and saves the date
    ''' and time in Session for the next first load.
    ''' </summary>
    Protected Sub MarcarVale(ByVal CodigoBarras As String, ByVal PonerleFocusA As String)
        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim f As String ''Fecha
        Dim NumVale As Integer
        Dim DataReader As SqlClient.SqlDataReader = Nothing

        Comando = New SqlClient.SqlCommand()
        Dim Cmd As String = ""
        Dim Cnn As String = Application("Conexion") 'Nuestra cadena de conexión
        Dim TipoVale As Integer
        Try
            ' A code that cannot be split makes no change; BuscarVale is called so that the same
            ' parse failure shows the "not found" message.
            NumVale = CodigoBarras.Substring(2, CodigoBarras.Length - 2)
            TipoVale = CodigoBarras.Substring(0, 2)
        Catch
            BuscarVale(CodigoBarras, PonerleFocusA)
            Return
        End Try
        Try 'Abrimos la conexion a la Base de Datos
            Conexion = New SqlClient.SqlConnection(Cnn)
            Conexion.Open()

            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The hour box is read as its first two and last two characters, so "0930" and "09:30"
        ' both give "09:30". Every procedure runs after Set DateFormat dmy, so the date text is
        ' read as day-month-year.
        f = CFecha.Value + " " + Left(CHora.Text, 2) + ":" & Right(CHora.Text, 2)

        ' The parameters are added once and shared by whichever branch runs. Each Exec names
        ' @NumVale twice, so the procedure gets the same number in its first two arguments.
        Comando.Parameters.AddWithValue("@NumVale", NumVale)
        Comando.Parameters.AddWithValue("@TipoVale", TipoVale)
        Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
        Comando.Parameters.AddWithValue("@Fecha", f)

        Try
        ' Option 1 runs ValesEnTransitoRecibido, 2 ValesRecibidoEnTransito, 3
        ' ValesImpresoEnTransito, 4 ValesPerdidos and 5 ValesEncontrados. Each procedure is read
        ' for a Respuesta column, and any value other than "OK" shows a message naming the state
        ' the vale had to be in. With no option selected, SelectedItem is Nothing and the Catch
        ' below redirects.
        Select Case RadioEstadoVale.SelectedItem.Value
            Case Is = "1"
                ''Obtenemos los valores       
                Cmd = "Set DateFormat dmy " + _
                "Exec dbo.ValesEnTransitoRecibido " + _
                "@NumVale, " + _
                "@NumVale, " + _
                "@TipoVale, " + _
                "@NumUsuario, " + _
                "@Fecha"

                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cmd
                DataReader = Comando.ExecuteReader()

                DataReader.Read()

                ' On "OK" nothing is shown here; BuscarVale afterwards displays the new state.
                If DataReader("Respuesta") = "OK" Then
                Else
                    LError.Text = "El Vale que se quiere recibir no se encuentra en Transito"
                    PanelError.Visible = True
                End If
            Case Is = "2" 'Statu REGRESADO de Transito - Estatus RECIBIDO
                ''Obtenemos los valores       
                Cmd = "Set DateFormat dmy " + _
                "Exec dbo.ValesRecibidoEnTransito " + _
                "@NumVale, " + _
                "@NumVale, " + _
                "@TipoVale, " + _
                "@NumUsuario, " + _
                "@Fecha"

                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cmd
                DataReader = Comando.ExecuteReader()

                DataReader.Read()

                If DataReader("Respuesta") = "OK" Then
                Else
                    LError.Text = "El Vale que se quiere regresar a Transito no se encuentra Recibido"
                    PanelError.Visible = True
                End If
            Case Is = "3"
                ''Obtenemos los valores       
                Cmd = "Set DateFormat dmy " + _
                "Exec dbo.ValesImpresoEnTransito " + _
                "@NumVale, " + _
                "@NumVale, " + _
                "@TipoVale, " + _
                "@NumUsuario, " + _
                "@Fecha"

                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cmd
                DataReader = Comando.ExecuteReader()

                DataReader.Read()

                If DataReader("Respuesta") = "OK" Then
                Else
                    LError.Text = "El Vale que se quiere poner en Transito no se encuentra Impreso"
                    PanelError.Visible = True
                End If
            Case Is = "4"
                ''Obtenemos los valores       
                Cmd = "Set DateFormat dmy " + _
                "Exec dbo.ValesPerdidos " + _
                "@NumVale, " + _
                "@NumVale, " + _
                "@TipoVale, " + _
                "@NumUsuario, " + _
                "@Fecha"

                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cmd
                DataReader = Comando.ExecuteReader()

                DataReader.Read()

                If DataReader("Respuesta") = "OK" Then
                Else
                    LError.Text = "El Vale que se quiere marcar como Perdido ya esta marcado como perdido"
                    PanelError.Visible = True
                End If
            Case Is = "5"
                ''Obtenemos los valores       
                Cmd = "Set DateFormat dmy " + _
                "Exec dbo.ValesEncontrados " + _
                "@NumVale, " + _
                "@NumVale, " + _
                "@TipoVale, " + _
                "@NumUsuario, " + _
                "@Fecha"

                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cmd
                DataReader = Comando.ExecuteReader()

                DataReader.Read()

                If DataReader("Respuesta") = "OK" Then
                Else
                    LError.Text = "El Vale que se quiere marcar como Encontrado no se encuentra Perdido"
                    PanelError.Visible = True
                End If
        End Select
        Catch
            ' A procedure that fails, a date it cannot read or no Respuesta row ends here: the
            ' connection is closed before the error page.
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cmd))
        End Try

        ' The reader of the branch that ran is still open and is ended with the connection;
        ' BuscarVale then opens a connection of its own.
        Conexion.Close()
        Conexion = Nothing


        ' The vale is read again so the panel shows its state after the change, with any Respuesta
        ' message still visible beside it.
        BuscarVale(CodigoBarras, PonerleFocusA)

        ' These values are saved only when no redirect happened, and Page_Load puts them back on
        ' the form at the next first load.
        Session("FechaVales") = CFecha.Value
        Session("HoraVales") = CHora.Text
    End Sub

End Class
