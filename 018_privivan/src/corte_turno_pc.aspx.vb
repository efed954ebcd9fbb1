Imports System.Data.SqlClient
''' <summary>
''' Lets a user who holds the shift-cut permission review a station's loading positions and run a
''' shift cut in the database. Page_Load checks the session identifier and the permission, then, on
''' the first request only, reads the station number and draws every position through
''' DoDataBindPosCargas. That method fills the five Zonas labels with HTML and rebuilds the hidden
''' PosCargas list. Later postbacks redraw only the positions listed in PosCargas.
''' BtnAplicarCorte_Click re-checks for active dispatches, runs every cut step inside one
''' transaction and redirects onward. CNumEs and CNumUsuario are set during load, and the later
''' queries and the cut read them from there.
''' </summary>
Public Class corte_turno_pc
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents CDescripcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents Zonas5 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas4 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas3 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas2 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas1 As System.Web.UI.WebControls.Label
    Protected WithEvents BtnActualizar As System.Web.UI.WebControls.Button
    Protected WithEvents PanelFechaHasta As System.Web.UI.WebControls.Panel
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents BtnContinuarConElCorte2 As System.Web.UI.WebControls.Button
    Protected WithEvents BtnModificarFecha2 As System.Web.UI.WebControls.Button
    Protected WithEvents CHora As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFecha As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents LError As System.Web.UI.WebControls.Label
    Protected WithEvents BtnMasPosiciones As System.Web.UI.WebControls.Button
    Protected WithEvents BtnModificarFecha As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Shows the timestamp taken at the last bind; in current-date mode this text becomes the cut's
    ''' end date.
    ''' </summary>
    Protected WithEvents LFechaCorte As System.Web.UI.WebControls.Label
    Protected WithEvents LNombre As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the comma-separated position numbers currently drawn, in ascending order; it is posted
    ''' back and read through Request("PosCargas") on later binds.
    ''' </summary>
    Protected WithEvents PosCargas As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the user number set by the permission check; the TipoPantalla lookup and the cut
    ''' procedure read it.
    ''' </summary>
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the station number read on the first load; it filters the positions and is passed to
    ''' the cut procedure.
    ''' </summary>
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The three detail boxes carry "0"/"1" flags that end up in the report URL stored in
    ''' Session("IrA").
    ''' </summary>
    Protected WithEvents Detalles As System.Web.UI.WebControls.TextBox
    Protected WithEvents DetallesDesp As System.Web.UI.WebControls.TextBox
    Protected WithEvents DetallesPosCarga As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' PanelFechaActual and PanelFechaHasta are toggled together, so exactly one of them is
    ''' visible; which one is visible decides where FechaFinal comes from.
    ''' </summary>
    Protected WithEvents PanelFechaActual As System.Web.UI.WebControls.Panel
    Protected WithEvents Mensaje As BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents btnReporteInicial As System.Web.UI.WebControls.Button
    Protected WithEvents Button2 As System.Web.UI.WebControls.Button
    Protected WithEvents BtnAplicarCorte As System.Web.UI.WebControls.Button
    Protected WithEvents BtnEspere As System.Web.UI.WebControls.Button
    Protected WithEvents pnlAplicarCorte As System.Web.UI.WebControls.Panel

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    '----------------
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
    '----------------

