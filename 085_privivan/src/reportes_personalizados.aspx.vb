' Lets a user pick a custom report format for a station, enter that format's parameters through up
' to thirty condition controls, and open the report in a new window. Page_Load decides which
' formats may be listed and stores the outcome in the RepCompletos and RepSimplificados labels. On
' the first load it also reads the station header and calls DoDataBind. DoDataBind fills
' TipoReporte from those labels and calls Change, which shows one condition control per parameter
' of the selected format. BtnAceptar_Click reads back only the visible controls, so their Visible
' flags, together with the session keys FechaInicial and FechaFinal, carry state from one step to
' the next.
Partial Public Class reportes_personalizados
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    ''' <summary>
    ''' Runs in the Init stage, before Page_Load, so anything InitializeComponent prepared is in
    ''' place when Load reads the controls.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the permission checks are repeated each time.
    ''' The station header and the report list load only on the first request. The two branches
    ''' differ in how they decide the listed formats: a NumEs in the request trusts session user
    ''' fields, while its absence resolves an identifier and asks ClassSelvoto for three
    ''' permissions.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

        If Request("NumEs") > 0 Then
            ' Both conditions are evaluated, because And does not short-circuit. Only a positive
            ' Usuario_COVES together with TipoUsuario "0" may view a station's reports through
            ' NumEs. Any other combination leaves the page.
            If Session("Usuario_COVES") > 0 And Session("TipoUsuario") = "0" Then
                ' Shows the remote menu panel. The navigation button handlers at the end of the
                ' class build their URLs from Request("NumEs"), so they rely on this path, where
                ' NumEs is present.
                Me.PanelMenuRemoto.Visible = True
                ' "2" and "1" are the values DoDataBind places in its TipoOpcion list. Setting
                ' both means formats of option 0, 1 and 2 are all offered on this path.
                RepCompletos.Text = "2"
                RepSimplificados.Text = "1"
            Else
                ' Response.Redirect ends the request, so nothing later in Page_Load runs for a
                ' user who fails the check.
                Response.Redirect("/privivan/reportes/reportes_gas.aspx")
            End If
        Else
            'Busco Identificador en adaptador
            Try
                ' Stores in session whatever Identificador.ObtenerCadenaLID returns for the
                ' client's remote address.
                Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables(("REMOTE_ADDR")))
                ' The result replaces Session("idenvalidar"). It is computed from the connection
                ' string, the session id, the previous idenvalidar, the posted idenvalidar2 and
                ' the constant 1. All three permission checks below use this refreshed value, so
                ' this line must stay ahead of them.
                Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
                ' Copied into the page's idenvalidar field so the value travels with the form on
                ' the next post.
                Me.idenvalidar.Value = Session("idenvalidar")
            Catch
                ' Any failure in the two lookups sends the user to the configured error page with
                ' code 1100. The error text is passed through Codificar.QuitarCambioDeLinea with
                ' an empty second argument before being appended to the query string.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Busco Numero de usuario desde adaptador
            Try
                ' The session id doubles as the adaptador value, which later becomes the
                ' @Identificador parameter when no NumEs is given.
                Session("adaptador") = Session("IDSession")
                ' Mirrors adaptador into a page field, the same way idenvalidar is mirrored above.
                Me.adaptador.Value = Session("adaptador")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' One ClassSelvoto instance serves all three Permiso calls. After a call that returns
            ' 1, its SobreNombre is read.
            Dim Usuario As New ClassSelvoto

            'Permiso de Ver Reportes de Gasolineras
            Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
                ' Permiso returned 0, so the user goes to the error page. The URL carries the
                ' application's database and server names, and appends whatever Err.Description
                ' holds at this point.
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                ' A result of -1 fills three session message lines and redirects to the operation
                ' page with mensaje=1. Nothing after this runs.
                Case -1
                    Session("mensaje1") = "Usuario no tiene Privilegios"
                    Session("mensaje2") = "Privilegio Denegado: Reportes Personalizados"
                    Session("mensaje3") = "Opcion: Reportes Texto"
                    Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                ' A result of 1 grants access and shows the user's nickname. A return value other
                ' than 0, -1, 1 or 2 matches no case and lets the page continue without showing
                ' it.
                Case 1
                    Me.LUsuario.Text = Usuario.SobreNombre
                ' A result of 2 uses the same message-and-redirect path as -1, with different
                ' message text.
                Case 2
                    Session("mensaje1") = "Usuario Suspendido"
                    Session("mensaje2") = "Pongase en Contacto con"
                    Session("mensaje3") = "el Administrador del Sistema"
                    Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            End Select

            'Permiso de Ver Reporte Simplificados de Gasolineras
            Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 118)
                ' Same error redirect as the first check. This check and the next have no case for
                ' 2, so those results leave the label at its markup value.
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                ' With "0", the TipoOpcion list in DoDataBind becomes (0, x, 0), so formats with
                ' option 2 are not offered. The value 0 is already in the list, so "0" adds
                ' nothing.
                Case -1
                    RepCompletos.Text = "0" 'No Tiene permisos para Ver Reportes Completos.
                ' "2" adds option 2 to the list in DoDataBind, so formats of that option are
                ' shown.
                Case 1
                    RepCompletos.Text = "2" 'Si tiene permisos para Ver Reportes Completos.
            End Select

            'Permiso de Ver Reportes de Totales
            Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 116)
                ' Same error redirect for the third permission check.
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                ' "0" removes option 1 from the list in DoDataBind. For example, with RepCompletos
                ' "2" the query becomes TipoOpcion in (0,0,2).
                Case -1
                    RepSimplificados.Text = "0" 'No Tiene permisos para Ver Reportes Simplificados.
                ' "1" lets formats with TipoOpcion 1 into the list.
                Case 1
                    RepSimplificados.Text = "1" 'Sí tiene permisos para Ver Reportes Simplificados.
            End Select

        End If

        ' These locals serve only the first-load station query. DoDataBind and Change open their
        ' own connections.
        Dim cn As SqlClient.SqlConnection 'Para la conexion a la base de datos
        Dim cm As SqlClient.SqlCommand 'Para la creacion del comando
        Dim dr As SqlClient.SqlDataReader 'Para el llenado con registros
        Dim Instruccion As String
        Dim Con As String

        ' The header and the report list load only once. On postbacks the controls keep their
        ' values through view state, and Change then runs only from TipoReporte's
        ' SelectedIndexChanged handler.
        If Page.IsPostBack = False Then
            ' An empty or absent Session("BD") compares equal to "" in VB, so either case falls
            ' back to the application-wide database name.
            If Session("BD") = "" Then
                Session("BD") = Application("BD")
            End If
            ' LBD shows the current database name. Clicking it runs LBD_Click.
            LBD.Text = Session("BD")

            'Para Catalogo de Estaciones
            cn = Nothing
            ' The command is created before the connection so that its parameters can be added
            ' whichever branch below is taken.
            cm = New SqlClient.SqlCommand
            dr = Nothing
            Instruccion = ""
            Con = Application("Conexion")

            ' A failure to open goes straight to the error page, and the reader code below never
            ' runs.
            Try
                cn = New SqlClient.SqlConnection(Con)
                cn.Open()
                cm.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' The station comes from one of two places. An explicit NumEs reads that station
                ' directly. Otherwise the station is looked up through TEstacionesTrabajo by the
                ' adaptador identifier.
                If Request("NumEs") > 0 Then
                    Instruccion = "Select NumEs, RazonSocial, Siglas, RFC From TEstaciones Where NumEs = @NumEs"
                    ' The request value is converted with CDbl, so a NumEs such as "7" is sent as
                    ' a numeric parameter.
                    cm.Parameters.AddWithValue("@NumEs", CDbl(Request("NumEs")))
                Else
                    ' The subquery in the WHERE clause must yield at most one NumEs for this
                    ' identifier. More than one raises a SQL error, which the Catch below turns
                    ' into the station registration redirect.
                    Instruccion = "Select NumEs, RazonSocial, RFC, sIGLAS From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                    ' Takes the identifier from Session("adaptador"), which Page_Load set from the
                    ' session id above.
                    cm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                End If

                ' The timeout is a shared setting in Global.privivan.Variables. The same value is
                ' used for every command on this page.
                cm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                cm.CommandText = Instruccion
                dr = cm.ExecuteReader

                ' The result of Read is not checked. When no station matches, reading the first
                ' column throws, and the Catch sends the user to the station registration page. A
                ' NULL in any of the four columns takes the same path.
                dr.Read()
                CNumEs.Text = dr("NumEs")
                LRazonSocialEs.Text = dr("RazonSocial")
                LSiglasEs.Text = dr("Siglas")
                LRFC.Text = dr("RFC")
                ' The reader is closed before the Finally closes the connection.
                dr.Close()
            Catch
                'No existe la base de datos
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            Finally
                ' Finally also runs when the Catch redirects, so the connection is closed on both
                ' the success and the failure path.
                cn.Close()
                cn = Nothing
            End Try

            ' Called only after the header labels are filled. Its failure path redirects with
            ' back=-2 rather than -1.
            DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Fills TipoReporte with the formats the user may see. Formats with TipoOpcion 0 are always
    ''' included, and option values 1 and 2 only when the labels set in Page_Load carry them. It
    ''' then calls Change so that the condition controls match the first listed format.
    ''' </summary>
    Protected Sub DoDataBind()
        'CARGA EL Dropdownlist tipo de reporte
        Dim cn As SqlClient.SqlConnection 'Para la conexion a la base de datos
        ' A separate command and connection from Page_Load, each opened and closed within this
        ' method.
        Dim cm As SqlClient.SqlCommand 'Para la creacion del comando
        Dim dr As SqlClient.SqlDataReader 'Para el llenado con registros
        Dim Con As String
        Dim Instruccion As String

        ' Initialised so that the variables have known values before the Try blocks assign them.
        cn = Nothing
        cm = New SqlClient.SqlCommand
        dr = Nothing
        Con = Application("Conexion")
        Instruccion = ""
        ' A failure to connect redirects to the error page before the list is queried.
        Try
            cn = New SqlClient.SqlConnection(Con)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Lists formats numbered above zero with RepGas = 1, ordered by description. Example:
            ' RepSimplificados "1" and RepCompletos "0" give TipoOpcion in (0,1,0), so only
            ' formats of option 0 or 1 appear.
            Instruccion = "Select NumFormatoReporte, Descripcion From TFormatosReportes Where NumFormatoReporte > 0 and RepGas = 1 and TipoOpcion in (0,@RepSimplificados,@RepCompletos) Order by Descripcion"
            ' The label texts are passed as string parameters, with no conversion on this side.
            cm.Parameters.AddWithValue("@RepSimplificados", RepSimplificados.Text)
            cm.Parameters.AddWithValue("@RepCompletos", RepCompletos.Text)
            cm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cm.CommandText = Instruccion
            dr = cm.ExecuteReader
            ' Descripcion is shown to the user. NumFormatoReporte becomes the item value, which
            ' Change and BtnAceptar_Click send as the format number.
            TipoReporte.DataTextField = "Descripcion"
            TipoReporte.DataValueField = "NumFormatoReporte"
            ' Binds straight from the open reader, so DataBind must run before the connection is
            ' closed in Finally.
            TipoReporte.DataSource = dr
            TipoReporte.DataBind()
            ' Selects the first format, alphabetically by description, so Change has an item to
            ' work from.
            TipoReporte.SelectedIndex = 0
        Catch
            ' On failure the built SQL text is passed as the second argument of
            ' QuitarCambioDeLinea, and back=-2 is used.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Instruccion))
        Finally
            ' Closes the connection even when the Catch redirects.
            cn.Close()
            cn = Nothing
        End Try

        ' Runs only after the list is bound and the first item is selected, because Change reads
        ' TipoReporte.SelectedItem.
        Change()
    End Sub

    ''' <summary>
    ''' Rebuilds the condition controls each time the user picks another format. Controls from the
    ''' previous format are hidden first inside Change.
    ''' </summary>
    Private Sub TipoReporte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoReporte.SelectedIndexChanged
        Change()
    End Sub

    ''' <summary>
    ''' Hides all thirty condition controls, then looks up the selected format. It shows one control
    ''' per parameter, in one of two ways. For formats of type SQL it parses the parameter list out
    ''' of the stored procedure's text. For other formats it reads the condition columns from
    ''' TFormatosReportesColumnas. It also shows or hides the web-service and RPT indicators.
    ''' </summary>
    Protected Sub Change()
        ' Rebuilt below as a comma-separated list of parameter names, but only for SQL formats.
        ' Other formats leave it empty.
        Session("ParametrosSQL") = ""

        ' Every control starts hidden. Only those reached below become visible again, and
        ' BtnAceptar_Click reads a control only when it is visible.
        Condicion_reporte1.Visible = False
        Condicion_reporte2.Visible = False
        Condicion_reporte3.Visible = False
        Condicion_reporte4.Visible = False
        Condicion_reporte5.Visible = False
        Condicion_reporte6.Visible = False
        Condicion_reporte7.Visible = False
        Condicion_reporte8.Visible = False
        Condicion_reporte9.Visible = False
        Condicion_reporte10.Visible = False
        Condicion_reporte11.Visible = False
        Condicion_reporte12.Visible = False
        Condicion_reporte13.Visible = False
        Condicion_reporte14.Visible = False
        Condicion_reporte15.Visible = False
        Condicion_reporte16.Visible = False
        Condicion_reporte17.Visible = False
        Condicion_reporte18.Visible = False
        Condicion_reporte19.Visible = False
        Condicion_reporte20.Visible = False
        Condicion_reporte21.Visible = False
        Condicion_reporte22.Visible = False
        Condicion_reporte23.Visible = False
        Condicion_reporte24.Visible = False
        Condicion_reporte25.Visible = False
        Condicion_reporte26.Visible = False
        Condicion_reporte27.Visible = False
        Condicion_reporte28.Visible = False
        Condicion_reporte29.Visible = False
        Condicion_reporte30.Visible = False

        ' These dates are the default values passed to each control's Cargar or CargarSQL call.
        Dim FechaInicial As DateTime
        Dim FechaFinal As DateTime
        ' An absent or empty session value means "use the current time". A stored value must
        ' convert to a date, because it is assigned to a DateTime without a Try.
        If Session("FechaInicial") = "" Then
            FechaInicial = Now()
        Else
            ' BtnAceptar_Click stores FechaInicial from a date parameter's value, so a later
            ' Change starts from the last range the user submitted.
            FechaInicial = Session("FechaInicial")
        End If
        ' Same defaulting rule for the end date.
        If Session("FechaFinal") = "" Then
            FechaFinal = Now()
        Else
            ' Filled by BtnAceptar_Click from a parameter whose name contains both FECHA and
            ' FINAL.
            FechaFinal = Session("FechaFinal")
        End If

        'Carga Objeto Condicion de Reporte, con el numero de Columna definido en el objeto
        Dim cn As SqlClient.SqlConnection = Nothing 'Para la conexion a la base de datos
        ' One command object serves all the queries in this method. Its parameters are cleared
        ' before each reuse.
        Dim cm As New SqlClient.SqlCommand 'Para la creacion del comando
        Dim dr As SqlClient.SqlDataReader = Nothing 'Para el llenado con registros
        Dim Con As String = Application("Conexion")
        Dim Instruccion As String = ""
        ' Starts at 1 for the column path, whose Select counts from 1. The SQL path overwrites it
        ' with its own For loop, which counts from 0.
        Dim Iterator As Integer = 1
        ' Holds the stored procedure name, which is needed later for sp_helptext and for the error
        ' message.
        Dim Procedimiento As String = ""
        ' Accumulates the procedure text from the sp_helptext rows.
        Dim SQL As String = ""

        ' A failed connection redirects before any controls are prepared.
        Try
            cn = New SqlClient.SqlConnection(Con)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Cleared first so that a failed lookup leaves both fields empty. That in turn hides the
        ' RPT controls and skips the SQL branch below.
        TTipoReporte.Text = ""
        lblRPT.Text = ""
        Try
            ' Reads the format's type, procedure, RPT file and web-service settings. CentroUrlWS
            ' is built in SQL from the trimmed IPClientes of the centre whose NumCentro matches
            ' NumCentroWS, wrapped in a fixed service path. With no matching centre it is NULL.
            Instruccion = "Select TipoReporte, Procedimiento, RPT, NumCentroWS, UrlWS, CentroUrlWS = (Select 'http://'+LTrim(RTrim(IPClientes))+'/centro/WS/WS_ReportesPersonalizados.asmx' From TCentrosSelvoto Where NumCentro = TFormatosReportes.NumCentroWS) From TFormatosReportes Where NumFormatoReporte = @NumFormatoReporte"
            ' The format number comes from the selected list item. If nothing is selected,
            ' SelectedItem is Nothing and the Catch below handles the failure.
            cm.Parameters.AddWithValue("@NumFormatoReporte", TipoReporte.SelectedItem.Value.ToString)
            cm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            cm.CommandText = Instruccion
            dr = cm.ExecuteReader
            ' Read is not checked. When no format row exists, the first column access throws and
            ' the Catch hides the web-service icon.
            dr.Read()
            TTipoReporte.Text = Trim(dr("TipoReporte"))
            Procedimiento = dr("Procedimiento")
            ' The RPT name is trimmed. An empty name hides the RPT controls further down.
            lblRPT.Text = (Trim(dr("RPT")))
            ' A centre number takes priority over an explicit URL. Example: NumCentroWS 3 puts the
            ' centre-built URL in the tooltip even when UrlWS is also filled. NumCentroWS 0 with a
            ' non-blank UrlWS uses UrlWS instead.
            If dr("NumCentroWS") <> 0 Then
                imgWS.Visible = True
                imgWS.ToolTip = dr("CentroUrlWS")
            ElseIf dr("UrlWS").ToString.Trim <> "" Then
                imgWS.Visible = True
                imgWS.ToolTip = dr("UrlWS")
            Else
                ' Neither source of a web-service address applies, so the icon is hidden.
                imgWS.Visible = False
                imgWS.ToolTip = ""
            End If
            ' Closed here so the same connection can run the next command, since a SqlConnection
            ' allows only one open reader unless multiple active result sets are enabled.
            dr.Close()
        Catch
            'No hay un Web Service.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            ' Reached when the format row is missing, a value cannot be assigned, or SelectedItem
            ' is Nothing. Any open reader was closed just above, so the connection stays usable
            ' for the parameter query below.
            imgWS.Visible = False
            imgWS.ToolTip = ""
        End Try

        ' Without an RPT file there is nothing to send as a PDF, so the direct-PDF checkbox is
        ' hidden together with the RPT icon. BtnAceptar_Click still sends both values in the URL.
        If lblRPT.Text = "" Then
            imgRPT.Visible = False
            chkDirectoPDF.Visible = False
        Else
            imgRPT.Visible = True
            chkDirectoPDF.Visible = True
        End If
        ' Only formats whose type is exactly "SQL", after trimming, take their parameters from a
        ' stored procedure. Any other type uses the column table.
        If Trim(TTipoReporte.Text) = "SQL" Then
            Try
                ' sp_helptext returns the procedure's definition as rows in a column named Text.
                Instruccion = "Exec sp_helptext @Procedimiento"
                ' The command still carries @NumFormatoReporte from the previous query, so its
                ' parameters are cleared first.
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@Procedimiento", Procedimiento)
                cm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                cm.CommandText = Instruccion
                dr = cm.ExecuteReader

                While dr.Read()
                    ' Joins all rows into one string, removing every "@" and upper-casing.
                    ' Example: "CREATE PROCEDURE P (@FechaInicial datetime, @NumEs int)AS" becomes
                    ' "CREATE PROCEDURE P (FECHAINICIAL DATETIME, NUMES INT)AS".
                    SQL = SQL & dr("Text").ToString.Replace("@", "").ToUpper
                End While

                ' Takes the text between the first "(" and ")AS". Example: "(" at index 19 and
                ' ")AS" at index 59 give start 21 (1-based) and length 39, covering indexes 20 to
                ' 58. The text must contain ")AS" with no space before AS. Without it the length
                ' is negative, Mid$ throws, and the Catch redirects.
                Dim Cadena As String = Mid$(SQL, 2 + SQL.IndexOf("("), SQL.IndexOf(")AS") - SQL.IndexOf("(") - 1)
                Dim Parametro As Array
                Dim Resultado As Array
                ' Each comma-separated entry is expected to read "NAME TYPE". Its position in the
                ' list decides which control receives it.
                Parametro = Cadena.Split(",")
                For Iterator = 0 To UBound(Parametro, 1)
                    ' Line breaks are trimmed and removed before splitting on a single space.
                    ' Example: " FECHAINICIAL DATETIME" gives ("FECHAINICIAL", "DATETIME").
                    ' Element 0 is the name and element 1 is the type.
                    Resultado = Split(Parametro(Iterator).ToString.Trim.Replace(vbLf, "").Replace(vbCr, ""), " ")

                    ' Adds a comma only between names, so the session value reads
                    ' "FECHAINICIAL,NUMES" with no leading or trailing comma.
                    If Session("ParametrosSQL") <> "" Then Session("ParametrosSQL") += ","
                    Session("ParametrosSQL") += Resultado(0)
                    ' This Try guards only the length-stripping step below. Its failure is
                    ' ignored, and the type is kept as it is.
                    Try
                        ' Strips a size suffix: "VARCHAR(50)" becomes "VARCHAR". A type with no
                        ' "(" makes IndexOf return -1, Mid$ throws, and the empty Catch leaves the
                        ' type unchanged, as with "INT".
                        Resultado(1) = Mid$(Resultado(1).ToString, 1, Resultado(1).ToString.IndexOf("("))
                    Catch
                    End Try

                    ' Entry 0 goes to control 1, and so on through entry 29 to control 30. A
                    ' thirty-first parameter matches no case: it is still added to ParametrosSQL,
                    ' but gets no visible control.
                    Select Case Iterator
                        Case 0
                            ' The parsed name becomes the control's column, and the upper-cased
                            ' type becomes its data type. CargarSQL receives the date defaults
                            ' worked out above and an empty string. The control is made visible
                            ' only after loading, so BtnAceptar_Click will read it.
                            Condicion_reporte1.Columna = Resultado(0)
                            Condicion_reporte1.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte1.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte1.Visible = True
                        Case 1
                            ' The same four steps for entry 1. Each case below differs only in
                            ' which control it fills.
                            Condicion_reporte2.Columna = Resultado(0)
                            Condicion_reporte2.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte2.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte2.Visible = True
                        Case 2
                            Condicion_reporte3.Columna = Resultado(0)
                            Condicion_reporte3.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte3.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte3.Visible = True
                        Case 3
                            Condicion_reporte4.Columna = Resultado(0)
                            Condicion_reporte4.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte4.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte4.Visible = True
                        Case 4
                            Condicion_reporte5.Columna = Resultado(0)
                            Condicion_reporte5.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte5.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte5.Visible = True
                        Case 5
                            Condicion_reporte6.Columna = Resultado(0)
                            Condicion_reporte6.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte6.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte6.Visible = True
                        Case 6
                            Condicion_reporte7.Columna = Resultado(0)
                            Condicion_reporte7.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte7.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte7.Visible = True
                        Case 7
                            Condicion_reporte8.Columna = Resultado(0)
                            Condicion_reporte8.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte8.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte8.Visible = True
                        Case 8
                            Condicion_reporte9.Columna = Resultado(0)
                            Condicion_reporte9.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte9.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte9.Visible = True
                        Case 9
                            Condicion_reporte10.Columna = Resultado(0)
                            Condicion_reporte10.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte10.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte10.Visible = True
                        Case 10
                            Condicion_reporte11.Columna = Resultado(0)
                            Condicion_reporte11.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte11.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte11.Visible = True
                        Case 11
                            Condicion_reporte12.Columna = Resultado(0)
                            Condicion_reporte12.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte12.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte12.Visible = True
                        Case 12
                            Condicion_reporte13.Columna = Resultado(0)
                            Condicion_reporte13.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte13.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte13.Visible = True
                        Case 13
                            Condicion_reporte14.Columna = Resultado(0)
                            Condicion_reporte14.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte14.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte14.Visible = True
                        Case 14
                            Condicion_reporte15.Columna = Resultado(0)
                            Condicion_reporte15.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte15.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte15.Visible = True
                        Case 15
                            Condicion_reporte16.Columna = Resultado(0)
                            Condicion_reporte16.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte16.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte16.Visible = True
                        Case 16
                            Condicion_reporte17.Columna = Resultado(0)
                            Condicion_reporte17.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte17.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte17.Visible = True
                        Case 17
                            Condicion_reporte18.Columna = Resultado(0)
                            Condicion_reporte18.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte18.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte18.Visible = True
                        Case 18
                            Condicion_reporte19.Columna = Resultado(0)
                            Condicion_reporte19.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte19.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte19.Visible = True
                        Case 19
                            Condicion_reporte20.Columna = Resultado(0)
                            Condicion_reporte20.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte20.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte20.Visible = True
                        Case 20
                            Condicion_reporte21.Columna = Resultado(0)
                            Condicion_reporte21.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte21.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte21.Visible = True
                        Case 21
                            Condicion_reporte22.Columna = Resultado(0)
                            Condicion_reporte22.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte22.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte22.Visible = True
                        Case 22
                            Condicion_reporte23.Columna = Resultado(0)
                            Condicion_reporte23.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte23.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte23.Visible = True
                        Case 23
                            Condicion_reporte24.Columna = Resultado(0)
                            Condicion_reporte24.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte24.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte24.Visible = True
                        Case 24
                            Condicion_reporte25.Columna = Resultado(0)
                            Condicion_reporte25.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte25.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte25.Visible = True
                        Case 25
                            Condicion_reporte26.Columna = Resultado(0)
                            Condicion_reporte26.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte26.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte26.Visible = True
                        Case 26
                            Condicion_reporte27.Columna = Resultado(0)
                            Condicion_reporte27.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte27.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte27.Visible = True
                        Case 27
                            Condicion_reporte28.Columna = Resultado(0)
                            Condicion_reporte28.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte28.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte28.Visible = True
                        Case 28
                            Condicion_reporte29.Columna = Resultado(0)
                            Condicion_reporte29.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte29.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte29.Visible = True
                        Case 29
                            Condicion_reporte30.Columna = Resultado(0)
                            Condicion_reporte30.TipoDato = Resultado(1).ToString.ToUpper
                            Condicion_reporte30.CargarSQL(FechaInicial, FechaFinal, "")
                            Condicion_reporte30.Visible = True
                    End Select
                    ' Cleared so the next entry is split into a fresh array.
                    Resultado = Nothing
                Next
            Catch
                ' Any failure in reading or parsing the procedure closes the connection and
                ' redirects. The message names the procedure and says its format is not the
                ' expected one. Controls filled before the failure are discarded with the
                ' redirect.
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Verifique el Procedimiento Almacenado: " + Procedimiento + ", ya que no tiene el formato correcto&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Instruccion))
            End Try
        Else
            Try
                ' Only columns marked as conditions (Condicion = 1) that are not fixed
                ' (CondicionFija = 0) get a control. The query has no ORDER BY, so the order of
                ' the controls follows the order in which the rows come back.
                Instruccion = "Select NumColumnaReporte, Columna, TipoDato, TipoCondicion From TFormatosReportesColumnas Where NumFormatoReporte = @NumFormatoReporte and Condicion = 1 and CondicionFija = 0 "
                ' Clears @NumFormatoReporte from the first query before it is added again.
                cm.Parameters.Clear()
                ' Uses the same format number as the lookup at the top of this method.
                cm.Parameters.AddWithValue("@NumFormatoReporte", TipoReporte.SelectedItem.Value.ToString)
                cm.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                cm.CommandText = Instruccion
                dr = cm.ExecuteReader
                ' Each row fills the next control, counting from 1 up to 30. A thirty-first row
                ' matches no case and is skipped, but the loop still reads it.
                While dr.Read
                    Select Case Iterator
                        Case 1
                            ' Unlike the SQL path, the control also receives the column number and
                            ' condition type from the table. It is loaded with Cargar rather than
                            ' CargarSQL.
                            Condicion_reporte1.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte1.Columna = dr("Columna")
                            Condicion_reporte1.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte1.TipoDato = dr("TipoDato")
                            Condicion_reporte1.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte1.Visible = True

                        Case 2
                            Condicion_reporte2.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte2.Columna = dr("Columna")
                            Condicion_reporte2.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte2.TipoDato = dr("TipoDato")
                            Condicion_reporte2.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte2.Visible = True

                        Case 3
                            Condicion_reporte3.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte3.Columna = dr("Columna")
                            Condicion_reporte3.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte3.TipoDato = dr("TipoDato")
                            Condicion_reporte3.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte3.Visible = True

                        Case 4
                            Condicion_reporte4.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte4.Columna = dr("Columna")
                            Condicion_reporte4.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte4.TipoDato = dr("TipoDato")
                            Condicion_reporte4.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte4.Visible = True

                        Case 5
                            Condicion_reporte5.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte5.Columna = dr("Columna")
                            Condicion_reporte5.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte5.TipoDato = dr("TipoDato")
                            Condicion_reporte5.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte5.Visible = True

                        Case 6
                            Condicion_reporte6.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte6.Columna = dr("Columna")
                            Condicion_reporte6.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte6.TipoDato = dr("TipoDato")
                            Condicion_reporte6.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte6.Visible = True

                        Case 7
                            Condicion_reporte7.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte7.Columna = dr("Columna")
                            Condicion_reporte7.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte7.TipoDato = dr("TipoDato")
                            Condicion_reporte7.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte7.Visible = True

                        Case 8
                            Condicion_reporte8.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte8.Columna = dr("Columna")
                            Condicion_reporte8.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte8.TipoDato = dr("TipoDato")
                            Condicion_reporte8.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte8.Visible = True

                        Case 9
                            Condicion_reporte9.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte9.Columna = dr("Columna")
                            Condicion_reporte9.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte9.TipoDato = dr("TipoDato")
                            Condicion_reporte9.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte9.Visible = True

                        Case 10
                            Condicion_reporte10.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte10.Columna = dr("Columna")
                            Condicion_reporte10.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte10.TipoDato = dr("TipoDato")
                            Condicion_reporte10.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte10.Visible = True

                        Case 11
                            Condicion_reporte11.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte11.Columna = dr("Columna")
                            Condicion_reporte11.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte11.TipoDato = dr("TipoDato")
                            Condicion_reporte11.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte11.Visible = True

                        Case 12
                            Condicion_reporte12.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte12.Columna = dr("Columna")
                            Condicion_reporte12.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte12.TipoDato = dr("TipoDato")
                            Condicion_reporte12.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte12.Visible = True

                        Case 13
                            Condicion_reporte13.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte13.Columna = dr("Columna")
                            Condicion_reporte13.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte13.TipoDato = dr("TipoDato")
                            Condicion_reporte13.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte13.Visible = True

                        Case 14
                            Condicion_reporte14.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte14.Columna = dr("Columna")
                            Condicion_reporte14.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte14.TipoDato = dr("TipoDato")
                            Condicion_reporte14.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte14.Visible = True

                        Case 15
                            Condicion_reporte15.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte15.Columna = dr("Columna")
                            Condicion_reporte15.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte15.TipoDato = dr("TipoDato")
                            Condicion_reporte15.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte15.Visible = True

                        Case 16
                            Condicion_reporte16.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte16.Columna = dr("Columna")
                            Condicion_reporte16.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte16.TipoDato = dr("TipoDato")
                            Condicion_reporte16.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte16.Visible = True

                        Case 17
                            Condicion_reporte17.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte17.Columna = dr("Columna")
                            Condicion_reporte17.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte17.TipoDato = dr("TipoDato")
                            Condicion_reporte17.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte17.Visible = True

                        Case 18
                            Condicion_reporte18.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte18.Columna = dr("Columna")
                            Condicion_reporte18.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte18.TipoDato = dr("TipoDato")
                            Condicion_reporte18.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte18.Visible = True

                        Case 19
                            Condicion_reporte19.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte19.Columna = dr("Columna")
                            Condicion_reporte19.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte19.TipoDato = dr("TipoDato")
                            Condicion_reporte19.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte19.Visible = True

                        Case 20
                            Condicion_reporte20.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte20.Columna = dr("Columna")
                            Condicion_reporte20.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte20.TipoDato = dr("TipoDato")
                            Condicion_reporte20.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte20.Visible = True

                        Case 21
                            Condicion_reporte21.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte21.Columna = dr("Columna")
                            Condicion_reporte21.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte21.TipoDato = dr("TipoDato")
                            Condicion_reporte21.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte21.Visible = True

                        Case 22
                            Condicion_reporte22.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte22.Columna = dr("Columna")
                            Condicion_reporte22.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte22.TipoDato = dr("TipoDato")
                            Condicion_reporte22.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte22.Visible = True

                        Case 23
                            Condicion_reporte23.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte23.Columna = dr("Columna")
                            Condicion_reporte23.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte23.TipoDato = dr("TipoDato")
                            Condicion_reporte23.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte23.Visible = True

                        Case 24
                            Condicion_reporte24.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte24.Columna = dr("Columna")
                            Condicion_reporte24.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte24.TipoDato = dr("TipoDato")
                            Condicion_reporte24.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte24.Visible = True

                        Case 25
                            Condicion_reporte25.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte25.Columna = dr("Columna")
                            Condicion_reporte25.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte25.TipoDato = dr("TipoDato")
                            Condicion_reporte25.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte25.Visible = True

                        Case 26
                            Condicion_reporte26.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte26.Columna = dr("Columna")
                            Condicion_reporte26.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte26.TipoDato = dr("TipoDato")
                            Condicion_reporte26.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte26.Visible = True

                        Case 27
                            Condicion_reporte27.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte27.Columna = dr("Columna")
                            Condicion_reporte27.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte27.TipoDato = dr("TipoDato")
                            Condicion_reporte27.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte27.Visible = True

                        Case 28
                            Condicion_reporte28.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte28.Columna = dr("Columna")
                            Condicion_reporte28.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte28.TipoDato = dr("TipoDato")
                            Condicion_reporte28.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte28.Visible = True

                        Case 29
                            Condicion_reporte29.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte29.Columna = dr("Columna")
                            Condicion_reporte29.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte29.TipoDato = dr("TipoDato")
                            Condicion_reporte29.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte29.Visible = True

                        Case 30
                            Condicion_reporte30.NumColumnaReporte = dr("NumColumnaReporte")
                            Condicion_reporte30.Columna = dr("Columna")
                            Condicion_reporte30.TipoCondicion = dr("TipoCondicion")
                            Condicion_reporte30.TipoDato = dr("TipoDato")
                            Condicion_reporte30.Cargar(FechaInicial, FechaFinal, "")
                            Condicion_reporte30.Visible = True

                    End Select
                    ' Advances after every row, so the rows map to controls 1, 2, 3 and so on in
                    ' reader order.
                    Iterator += 1
                End While
            Catch
            End Try
        End If
        ' Errors in the column path are swallowed, so controls filled before a failure stay
        ' visible and the page continues. Closing here is reached by every path that does not
        ' redirect.
        cn.Close()
        cn = Nothing

    End Sub

    ''' <summary>
    ''' Works in one of two ways, depending on the format type stored by Change. For SQL formats it
    ''' turns every visible control into a name=value pair for the query string and remembers date
    ''' values in session. For other formats it calls Actualizar on each visible control. Either
    ''' way, it then writes a script that opens the report page.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Iterator As Integer
        Dim ParametrosTemp As String = ""
        ' TTipoReporte was stored trimmed by Change, so a plain comparison with "SQL" matches the
        ' same formats that took the SQL path there.
        If TTipoReporte.Text = "SQL" Then
            ' Controls are visited in number order, so the pairs come out in the same order as the
            ' procedure's parameters.
            For Iterator = 1 To 30
                Select Case Iterator
                    Case 1
                        If Condicion_reporte1.Visible Then
                            ' The "&" separator is added only between pairs, so ParametrosTemp
                            ' never starts with one.
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ' Only the value is URL-encoded. The name is used as returned by
                            ' DameNombreColumna. Example: column NUMES with value "12 A" gives
                            ' "NUMES=12+A".
                            ParametrosTemp += Condicion_reporte1.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte1.DameValorParametro)
                            ' Both tests are evaluated. A name containing FECHA and INICIAL, such
                            ' as FECHAINICIAL, sets the remembered start date. A name containing
                            ' FECHA and FINAL sets the end date. These become the defaults the
                            ' next time Change runs.
                            If InStr(Condicion_reporte1.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte1.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte1.DameValorParametro
                            ElseIf InStr(Condicion_reporte1.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte1.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte1.DameValorParametro
                            End If
                        End If
                    ' Control 2 and each later case repeat the same pair building and date capture
                    ' for their own control.
                    Case 2
                        If Condicion_reporte2.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte2.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte2.DameValorParametro)
                            If InStr(Condicion_reporte2.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte2.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte2.DameValorParametro
                            ElseIf InStr(Condicion_reporte2.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte2.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte2.DameValorParametro
                            End If
                        End If
                    Case 3
                        If Condicion_reporte3.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte3.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte3.DameValorParametro)
                            If InStr(Condicion_reporte3.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte3.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte3.DameValorParametro
                            ElseIf InStr(Condicion_reporte3.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte3.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte3.DameValorParametro
                            End If
                        End If
                    Case 4
                        If Condicion_reporte4.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte4.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte4.DameValorParametro)
                            If InStr(Condicion_reporte4.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte4.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte4.DameValorParametro
                            ElseIf InStr(Condicion_reporte4.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte4.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte4.DameValorParametro
                            End If
                        End If
                    Case 5
                        If Condicion_reporte5.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte5.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte5.DameValorParametro)
                            If InStr(Condicion_reporte5.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte5.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte5.DameValorParametro
                            ElseIf InStr(Condicion_reporte5.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte5.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte5.DameValorParametro
                            End If
                        End If
                    Case 6
                        If Condicion_reporte6.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte6.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte6.DameValorParametro)
                            If InStr(Condicion_reporte6.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte6.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte6.DameValorParametro
                            ElseIf InStr(Condicion_reporte6.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte6.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte6.DameValorParametro
                            End If
                        End If
                    Case 7
                        If Condicion_reporte7.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte7.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte7.DameValorParametro)
                            If InStr(Condicion_reporte7.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte7.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte7.DameValorParametro
                            ElseIf InStr(Condicion_reporte7.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte7.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte7.DameValorParametro
                            End If
                        End If
                    Case 8
                        If Condicion_reporte8.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte8.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte8.DameValorParametro)
                            If InStr(Condicion_reporte8.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte8.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte8.DameValorParametro
                            ElseIf InStr(Condicion_reporte8.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte8.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte8.DameValorParametro
                            End If
                        End If
                    Case 9
                        If Condicion_reporte9.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte9.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte9.DameValorParametro)
                            If InStr(Condicion_reporte9.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte9.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte9.DameValorParametro
                            ElseIf InStr(Condicion_reporte9.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte9.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte9.DameValorParametro
                            End If
                        End If
                    Case 10
                        If Condicion_reporte10.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte10.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte10.DameValorParametro)
                            If InStr(Condicion_reporte10.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte10.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte10.DameValorParametro
                            ElseIf InStr(Condicion_reporte10.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte10.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte10.DameValorParametro
                            End If
                        End If
                    Case 11
                        If Condicion_reporte11.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte11.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte11.DameValorParametro)
                            If InStr(Condicion_reporte11.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte11.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte11.DameValorParametro
                            ElseIf InStr(Condicion_reporte11.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte11.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte11.DameValorParametro
                            End If
                        End If
                    Case 12
                        If Condicion_reporte12.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte12.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte12.DameValorParametro)
                            If InStr(Condicion_reporte12.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte12.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte12.DameValorParametro
                            ElseIf InStr(Condicion_reporte12.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte12.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte12.DameValorParametro
                            End If
                        End If
                    Case 13
                        If Condicion_reporte13.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte13.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte13.DameValorParametro)
                            If InStr(Condicion_reporte13.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte13.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte13.DameValorParametro
                            ElseIf InStr(Condicion_reporte13.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte13.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte13.DameValorParametro
                            End If
                        End If
                    Case 14
                        If Condicion_reporte14.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte14.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte14.DameValorParametro)
                            If InStr(Condicion_reporte14.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte14.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte14.DameValorParametro
                            ElseIf InStr(Condicion_reporte14.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte14.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte14.DameValorParametro
                            End If
                        End If
                    Case 15
                        If Condicion_reporte15.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte15.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte15.DameValorParametro)
                            If InStr(Condicion_reporte15.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte15.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte15.DameValorParametro
                            ElseIf InStr(Condicion_reporte15.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte15.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte15.DameValorParametro
                            End If
                        End If
                    Case 16
                        If Condicion_reporte16.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte16.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte16.DameValorParametro)
                            If InStr(Condicion_reporte16.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte16.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte16.DameValorParametro
                            ElseIf InStr(Condicion_reporte16.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte16.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte16.DameValorParametro
                            End If
                        End If
                    Case 17
                        If Condicion_reporte17.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte17.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte17.DameValorParametro)
                            If InStr(Condicion_reporte17.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte17.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte17.DameValorParametro
                            ElseIf InStr(Condicion_reporte17.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte17.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte17.DameValorParametro
                            End If
                        End If
                    Case 18
                        If Condicion_reporte18.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte18.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte18.DameValorParametro)
                            If InStr(Condicion_reporte18.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte18.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte18.DameValorParametro
                            ElseIf InStr(Condicion_reporte18.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte18.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte18.DameValorParametro
                            End If
                        End If
                    Case 19
                        If Condicion_reporte19.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte19.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte19.DameValorParametro)
                            If InStr(Condicion_reporte19.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte19.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte19.DameValorParametro
                            ElseIf InStr(Condicion_reporte19.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte19.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte19.DameValorParametro
                            End If
                        End If
                    Case 20
                        If Condicion_reporte20.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte20.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte20.DameValorParametro)
                            If InStr(Condicion_reporte20.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte20.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte20.DameValorParametro
                            ElseIf InStr(Condicion_reporte20.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte20.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte20.DameValorParametro
                            End If
                        End If
                    Case 21
                        If Condicion_reporte21.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte21.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte21.DameValorParametro)
                            If InStr(Condicion_reporte21.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte21.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte21.DameValorParametro
                            ElseIf InStr(Condicion_reporte21.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte21.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte21.DameValorParametro
                            End If
                        End If
                    Case 22
                        If Condicion_reporte22.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte22.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte22.DameValorParametro)
                            If InStr(Condicion_reporte22.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte22.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte22.DameValorParametro
                            ElseIf InStr(Condicion_reporte22.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte22.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte22.DameValorParametro
                            End If
                        End If
                    Case 23
                        If Condicion_reporte23.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte23.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte23.DameValorParametro)
                            If InStr(Condicion_reporte23.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte23.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte23.DameValorParametro
                            ElseIf InStr(Condicion_reporte23.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte23.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte23.DameValorParametro
                            End If
                        End If
                    Case 24
                        If Condicion_reporte24.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte24.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte24.DameValorParametro)
                            If InStr(Condicion_reporte24.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte24.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte24.DameValorParametro
                            ElseIf InStr(Condicion_reporte24.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte24.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte24.DameValorParametro
                            End If
                        End If
                    Case 25
                        If Condicion_reporte25.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte25.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte25.DameValorParametro)
                            If InStr(Condicion_reporte25.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte25.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte25.DameValorParametro
                            ElseIf InStr(Condicion_reporte25.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte25.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte25.DameValorParametro
                            End If
                        End If
                    Case 26
                        If Condicion_reporte26.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte26.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte26.DameValorParametro)
                            If InStr(Condicion_reporte26.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte26.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte26.DameValorParametro
                            ElseIf InStr(Condicion_reporte26.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte26.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte26.DameValorParametro
                            End If
                        End If
                    Case 27
                        If Condicion_reporte27.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte27.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte27.DameValorParametro)
                            If InStr(Condicion_reporte27.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte27.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte27.DameValorParametro
                            ElseIf InStr(Condicion_reporte27.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte27.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte27.DameValorParametro
                            End If
                        End If
                    Case 28
                        If Condicion_reporte28.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte28.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte28.DameValorParametro)
                            If InStr(Condicion_reporte28.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte28.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte28.DameValorParametro
                            ElseIf InStr(Condicion_reporte28.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte28.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte28.DameValorParametro
                            End If
                        End If
                    Case 29
                        If Condicion_reporte29.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte29.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte29.DameValorParametro)
                            If InStr(Condicion_reporte29.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte29.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte29.DameValorParametro
                            ElseIf InStr(Condicion_reporte29.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte29.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte29.DameValorParametro
                            End If
                        End If
                    ' Control 30 is the last slot. A parameter past the thirtieth never received a
                    ' control in Change, so it is not sent.
                    Case 30
                        If Condicion_reporte30.Visible Then
                            If ParametrosTemp <> "" Then ParametrosTemp += "&"
                            ParametrosTemp += Condicion_reporte30.DameNombreColumna + "=" + System.Web.HttpUtility.UrlEncode(Condicion_reporte30.DameValorParametro)
                            If InStr(Condicion_reporte30.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte30.DameNombreColumna.ToUpper, "INICIAL") > 0 Then
                                Session("FechaInicial") = Condicion_reporte30.DameValorParametro
                            ElseIf InStr(Condicion_reporte30.DameNombreColumna.ToUpper, "FECHA") > 0 And InStr(Condicion_reporte30.DameNombreColumna.ToUpper, "FINAL") > 0 Then
                                Session("FechaFinal") = Condicion_reporte30.DameValorParametro
                            End If
                        End If
                End Select
            Next
        Else
            ' For non-SQL formats no query-string pairs are built. Each visible control's
            ' Actualizar call runs instead, and ParametrosTemp stays empty.
            For Iterator = 1 To 30
                Select Case Iterator
                    Case 1
                        If Condicion_reporte1.Visible Then
                            ' The same check, calling Actualizar only on a visible control,
                            ' repeats for every slot up to 30.
                            Condicion_reporte1.Actualizar()
                        End If
                    Case 2
                        If Condicion_reporte2.Visible Then
                            Condicion_reporte2.Actualizar()
                        End If
                    Case 3
                        If Condicion_reporte3.Visible Then
                            Condicion_reporte3.Actualizar()
                        End If
                    Case 4
                        If Condicion_reporte4.Visible Then
                            Condicion_reporte4.Actualizar()
                        End If
                    Case 5
                        If Condicion_reporte5.Visible Then
                            Condicion_reporte5.Actualizar()
                        End If
                    Case 6
                        If Condicion_reporte6.Visible Then
                            Condicion_reporte6.Actualizar()
                        End If
                    Case 7
                        If Condicion_reporte7.Visible Then
                            Condicion_reporte7.Actualizar()
                        End If
                    Case 8
                        If Condicion_reporte8.Visible Then
                            Condicion_reporte8.Actualizar()
                        End If
                    Case 9
                        If Condicion_reporte9.Visible Then
                            Condicion_reporte9.Actualizar()
                        End If
                    Case 10
                        If Condicion_reporte10.Visible Then
                            Condicion_reporte10.Actualizar()
                        End If
                    Case 11
                        If Condicion_reporte11.Visible Then
                            Condicion_reporte11.Actualizar()
                        End If
                    Case 12
                        If Condicion_reporte12.Visible Then
                            Condicion_reporte12.Actualizar()
                        End If
                    Case 13
                        If Condicion_reporte13.Visible Then
                            Condicion_reporte13.Actualizar()
                        End If
                    Case 14
                        If Condicion_reporte14.Visible Then
                            Condicion_reporte14.Actualizar()
                        End If
                    Case 15
                        If Condicion_reporte15.Visible Then
                            Condicion_reporte15.Actualizar()
                        End If
                    Case 16
                        If Condicion_reporte16.Visible Then
                            Condicion_reporte16.Actualizar()
                        End If
                    Case 17
                        If Condicion_reporte17.Visible Then
                            Condicion_reporte17.Actualizar()
                        End If
                    Case 18
                        If Condicion_reporte18.Visible Then
                            Condicion_reporte18.Actualizar()
                        End If
                    Case 19
                        If Condicion_reporte19.Visible Then
                            Condicion_reporte19.Actualizar()
                        End If
                    Case 20
                        If Condicion_reporte20.Visible Then
                            Condicion_reporte20.Actualizar()
                        End If
                    Case 21
                        If Condicion_reporte21.Visible Then
                            Condicion_reporte21.Actualizar()
                        End If
                    Case 22
                        If Condicion_reporte22.Visible Then
                            Condicion_reporte22.Actualizar()
                        End If
                    Case 23
                        If Condicion_reporte23.Visible Then
                            Condicion_reporte23.Actualizar()
                        End If
                    Case 24
                        If Condicion_reporte24.Visible Then
                            Condicion_reporte24.Actualizar()
                        End If
                    Case 25
                        If Condicion_reporte25.Visible Then
                            Condicion_reporte25.Actualizar()
                        End If
                    Case 26
                        If Condicion_reporte26.Visible Then
                            Condicion_reporte26.Actualizar()
                        End If
                    Case 27
                        If Condicion_reporte27.Visible Then
                            Condicion_reporte27.Actualizar()
                        End If
                    Case 28
                        If Condicion_reporte28.Visible Then
                            Condicion_reporte28.Actualizar()
                        End If
                    Case 29
                        If Condicion_reporte29.Visible Then
                            Condicion_reporte29.Actualizar()
                        End If
                    Case 30
                        If Condicion_reporte30.Visible Then
                            Condicion_reporte30.Actualizar()
                        End If
                End Select
            Next
        End If

        ' msgGas is inserted into the target page name. Left empty, as it is here, the target is
        ' reporte_personalizado.aspx.
        Dim msgGas As String = ""
        If TipoReporte.SelectedItem.Text.Trim.ToUpper = "BITACORA SELVOTO" Then
        End If

        'Directos a PDF si se marco
        Dim DirectoPDF As String
        ' Sent as "1" or "0" in the URL. The checkbox is hidden when the format has no RPT file,
        ' but its Checked value is still read.
        If Me.chkDirectoPDF.Checked Then
            DirectoPDF = "1"
        Else
            DirectoPDF = "0"
        End If

        ' Example: NumEs 5, box unchecked, RPT "R.rpt", format 12 and parameters "NUMES=5" give
        ' "/privivan/reportes/reportespersonalizados/reporte_personalizado.aspx?NumEs=5&DirectoPDF=0&RPT=R.rpt&TipoReporte=12&NUMES=5".
        ' For non-SQL formats the URL ends with a bare "&".
        Dim URL As String = "/privivan/reportes/reportespersonalizados/reporte_personalizado" + msgGas + ".aspx?NumEs=" + CNumEs.Text + "&DirectoPDF=" + DirectoPDF + "&RPT=" + Me.lblRPT.Text + "&TipoReporte=" + TipoReporte.SelectedItem.Value.ToString + "&" + ParametrosTemp
        ' Window features for the new window: scrollbars, a fixed size and a top-left position.
        Dim param As String = "scrollbars=YES,width=1023,height=690,left=0,top=0"
        ' The script is written straight into the response, so the report opens as the postback's
        ' page loads. JavaScriptStringEncode escapes the URL for the single-quoted script literal.
        ' Using the fixed window name ReportePersonalizado makes later reports reuse the same
        ' window.
        Response.Write("<script>window.open('" + System.Web.HttpUtility.JavaScriptStringEncode(URL) + "','ReportePersonalizado','" + param + "');</script>")
    End Sub

    ''' <summary>
    ''' Saves in RegresarBD the URL of this page, then goes to the database selection page. The
    ''' NumEs is carried both ways when present, so the station context survives the round trip.
    ''' </summary>
    Private Sub LBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBD.Click
        ' Uses the same test as Page_Load, so the return URL leads back into the same branch.
        If Request("NumEs") > 0 Then
            'Se regresa a la Bd de la estacion
            Session("RegresarBD") = "/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx?NumEs=" + Request("NumEs").ToString
            Response.Redirect("/privivan/BD.aspx?NumEs=" + Request("NumEs").ToString)
        Else
            'Se regresa a la Bd al punto de venta
            Session("RegresarBD") = "/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx"
            ' With no NumEs, both the return URL and the target omit it.
            Response.Redirect("/privivan/BD.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Moves to the station reports page for the same NumEs. NumEs must be in the request, as it is
    ''' on the remote-menu path of Page_Load.
    ''' </summary>
    Private Sub BtnReportesGasolinera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReportesGasolinera.Click
        Response.Redirect("/privivan/reportes/repgasolinera/reportes_gasolinera.aspx?NumEs=" + Request("NumEs").ToString)
    End Sub

    ''' <summary>
    ''' Goes to the general companies reports page for the same NumEs, with the same need for NumEs
    ''' in the request.
    ''' </summary>
    Private Sub BtnReportesCreditoDebito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReportesCreditoDebito.Click
        Response.Redirect("/privivan/reportes/repgasolinera/reportes_general_empresas.aspx?NumEs=" + Request("NumEs").ToString)
    End Sub

    ''' <summary>
    ''' Reloads this page with the current NumEs. The new GET request counts as a first load, so the
    ''' header, the list and the controls are all rebuilt.
    ''' </summary>
    Private Sub BtnReportesPersonalizados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReportesPersonalizados.Click
        Response.Redirect("/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx?NumEs=" + Request("NumEs").ToString)
    End Sub
End Class
