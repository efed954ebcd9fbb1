' Shows and edits the configuration record of one service station in TEstaciones, or creates that
' record when the table has none. On every request Page_Load checks the session identifier and the
' user's permission. On the first load it also fills the state and printer lists and works out
' which station belongs to the current workstation. It then loads that station's row into the
' read-only labels and, on the first load only, into the edit fields. BtnModificar_Click only
' swaps the read-only panel for the edit panel. BtnGuardar_Click writes the edit fields back in
' one transaction, logs the change and redirects to this page, so Page_Load reloads the saved
' values; because Page_Load runs before click handlers, the edit fields must keep the values the
' user posted.
Partial Class estacionservicio
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Load and only calls the empty designer routine.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Each failure below ends the request with Response.Redirect to the page named by
    ''' Application("PaginaError"). The redirect passes an error code and the exception text with
    ''' line breaks removed by Codificar.QuitarCambioDeLinea, and because Redirect ends the
    ''' response, later steps run only when earlier ones succeed.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Recibe los parámetros
        'Forma la cadena de conexión a la Base de Datos

        Try
            ' The client's remote address, the session ID, the current identifier and the
            ' request's idenvalidar2 value feed Identificador. The resulting identifier replaces
            ' Session("idenvalidar"), which the permission check below reads, and is copied into
            ' the idenvalidar control so the form carries it.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Session("adaptador") is just the session ID; the station lookup below matches it
            ' against Identificador in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Código normal para el  resto de los Forms
        Dim Comando As New SqlClient.SqlCommand
        Dim Cnx As SqlClient.SqlConnection = Nothing
        Dim Lector As SqlClient.SqlDataReader = Nothing
        Dim com As String = ""
        Dim CadenaConn As String = Application("Conexion")
        ' One connection serves every query in Page_Load; each redirect path closes it before
        ' leaving, and it is closed again at the end.
        Try
            Cnx = New SqlClient.SqlConnection(CadenaConn)
            Cnx.Open()
            Comando.Connection = Cnx
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Parámetros para desplegar todos los Estados
        'Creación de un DataAdapter para Ejecutar el comando
        'Creación de un DataSet
        'Llenado del DataAdapter con el resultado del Query al DataSet
        Dim Permisos As New ClassSelvoto
        ' Permiso results are handled as 0 error page, -1 no privilege, 1 proceed, 2 suspended
        ' user; any other value falls through with nothing done.
        Dim codigoPermisos As Integer = Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
        If codigoPermisos = 0 Then
            'En caso de haber error se 'retorna a la página de Mensaje de Error'
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        ElseIf codigoPermisos = -1 Then
            ' The three session messages carry the text the configuration page shows when opened
            ' with mensaje=1.
            Session("mensaje1") = "Usuario no tiene Privilegios"
            Session("mensaje2") = "Privilegio Denegado: Datos de Estacion de Servicio"
            Session("mensaje3") = "Opcion: " & "Configuracion de Estacion"
            Cnx.Close()
            Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        ElseIf codigoPermisos = 1 Then
            'Aquí va el código del Page_Load
            'Carga los datos que tengan que salir en el Web Form
            LUsuario.Text = Permisos.SobreNombre
            ' CNumUsuario keeps the user number that BtnGuardar_Click writes to TBitacora.
            CNumUsuario.Text = Permisos.NumUsuario
        ElseIf codigoPermisos = 2 Then
            Session("mensaje1") = "Usuario Suspendido"
            Session("mensaje2") = "Pongase en Contacto con"
            Session("mensaje3") = "el Administrador del Sistema"
            Cnx.Close()
            Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End If
        ' Lists and the station number are filled only on the first request; postbacks reuse what
        ' the controls already hold.
        If Not Page.IsPostBack Then
            Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
            Dim DsEst As DataSet = Nothing
            Try
                com = "Select * From TEstados"
                AdaptadorDatos = New SqlClient.SqlDataAdapter(com, Cnx)
                DsEst = New DataSet
                AdaptadorDatos.Fill(DsEst, "TEstados")
                'Cada uno de los Estados se ligarán al control que contiene su ID
                'y al combo que los contiene se escogerá el que contenga el comentario "ESCOGE UNA OPCION"
                'los demás se llenNarán con los datos contenidos en la tabla de Estados
                CEstado.DataTextField = "Descripcion"
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = DsEst.Tables("TEstados").DefaultView
                CEstado.DataBind()
                ' A blank item at index 0 leaves no state chosen until the stored one is matched
                ' below or the user picks one.
                CEstado.Items.Insert(0, " ")
            Catch
                Cnx.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=20&error=" + Codificar.QuitarCambioDeLinea(Err.Description, com))
            End Try
            Try
                ' The inner select returns the NumEs of the workstation row whose Identificador is
                ' the session ID. With no such row, Read returns False and reading Item throws,
                ' which sends control to the Catch.
                com = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = com
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
                Lector = Comando.ExecuteReader()
                Lector.Read()
                CNumEs.Text = Lector.Item("NumEs")
                Lector.Close()
            Catch
                ' No station is linked to this workstation. If TEstaciones has any row with NumEs
                ' > 0, the user is sent to the workstation list. If it has none, Item throws again
                ' and the page opens the edit panel in creation mode.
                Try
                    Lector.Close()
                    com = "Select NumEs From TEstaciones Where NumEs > 0"
                    Comando.CommandTimeout = Variables.TimeOutCommand
                    Comando.CommandText = com
                    Lector = Comando.ExecuteReader()
                    Lector.Read()
                    CNumEs.Text = Lector.Item("NumEs")
                    Cnx.Close()
                    Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/listar_estaciones_trabajo.aspx")
                Catch
                    PanelConsulta.Visible = False
                    PanelModifica.Visible = True
                    LabelNumEs.Visible = True
                    CNumEs.Visible = True
                    ' CNUEVA = "NUEVA" marks creation mode: Page_Load skips reading a station and
                    ' BtnGuardar_Click inserts instead of updating.
                    CNUEVA.Text = "NUEVA"
                End Try
            End Try
            ' Reuses the states adapter and data set to load this station's printers, leaving out
            ' NumImpresora 0. Any error is ignored and leaves the list unbound; BtnGuardar_Click
            ' then stores printer number 0.
            Try
                com = "Select NumImpresora, Descripcion From TImpresoras Where NumImpresora > 0 and NumEs = @NumEs"
                AdaptadorDatos.SelectCommand.CommandText = com
                AdaptadorDatos.SelectCommand.Parameters.Clear()
                AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                AdaptadorDatos.Fill(DsEst, "TImpresoras")
                CNumImpAutoServicio.DataSource = DsEst.Tables("TImpresoras").DefaultView
                CNumImpAutoServicio.DataBind()
            Catch
            End Try
        End If
        ' Creation mode has no stored row to show, so nothing is read.
        If CNUEVA.Text = "NUEVA" Then

        Else
            Try
                ' Reads the whole station row plus two lookups. DescripcionEstado is the name of
                ' the station's state. ImpAutoServicio is the description of the station's
                ' self-service printer, or 0 through isnull when no matching printer exists.
                com = "Select *, DescripcionEstado=(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), ImpAutoServicio=isnull((Select Descripcion From TImpresoras Where NumImpresora = TEstaciones.NumImpAutoServicio and NumEs = TEstaciones.NumEs),0) From TEstaciones Where NumEs = @NumEs"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = com
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Lector = Comando.ExecuteReader()
                Lector.Read()
                LRazonSocial.Text = Lector.Item("RazonSocial")
                LSiglas.Text = Lector.Item("Siglas")
                LClavePemex.Text = Lector.Item("ClavePemex")
                LDireccion.Text = Lector.Item("Direccion")
                LCiudad.Text = Lector.Item("Ciudad")
                LColonia.Text = Lector.Item("Colonia")
                LEstado.Text = Lector.Item("DescripcionEstado")
                LCodigoPostal.Text = Lector.Item("CodigoPostal")
                LRFC.Text = Lector.Item("RFC")
                LTelefono.Text = Lector.Item("Telefono")
                LFax.Text = Lector.Item("Fax")
                LIVA.Text = Lector.Item("IVA")
                LNumEs.Text = Lector.Item("NumEs")
                ' Only the time part of HoraActPresupuestos is shown, in the server culture's
                ' short time format.
                LHoraActPresupuestos.Text = FormatDateTime(Lector.Item("HoraActPresupuestos"), DateFormat.ShortTime)
                LTimeOutImpresion.Text = Lector.Item("TimeOutImpresion").ToString() & " Segundos"
                LPeriodoDeReintentos.Text = Lector.Item("PeriodoDeReintentos").ToString() & " Minutos"
                LMontoImpAutomatica.Text = Lector.Item("MontoImpAutomatica").ToString()
                LIntervaloMinutosCoves.Text = Lector.Item("IntervaloMinutosCoves").ToString()
                ' A stored 0 means normal price and selects radio index 0; any other value means
                ' billing price and index 1. For example, a stored 1 shows "Precio Facturacion"
                ' and selects the second option.
                If CInt(Lector.Item("PrecioEnVentasManuales")) = 0 Then
                    LPrecioEnVentasManuales.Text = "Precio Normal"
                    RadioPrecioEnVentasManuales.SelectedIndex = 0
                Else
                    LPrecioEnVentasManuales.Text = "Precio Facturacion"
                    RadioPrecioEnVentasManuales.SelectedIndex = 1
                End If
                ' The raw value is kept in CDespachoPorZonas; only 1 counts as enabled, so 0 or 2
                ' both show "Deshabilitado".
                CDespachoPorZonas.Text = Lector.Item("DespachoPorZonas")
                If CInt(Lector.Item("DespachoPorZonas")) = 1 Then
                    LDespachoPorZonas.Text = "Habilitado"
                Else
                    LDespachoPorZonas.Text = "Deshabilitado"
                End If
                LDirIPCodiServer.Text = Lector.Item("DirIPCodiServer")
                LPuertoCodiServer.Text = Lector.Item("PuertoCodiServer")
                LDHCPServer.Text = Lector.Item("DHCPServer")
                LPuertaEnlace.Text = Lector.Item("PuertaEnlace")
                LMascaraSubred.Text = Lector.Item("MascaraSubred")
                LNumImpAutoServicio.Text = Lector.Item("ImpAutoServicio")
            Catch
                Cnx.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=171&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, com))
            End Try
            ' Edit fields are filled only on the first load. On a postback this runs before
            ' BtnGuardar_Click, so refilling them would overwrite what the user typed before it is
            ' saved.
            If Not Page.IsPostBack Then
                CRazonSocial.Text = Trim(Lector.Item("RazonSocial"))
                CSiglas.Text = Trim(Lector.Item("Siglas"))
                CClavePemex.Text = Trim(Lector.Item("ClavePemex"))
                CDireccion.Text = Trim(Lector.Item("Direccion"))
                CCiudad.Text = Trim(Lector.Item("Ciudad"))
                CColonia.Text = Trim(Lector.Item("Colonia"))
                ' When the stored state code is not in the list, FindByValue returns Nothing,
                ' IndexOf returns -1 and the selection is cleared.
                CEstado.SelectedIndex = CEstado.Items.IndexOf(CEstado.Items.FindByValue((Lector.Item("Estado"))))
                CNumImpAutoServicio.SelectedIndex = CNumImpAutoServicio.Items.IndexOf(CNumImpAutoServicio.Items.FindByValue((Lector.Item("NumImpAutoServicio"))))
                CCodigoPostal.Text = Trim(Lector.Item("CodigoPostal"))
                CRFC.Text = Trim(Lector.Item("RFC"))
                CTelefono.Text = Trim(Lector.Item("Telefono"))
                CFax.Text = Trim(Lector.Item("Fax"))
                CIVA.Text = Trim(Lector.Item("IVA"))
                CHoraActPresupuestos.Text = Fechas.Hora4(FormatDateTime(Lector.Item("HoraActPresupuestos"), DateFormat.ShortTime))
                CTimeOutImpresion.Text = Trim(Lector.Item("TimeOutImpresion"))
                CPeriodoDeReintentos.Text = Trim(Lector.Item("PeriodoDeReintentos"))
                CMontoImpAutomatica.Text = Trim(Lector.Item("MontoImpAutomatica"))
                CIntervaloMinutosCoves.Text = Trim(Lector.Item("IntervaloMinutosCoves"))
                CDirIPCodiServer.Text = Trim(Lector.Item("DirIPCodiServer"))
                CPuertoCodiServer.Text = Trim(Lector.Item("PuertoCodiServer"))
                CDHCPServer.Text = Trim(Lector.Item("DHCPServer"))
                CPuertaEnlace.Text = Trim(Lector.Item("PuertaEnlace"))
                CMascaraSubred.Text = Trim(Lector.Item("MascaraSubred"))
                CNumImpAutoServicio.SelectedIndex = CNumImpAutoServicio.Items.IndexOf(CNumImpAutoServicio.Items.FindByValue((Lector.Item("NumImpAutoServicio"))))
                If CInt(Lector.Item("DespachoPorZonas")) = 1 Then
                    ChkDespachoPorZonas.Checked = True
                Else
                    ChkDespachoPorZonas.Checked = False
                End If
                ' The reader must be closed before the connection is used again or closed.
                Lector.Close()
            End If
            ' On postbacks the reader skipped the close above and is still open here.
            If Not Lector.IsClosed Then
                Lector.Close()
            End If
        End If
        ' Closing here releases the connection on the normal path; the redirect paths close it
        ' themselves.
        Cnx.Close()
        Cnx = Nothing
    End Sub

    ''' <summary>
    ''' Only switches panels and puts focus on the business name box; the edit fields already hold
    ''' the values loaded on the first request.
    ''' </summary>
    Private Sub BtnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModificar.Click
        PanelConsulta.Visible = False
        PanelModifica.Visible = True
        Javascript.SetFocusControl("CRazonSocial", Page)
    End Sub

    ''' <summary>
    ''' Saves the edit panel in one transaction. It may first close open shifts, then inserts or
    ''' updates the station, then writes a log entry. A failing step rolls back, closes the
    ''' connection and redirects to the error page, which ends the request before later steps.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        Dim Comando As New SqlClient.SqlCommand
        Dim Cnx As SqlClient.SqlConnection = Nothing
        Dim com As String = ""
        Dim CadenaConn As String = Application("Conexion")
        Dim Trans As SqlClient.SqlTransaction = Nothing
        Dim DespachoPorZonas As String
        Dim i As Integer
        Dim Lector As SqlClient.SqlDataReader = Nothing
        PanelConsulta.Visible = True
        PanelModifica.Visible = False
        ' DespachoPorZonas can only be "1" or "0"; it is later joined into the SQL text instead of
        ' being passed as a parameter.
        If ChkDespachoPorZonas.Checked Then
            DespachoPorZonas = "1"
        Else
            DespachoPorZonas = "0"
        End If
        Try
            Cnx = New SqlClient.SqlConnection(CadenaConn)
            Cnx.Open()
            ' Every command below runs on Comando with this transaction attached, so the shift
            ' closures, station write and log entry are committed or rolled back together.
            Trans = Cnx.BeginTransaction()
            Comando.Connection = Cnx
            Comando.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Finaliza los turnos abiertos de la Estación de Servicio
        If DespachoPorZonas = "0" Then
            Try
                com = "Select NumCorteTurno, NumDespachador From TCortesTurno Where Estado = 0 and NumEs = @NumEs"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = com
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                ' The open shifts are bound to the DatosCortes grid, and the reader is closed
                ' before the loop. By default a connection cannot run another command while a
                ' reader is open on it. Each grid row's first two cells then supply the shift and
                ' dispatcher numbers.
                Lector = Comando.ExecuteReader()
                DatosCortes.DataSource = Lector
                DatosCortes.DataBind()
                Lector.Close()
                For i = 0 To DatosCortes.Items.Count - 1
                    ' FinalizarTurno is called once per open shift with a fixed third argument of
                    ' 0.
                    com = "Exec FinalizarTurno @NumCorteTurno, @NumDespachador, 0"
                    Comando.CommandTimeout = Variables.TimeOutCommand
                    Comando.CommandText = com
                    Comando.Parameters.Clear()
                    Comando.Parameters.AddWithValue("@NumCorteTurno", DatosCortes.Items(i).Cells(0).Text)
                    Comando.Parameters.AddWithValue("@NumDespachador", DatosCortes.Items(i).Cells(1).Text)
                    Comando.ExecuteNonQuery()
                Next i
            Catch
                Trans.Rollback()
                Cnx.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, com))
            End Try
        End If
        Try
            ' Clearing first drops the shift parameters left from the loop; these parameters are
            ' shared by the insert and the update.
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Comando.Parameters.AddWithValue("@Siglas", CSiglas.Text)
            Comando.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text)
            Comando.Parameters.AddWithValue("@Direccion", CDireccion.Text)
            Comando.Parameters.AddWithValue("@Colonia", CColonia.Text)
            Comando.Parameters.AddWithValue("@Ciudad", CCiudad.Text)
            ' SelectedItem is Nothing when no state is chosen; the resulting exception is caught
            ' below and rolls the transaction back.
            Comando.Parameters.AddWithValue("@Estado", CEstado.SelectedItem.Value.ToString())
            Comando.Parameters.AddWithValue("@CodigoPostal", CCodigoPostal.Text)
            Comando.Parameters.AddWithValue("@Telefono", CTelefono.Text)
            Comando.Parameters.AddWithValue("@Fax", CFax.Text)
            Comando.Parameters.AddWithValue("@RFC", CRFC.Text)
            Comando.Parameters.AddWithValue("@DirIPCodiServer", CDirIPCodiServer.Text)
            Comando.Parameters.AddWithValue("@PuertoCodiServer", CPuertoCodiServer.Text)
            Comando.Parameters.AddWithValue("@PuertaEnlace", CPuertaEnlace.Text)
            Comando.Parameters.AddWithValue("@MascaraSubred", CMascaraSubred.Text)
            Comando.Parameters.AddWithValue("@DHCPServer", CDHCPServer.Text)
            Comando.Parameters.AddWithValue("@IVA", CIVA.Text)
            Comando.Parameters.AddWithValue("@MontoImpAutomatica", CMontoImpAutomatica.Text)
            ' Combines today's date in short date format with the time from Fechas.Hora5. The
            ' leading Set DateFormat dmy makes the server read the date part day first.
            Comando.Parameters.AddWithValue("@HoraActPresupuestos", FormatDateTime(Now, DateFormat.ShortDate) & " " & Fechas.Hora5(CHoraActPresupuestos.Text))
            Comando.Parameters.AddWithValue("@ClavePemex", CClavePemex.Text)
            Comando.Parameters.AddWithValue("@PrecioEnVentasManuales", RadioPrecioEnVentasManuales.SelectedItem.Value.ToString())
            ' The insert sets NumEs but leaves out TimeOutImpresion, PeriodoDeReintentos,
            ' NumImpAutoServicio and IntervaloMinutosCoves. The update sets those four and every
            ' other field except NumEs, which only selects the row.
            If CNUEVA.Text = "NUEVA" Then
                com = "Set DateFormat dmy Insert Into TEstaciones " & _
                        "(NumEs, Siglas, RazonSocial, Direccion, Colonia, Ciudad, Estado, CodigoPostal, Telefono, Fax, RFC, DirIPCodiServer, PuertoCodiServer, PuertaEnlace, MascaraSubred, DHCPServer, iva, MontoImpAutomatica, HoraActPresupuestos, ClavePemex, DespachoPorZonas, PrecioEnVentasManuales) Values (" & _
                        "@NumEs, " & _
                        "@Siglas, " & _
                        "@RazonSocial, " & _
                        "@Direccion, " & _
                        "@Colonia, " & _
                        "@Ciudad, " & _
                        "@Estado, " & _
                        "@CodigoPostal, " & _
                        "@Telefono, " & _
                        "@Fax, " & _
                        "@RFC, " & _
                        "@DirIPCodiServer, " & _
                        "@PuertoCodiServer, " & _
                        "@PuertaEnlace, " & _
                        "@MascaraSubred, " & _
                        "@DHCPServer, " & _
                        "@IVA, " & _
                        "@MontoImpAutomatica, " & _
                        "@HoraActPresupuestos, " & _
                        "@ClavePemex, " & _
                        DespachoPorZonas & ", " & _
                        "@PrecioEnVentasManuales" & _
                        ")"
            Else
                ' Nimp falls back to 0 when no printer is selected, since SelectedItem is Nothing,
                ' or when the value does not convert to Integer.
                Dim Nimp As Integer
                Try
                    Nimp = CNumImpAutoServicio.SelectedItem.Value
                Catch
                    Nimp = 0
                End Try
                Comando.Parameters.AddWithValue("@TimeOutImpresion", CTimeOutImpresion.Text)
                Comando.Parameters.AddWithValue("@PeriodoDeReintentos", CPeriodoDeReintentos.Text)
                Comando.Parameters.AddWithValue("@NumImpAutoServicio", Nimp)
                Comando.Parameters.AddWithValue("@IntervaloMinutosCoves", CIntervaloMinutosCoves.Text)
                com = "Set DateFormat dmy " & _
                        "Update TEstaciones set " & _
                        " RazonSocial = @RazonSocial, " & _
                        "Siglas= @Siglas, " & _
                        "ClavePemex= @ClavePemex, " & _
                        "Direccion = @Direccion, " & _
                        "Ciudad = @Ciudad, " & _
                        "Colonia = @Colonia, " & _
                        "Estado = @Estado, " & _
                        "CodigoPostal = @CodigoPostal, " & _
                        "RFC = @RFC, " & _
                        "Telefono = @Telefono, " & _
                        "Fax= @Fax, " & _
                        "IVA = @IVA, " & _
                        "TimeOutImpresion = @TimeOutImpresion, " & _
                        "PeriodoDeReintentos = @PeriodoDeReintentos, " & _
                         "HoraActPresupuestos = @HoraActPresupuestos, " & _
                         "MontoImpAutomatica = @MontoImpAutomatica, " & _
                         "NumImpAutoServicio = @NumImpAutoServicio, " & _
                         "IntervaloMinutosCoves = @IntervaloMinutosCoves, " & _
                         "DirIPCodiServer = @DirIPCodiServer, " & _
                         "PuertoCodiServer = @PuertoCodiServer, " & _
                         "PuertaEnlace = @PuertaEnlace, " & _
                         "MascaraSubred = @MascaraSubred, " & _
                         "DHCPServer = @DHCPServer, " & _
                         "DespachoPorZonas = " & DespachoPorZonas & ", " & _
                         "PrecioEnVentasManuales = @PrecioEnVentasManuales" & _
                        " Where NumEs = @NumEs"
            End If
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = com
            Comando.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, com))
        End Try
        ' Logs the change in TBitacora under the user number shown on the page, for both insert
        ' and update. Left keeps at most 35 characters of the business name, so a 50-character
        ' name logs only its first 35.
        Try
            com = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Descripcion", "Modif de Estacion Serv.: " & Left(CRazonSocial.Text, 35))
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = com
            Comando.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Cnx.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificacion de Estacion de Servicio: " + CRazonSocial.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, com))
        End Try
        ' Commit makes all the steps above permanent. Finally closes the connection whether the
        ' commit succeeds or the rollback path redirects.
        Try
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, com))
        Finally
            Cnx.Close()
            Cnx = Nothing
        End Try
        ' Redirecting to this page's own path starts a fresh request that is not a postback, so
        ' Page_Load reloads the saved row into the read-only panel and the edit fields.
        Response.Redirect("/privivan/gasolinera/configuracion/estacionservicio/estacionservicio.aspx")
    End Sub

End Class