#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The identifier is stored both in Session and in the hidden idenvalidar field, and the
        ' posted idenvalidar2 value is passed in to get it; any failure goes to the error page
        ' with code 1100.
        Try
            'ini-Esta seccion debe ser copiada en todas las paginas del sistema
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), _
                                                                        Session("IDSession"), _
                                                                        Session("idenvalidar"), _
                                                                        Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            'fin-Esta seccion debe ser copiada en todas las paginas del sistema
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session id is copied into adaptador; its value is later used as the workstation
            ' identifier when looking up NumEs.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'fin Lectura de Codigos del Lado Servidor

        '------------------------------------------------------------------------------------------------------
        'Inicio de seguridad
        '------------------------------------------------------------------------------------------------------
        Dim Selvoto As New ClassSelvoto
        ' A result of 1 fills the user label and CNumUsuario. A result of 0 goes to the error
        ' page, while -1 and 2 set three session messages and go to the operation message page.
        ' Any other value matches no case, so CNumUsuario stays unset.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE) 'El tercer argumento(número entero)identifica la opción que se va a verificar.
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Corte Turno"
                Session("mensaje3") = "Opcion: Corte Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1") 'Usuario no tiene permisos.
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario 'Se guarda en el control CNumUsuario para consultar Proceso activo.
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1") 'Usuario suspendido.
        End Select
        'Fin de seguridad

        If Not Page.IsPostBack Then

            ' The station-number connection is opened only on the first request; postbacks rely on
            ' CNumEs keeping its value in the page state.
            Dim Cmd As SqlCommand : Dim Cn As SqlConnection = Nothing : Cmd = New SqlCommand
            Dim DR As SqlDataReader = Nothing : Dim Sql As String = "" : Dim Cadena As String = Application("Conexion")

            Try
                Cn = New SqlConnection(Cadena) : Cn.Open() : Cmd.Connection = Cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0")
            End Try

            'Numero de Estacion
            Try
                ' If no workstation row matches, DR.Read returns False and reading NumEs throws,
                ' which sends the user to the error page with code 19.
                Sql = "Select NumEs From TEstacionesTrabajo Where Identificador = '" & adaptador.Value.ToString & "'"
                Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : DR = Cmd.ExecuteReader() : DR.Read()
                CNumEs.Text = DR("NumEs") : DR.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' This connection is closed in Finally whatever the outcome, because
                ' DoDataBindPosCargas opens its own connection.
                Cn.Close() : Cn = Nothing
            End Try

            ' "TODAS" draws every position of the station, and True makes the real EstadoActual
            ' column decide which ones count as active.
            DoDataBindPosCargas("TODAS", True)

            ' The timestamp is the short date, the short time and zero-padded seconds; for
            ' example, a short time of "09:05" with Now.Second = 7 gives a text ending in
            ' "09:05:07".
            LFechaCorte.Text = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime) & ":" & Now.Second.ToString.PadLeft(2, "0"c)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any drawn position has state 7. PosC is either "TODAS" or a
    ''' comma-separated list of position numbers. When ImportaEstadoActual is False, the state is
    ''' replaced by the constant 1, so no position can block the cut.
    ''' </summary>
    Protected Function DoDataBindPosCargas(ByVal PosC As String, ByVal ImportaEstadoActual As Boolean) As Boolean
        Dim Cmd As SqlCommand : Dim Cn As SqlConnection = Nothing : Cmd = New SqlCommand
        Dim DR As SqlDataReader = Nothing : Dim Sql As String = "" : Dim Cadena As String = Application("Conexion")
        Dim ZonaColumna As Integer = 1 : Dim ProcesoActivo As Boolean = False : Dim LetraPantalla As String = ""

        Try
            Cn = New SqlConnection(Cadena) : Cn.Open() : Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0")
        End Try

        'Sacar si es Protos o No
        Try
            ' TipoPantalla 1 selects the letter A and 2 selects B. Any other value leaves the
            ' letter empty, so the later LIKE '%%' matches every non-null description.
            Sql = "Select TipoPantalla From TUsuarios Where NumUsuario = " & CNumUsuario.Text
            Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : DR = Cmd.ExecuteReader() : DR.Read()
            If DR("TipoPantalla") = 1 Then
                LetraPantalla = "A"
            ElseIf DR("TipoPantalla") = 2 Then
                LetraPantalla = "B"
            End If
            DR.Close()
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        ' Each label opens its own table here; the closing tags are added after the read loop.
        Zonas1.Text = "<table>" : Zonas2.Text = "<table>" : Zonas3.Text = "<table>" : Zonas4.Text = "<table>" : Zonas5.Text = "<table>"

        Dim EstadoActual As String
        ' The chosen text is pasted into the SELECT as the EA column, so it is either the literal
        ' 1 or the table's EstadoActual value.
        If ImportaEstadoActual = False Then
            EstadoActual = " 1 "
        Else
            EstadoActual = " EstadoActual "
        End If

        Try
            ' A specific list passes through ValoresNumericos and becomes an IN filter; for
            ' example, "3, 5" becomes " and NumPosCarga in (3,5) ". "TODAS" adds no filter.
            If Not PosC = "TODAS" Then PosC = " and NumPosCarga in (" & ValoresNumericos(PosC) & ") " Else PosC = ""
            ' Ordering by NumPosCarga keeps both the column placement and the PosCargas list in
            ' ascending position order.
            Sql = "Select *, EA = " & EstadoActual & "  From TPosCarga Where NumEs = " & ValoresNumericos(CNumEs.Text) & PosC & " and Descripcion like '%" & LetraPantalla & "%'  Order By NumPosCarga"

            Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : DR = Cmd.ExecuteReader()
            Dim Salida As String : Dim i As Integer
            ' The list is rebuilt from scratch, so after a bind it names exactly the positions
            ' returned by this query.
            PosCargas.Value = ""

            Dim Fondo As String
            While DR.Read
                Salida = ""
                i = i + 1

                ' State 7 marks a position as mid-dispatch; it sets ProcesoActivo and draws a
                ' border around that position's image.
                If DR("EA") = 7 Then
                    ProcesoActivo = True
                    Fondo = "border=1"
                Else
                    Fondo = ""
                End If

                ' Each cell is an image whose id and name are Zona plus the position number.
                ' Clicking it calls the client-side proceso with the element, the number and -1.
                ' The description is appended in bold below the image.
                Salida = "<a onclick='proceso(document.forma.Zona" + DR("NumPosCarga").ToString + ", " + DR("NumPosCarga").ToString + ", -1)'><IMG " + Fondo + " id='Zona" + DR("NumPosCarga").ToString + "' src='/privivan/design/turnos/PistolaChicaSel.gif' name='Zona" + DR("NumPosCarga").ToString + "'></a><b><br />" + DR("Descripcion")
                If Not PosCargas.Value.ToString = "" Then PosCargas.Value = PosCargas.Value.ToString & ","
                PosCargas.Value = PosCargas.Value.ToString & DR("NumPosCarga").ToString

                ' Rows are dealt round-robin over five columns: the 1st, 6th and 11th rows go to
                ' Zonas1, the 2nd and 7th to Zonas2, and so on. For example, seven positions give
                ' two cells in Zonas1 and Zonas2 and one cell in each of the others.
                Select Case ZonaColumna
                    Case 1
                        Zonas1.Text = Zonas1.Text & "<tr><td valign=top align=center height='100'>" & Salida & "</td></tr>"
                        ZonaColumna = 2
                    Case 2
                        Zonas2.Text = Zonas2.Text & "<tr><td valign=top align=center height='100'>" & Salida & "</td></tr>"
                        ZonaColumna = 3
                    Case 3
                        Zonas3.Text = Zonas3.Text & "<tr><td valign=top align=center height='100'>" & Salida & "</td></tr>"
                        ZonaColumna = 4
                    Case 4
                        Zonas4.Text = Zonas4.Text & "<tr><td valign=top align=center height='100'>" & Salida & "</td></tr>"
                        ZonaColumna = 5
                    Case 5
                        Zonas5.Text = Zonas5.Text & "<tr><td valign=top align=center height='100'>" & Salida & "</td></tr>"
                        ZonaColumna = 1
                End Select
            End While

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&Error=" + Err.Description + "&Sql=" + Sql)
        Finally
            Cn.Close() : Cn = Nothing
        End Try

        Zonas1.Text = Zonas1.Text & "</table>" : Zonas2.Text = Zonas2.Text & "</table>" : Zonas3.Text = Zonas3.Text & "</table>" : Zonas4.Text = Zonas4.Text & "</table>" : Zonas5.Text = Zonas5.Text & "</table>"

        ' Any active position disables the cut button and explains that every nozzle must be hung
        ' up; otherwise the button is enabled and the message is cleared.
        If ProcesoActivo = True Then
            BtnAplicarCorte.Enabled = False
            LError.Text = "Hay al menos una Posicion de Carga en proceso de Despacho<br />" & _
                          "Para Efectuar el corte es necesario que todas las Palancas esten colgadas"
        Else
            BtnAplicarCorte.Enabled = True
            LError.Text = ""
        End If

        DoDataBindPosCargas = ProcesoActivo
    End Function

    ''' <summary>
    ''' Turns each comma-separated element into a plain integer string using the invariant culture;
    ''' for example, " 4,12 , 007" becomes "4,12,7". An empty element, including an empty input or a
    ''' trailing comma, throws FormatException, and a value beyond Long throws OverflowException.
    ''' Every caller runs this inside a Try that redirects to the error page.
    ''' </summary>
    Private Shared Function ValoresNumericos(ByVal Lista As String) As String
        Dim Partes As String() = Lista.Split(","c)
        For i As Integer = 0 To Partes.Length - 1
            Partes(i) = Long.Parse(Partes(i).Trim(), System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(",", Partes)
    End Function

    Private Sub BtnMasPosiciones_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMasPosiciones.Click
        ' Only re-enables the cut button; the grid is not redrawn, and the button click re-checks
        ' the state anyway.
        BtnAplicarCorte.Enabled = True
    End Sub

    Private Sub BtnActualizar_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnActualizar.Click
        Actualizar()
    End Sub

    ''' <summary>
    ''' Redraws the posted PosCargas positions with their live state and then refreshes the
    ''' timestamp, returning True if a position is mid-dispatch. An empty posted list makes
    ''' ValoresNumericos throw, which ends on the error page.
    ''' </summary>
    Protected Function Actualizar() As Boolean
        Actualizar = DoDataBindPosCargas(Request("PosCargas"), True)
        LFechaCorte.Text = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime) & ":" & Now.Second.ToString.PadLeft(2, "0"c)
    End Function

    Private Sub BtnModificarFecha_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnModificarFecha.Click
        CambiarModoBusqueda()
    End Sub

    Private Sub BtnModificarFecha2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnModificarFecha2.Click
        CambiarModoBusqueda()
    End Sub

    ''' <summary>
    ''' Opening the end-date panel redraws with ImportaEstadoActual False, so active dispatches no
    ''' longer block the cut. Closing it redraws with the live state. Both branches refresh the
    ''' timestamp and prefill CFecha and CHora with the current date and time.
    ''' </summary>
    Protected Sub CambiarModoBusqueda()
        Select Case PanelFechaHasta.Visible
            Case True
                PanelFechaHasta.Visible = False : PanelFechaActual.Visible = True
                DoDataBindPosCargas(Request("PosCargas"), True)
            Case False
                PanelFechaHasta.Visible = True : PanelFechaActual.Visible = False
                DoDataBindPosCargas(Request("PosCargas"), False)
        End Select
        LFechaCorte.Text = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime) & ":" & Now.Second.ToString.PadLeft(2, "0"c)

        CFecha.Value = FormatDateTime(Now, DateFormat.ShortDate)
        CHora.Text = Fechas.Hora4(FormatDateTime(Now, DateFormat.ShortTime))
    End Sub

    Private Sub BtnContinuarConElCorte2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnContinuarConElCorte2.Click
        ' Passes the station, the drawn position list and the chosen end date and time on the
        ' query string; the end value is built from CFecha and CHora the same way as in the cut.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/corte_turno_pc2.aspx?" & _
                          "NumEs=" & CNumEs.Text & _
                          "&PosAut=" & PosCargas.Value.ToString & _
                          "&FechaHasta=" & CFecha.Value & " " & Fechas.Hora5(CHora.Text))
    End Sub

    Protected Sub BtnAplicarCorte_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles BtnAplicarCorte.Click
        ' Actualizar always runs first and refreshes the grid, the button and LFechaCorte. The cut
        ' then proceeds when no position is active, or whenever the end-date panel is shown. For
        ' example, with one active position in current-date mode, nothing runs except the redraw,
        ' which leaves the button disabled.
        If Actualizar() = False Or PanelFechaActual.Visible = False Then
            Dim FechaFinal As String
            ' In end-date mode the user's date and converted hour are used; otherwise the
            ' timestamp Actualizar just wrote is used.
            If PanelFechaActual.Visible = False Then
                FechaFinal = CFecha.Value & " " & Fechas.Hora5(CHora.Text)
            Else
                FechaFinal = LFechaCorte.Text
            End If
            Session("FechaFinal") = FechaFinal

            '-----------------------------------------------------------------------------------
            'PASO 1: Inicio de transacción
            'PASO 2: UpLoad a TDespachoPosAsp
            'PASO 3: ReportarDatosdeFinCorteTurno FechaHasta. Informantes: 8-despachador 35-POSCargaASP 21-exhibidores 
            'PASO 4: Fin de Transacción
            'PASO 5: Creación del ASP
            '-----------------------------------------------------------------------------------

            Dim Sql As String = "" : Dim Dr As SqlDataReader = Nothing : Dim Cn As SqlConnection = Nothing : Dim Cmd As New SqlCommand : Dim Cadena As String = Application("Conexion") : Dim T As SqlTransaction = Nothing
            ' Filled below with the earliest FechaCorte among the selected positions, and later
            ' stored for the report as its start.
            Dim FechaInicial As String = ""

            '---------------------------------------------------------------Transaccion Inicio
            Try
                ' Every step below shares this connection, command and transaction. Each step's
                ' Catch rolls back and closes the connection before redirecting.
                Cn = New SqlConnection(Cadena) : Cn.Open() : T = Cn.BeginTransaction : Cmd.Connection = Cn : Cmd.Transaction = T
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Obtener Fecha Inicial
            Try
                ' The earliest cut date is taken across the position numbers in PosCargas, with no
                ' station filter in this query.
                Sql = "Select Min(FechaCorte) As FechaCorte From dbo.TPosCarga Where NumPosCarga in (" & ValoresNumericos(PosCargas.Value.ToString) & ")"
                Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : Dr = Cmd.ExecuteReader : Dr.Read()
                FechaInicial = Fechas.FechaHora(Dr("FechaCorte")) : Dr.Close()
            Catch
                T.Rollback() : Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Upload
            Try
                ' Drops the four working tables if they exist as user tables. Without this, the
                ' SELECT INTO below would fail once TPosCargaASP already exists from an earlier
                ' cut.
                Sql = "if exists (select * " & _
                           "from dbo.sysobjects " & _
                           "where id = object_id(N'[dbo].[TPosCargaASP]') " & _
                           "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                           "drop table [dbo].[TPosCargaASP] " & _
                           "if exists (select * " & _
                           "from dbo.sysobjects " & _
                           "where id = object_id(N'[dbo].[TPosCargaAux]') " & _
                           "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                           "drop table [dbo].[TPosCargaAux] " & _
                           "if exists (select * " & _
                           "from dbo.sysobjects " & _
                           "where id = object_id(N'[dbo].[TExhibidoresAux]') " & _
                           "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                           "drop table [dbo].[TExhibidoresAux] " & _
                           "if exists (select * " & _
                           "from dbo.sysobjects " & _
                           "where id = object_id(N'[dbo].[TDespAux]') " & _
                           "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                           "drop table [dbo].[TDespAux]"

                Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : Cmd.ExecuteNonQuery()
            Catch
                T.Rollback() : Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Obtención de los productos que maneja
            Try
                ' SELECT INTO creates TPosCargaASP with one row per selected position and per
                ' product found in any of its three product slots; product 0 is excluded. For
                ' example, a position with Producto1 = 2 and Producto2 = 5 yields two rows.
                Sql = "Select NumEs, NumPosCarga, NumDispensario, FechaCorte, TProductos.Producto as Producto, TProductos.Descripcion as DescProd " & _
                                      " into dbo.TPosCargaASP From TPosCarga, TProductos Where NumPosCarga in (" & ValoresNumericos(PosCargas.Value.ToString) & ")" & _
                                      " and (Producto1 = TProductos.Producto or Producto2 = TProductos.Producto or Producto3 = TProductos.Producto)" & _
                                      " and NumEs = " & ValoresNumericos(CNumEs.Text) & " and TProductos.Producto > 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : Cmd.ExecuteNonQuery()
            Catch
                T.Rollback() : Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Ejecución del Informador
            '5-TEstaciones
            '8-TDespachador
            '36-TPosCargaASP
            '21-TExhibidoresASP
            Try
                ' Set DateFormat dmy makes the server read the FechaFinal text as day-month-year.
                ' The station and user numbers go through ValoresNumericos, while the description
                ' and end date are sent as parameters. CommandTimeout is overwritten with 120
                ' after the default, so this step gets 120 seconds.
                Sql = "Set DateFormat dmy " & _
                      "Exec dbo.CorteTurnoPC " & ValoresNumericos(CNumEs.Text) & ", " & ValoresNumericos(CNumUsuario.Text) & ", @Descripcion, @FechaFinal"
                Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
                Cmd.Parameters.AddWithValue("@FechaFinal", FechaFinal)
                Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : Cmd.CommandTimeout = 120 : Cmd.ExecuteNonQuery()
            Catch
                T.Rollback() : Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Encarrilar el proceso de creacion de ASPs y enviarlo a ADQR_ControlASPs
            Try
                ' Inside the same transaction, resets ResultadoUP to 0 and stamps Fecha on the
                ' TProcesos row with Programa 3 and TipoProceso 3.
                Sql = "Update TProcesos Set ResultadoUP = 0, Fecha = GetDate() Where Programa = 3 and TipoProceso = 3"
                Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : Cmd.ExecuteNonQuery()
            Catch
                T.Rollback() : Cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Commit de Transacción
            Try
                ' Whether the commit succeeds or fails, the Finally closes the connection.
                T.Commit()
            Catch
                T.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Cn.Close() : Cn = Nothing
            End Try
            '---------------------------------------------------------------Transaccion Fin

            Session("PosCargas") = PosCargas.Value
            ' These session values feed the report and the next page. IrA holds the report URL,
            ' carrying the three detail flags from the hidden text boxes.
            Session("Titulo") = "Reporte de Corte de Turno"
            Session("NumEs") = CNumEs.Text
            Session("FechaInicial") = FechaInicial
            Session("FechaFinal") = FechaFinal
            Session("IrA") = "/privivan/gasolinera/administracion/corteturno/reporte_inicial_pc.aspx?" & _
                                "DetallesPosCarga=" & DetallesPosCarga.Text & _
                                "&DetallesDesp=" & DetallesDesp.Text & _
                                "&Detalles=" & Detalles.Text
            ' The despachadores page is opened with IrA=1, while the report URL itself travels in
            ' Session("IrA").
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo2.aspx?IrA=1")

            BtnAplicarCorte.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reads one character of the station options and treats it as a 0–7 bit mask: 4 sets
    ''' DetallesPosCarga, 2 sets DetallesDesp and 1 sets Detalles. For example, "5" gives 1, 0, 1.
    ''' Any other number sets all three flags to 1.
    ''' </summary>
    Protected Sub DoDataBindOpciones()
        Dim Cmd As SqlCommand : Dim Cn As SqlConnection = Nothing : Cmd = New SqlCommand
        Dim DR As SqlDataReader = Nothing : Dim Sql As String = "" : Dim Cadena As String = Application("Conexion")
        Dim Opciones As Integer

        Try
            Cn = New SqlConnection(Cadena) : Cn.Open() : Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Right(Left(x, 6), 1) takes the sixth character, or the last one when the text is
            ' shorter; for example, "1234" yields "4". Only the first row read is used.
            Sql = "Select OpcionesEstacion = Right(Left(OpcionesEstacion, 6), 1)  From TEstaciones Where NumEs >0 "
            Cmd.CommandTimeout = Variables.TimeOutCommand : Cmd.CommandText = Sql : DR = Cmd.ExecuteReader() : DR.Read()
            ' A non-digit character makes CInt throw, which sends the user to the error page with
            ' code 19.
            Opciones = CInt(DR("OpcionesEstacion"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DR.Close()
        End Try

        Select Case Opciones
            Case 0
                DetallesPosCarga.Text = "0" : DetallesDesp.Text = "0" : Detalles.Text = "0"
            Case 1
                DetallesPosCarga.Text = "0" : DetallesDesp.Text = "0" : Detalles.Text = "1"
            Case 2
                DetallesPosCarga.Text = "0" : DetallesDesp.Text = "1" : Detalles.Text = "0"
            Case 3
                DetallesPosCarga.Text = "0" : DetallesDesp.Text = "1" : Detalles.Text = "1"
            Case 4
                DetallesPosCarga.Text = "1" : DetallesDesp.Text = "0" : Detalles.Text = "0"
            Case 5
                DetallesPosCarga.Text = "1" : DetallesDesp.Text = "0" : Detalles.Text = "1"
            Case 6
                DetallesPosCarga.Text = "1" : DetallesDesp.Text = "1" : Detalles.Text = "0"
            Case 7
                DetallesPosCarga.Text = "1" : DetallesDesp.Text = "1" : Detalles.Text = "1"
            Case Else
                DetallesPosCarga.Text = "1" : DetallesDesp.Text = "1" : Detalles.Text = "1"
        End Select

        Cn.Close() : Cn = Nothing
    End Sub

    ''' <summary>
    ''' Stores the selection and end date in Session without running any cut. A script written into
    ''' the response then opens the initial report in a new window. Titulo is left empty here,
    ''' whereas the cut sets a report title.
    ''' </summary>
    Protected Sub btnReporteInicial_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnReporteInicial.Click
        Dim FechaFinal As String
        ' The end date is chosen the same way as in BtnAplicarCorte_Click, but no Actualizar runs
        ' first, so LFechaCorte keeps the time of the last bind.
        If PanelFechaActual.Visible = False Then
            FechaFinal = CFecha.Value & " " & Fechas.Hora5(CHora.Text)
        Else
            FechaFinal = LFechaCorte.Text
        End If

        Session("PosCargas") = PosCargas.Value
        Session("FechaFinal") = FechaFinal
        Session("NumEs") = CNumEs.Text
        Session("Titulo") = ""
        Response.Write("<script>window.open('/privivan/gasolinera/administracion/corteturno/reporte_inicial_pc.aspx','ReporteCorteInicial','scrollbars=yes,width=1023,height=690,left=0,top=0');</script>")
    End Sub
End Class
