' This page lets a signed-in user choose a special report, set its date range and filters, and
' open the report page in a new browser window with those choices in the query string. Page_Load
' checks identity and privilege 63 on every request. On the first request only, it drops the
' temporary report tables and fills the station details, centre list, loading-position lists and
' default dates. The selected date range is written back to the session on every request. Changing
' the report type shows that report's panels, the print option decides whether policy fields are
' sent, and BtnAceptar builds the URL and sends a script that opens it.
Imports System.data
Imports crystaldecisions.web
Imports crystaldecisions.reportsource
Imports crystaldecisions.crystalreports.engine
Imports System.Data.SqlClient
Imports clases
Imports clases.ClassSelvoto


Partial Class reportes_especiales
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Runs on every request, first and postback alike. The identity and permission checks come
    ''' first, so each redirect below sends the user away before any data is loaded.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'Verificación de identidad
        Try
            ' The LID string is built from the client's IP address. If this call or the next one
            ' fails, the user goes to the error page with code 1100 and the error text with its
            ' line breaks removed.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Receives the value already in the session and the value posted back as idenvalidar2.
            ' The result is stored in the session and in the hidden field, so the next postback
            ' carries it back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Identificador unico de usuario virtual (conexion).
        Try
            ' The session id is kept as "adaptador". The station query below uses it as
            ' @Identificador, and the error page gets it as ref.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' Asks for privilege 63. A result of 0, -1 or 2 redirects with messages passed through the
        ' session, and 1 shows the user's nickname. Any other value matches no case, and the page
        ' keeps loading.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes Especiales"
                Session("mensaje3") = "Opcion: Reportes Texto"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Identificador es correcto y tiene privilegios
                'Mensaje de Bienvenida
                LUsuario.Text = mClassSelvoto.SobreNombre
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Receives the station's cut-off time. When no range is saved in the session, it becomes
        ' the default hour for both ends of the range.
        Dim Hora As Date

        ' Data lists and defaults are loaded only on the first request, so postbacks keep what the
        ' user selected.
        If Not Page.IsPostBack Then

            ' Leftover temporary report tables are dropped before anything else is loaded.
            BorrarTemporales()

            Dim mCmd As SqlCommand
            Dim mConn As SqlConnection = Nothing
            mCmd = New SqlCommand
            Dim mDr As SqlDataReader = Nothing
            Dim mSqlStr As String = ""
            Dim mCnnString As String = Application("Conexion")


            'Abre Coneccion
            Try
                mConn = New SqlConnection(mCnnString)
                'abre conexión
                mConn.Open()
                mCmd.Connection = mConn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
            End Try




            'Carga Detalles de la Estacion

            Try
                ' The subquery finds the station number from the work-station row whose
                ' Identificador matches this session. Only the first row returned is read.
                mSqlStr = "Select NumEs, RazonSocial, Siglas, RFC, OpcionesEstacion, HoraCorteGasolinera From TEstaciones Where NumEs = " & _
                    "(Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                mCmd.CommandTimeout = TimeOutCommand
                mCmd.CommandText = mSqlStr
                mCmd.Parameters.Clear()
                mCmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                mDr = mCmd.ExecuteReader()

                ' If no row matches, Read returns False and the field reads that follow throw. The
                ' Catch then sends the user to the error page with code 19.
                mDr.Read()
                CNumEs.Text = mDr.Item("NumEs")
                LRazonSocialEs.Text = mDr.Item("RazonSocial")
                LSiglasEs.Text = mDr.Item("Siglas")
                LRFCEs.Text = mDr.Item("RFC")
                Hora = mDr.Item("HoraCorteGasolinera")
                COpcionesEstacion.Text = Trim(mDr.Item("OpcionesEstacion"))

            Catch
                If mDr IsNot Nothing Then mDr.Close()
                mConn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                ' The reader must be closed before the same command and connection can run the
                ' next query.
                If mDr IsNot Nothing Then mDr.Close()
            End Try

            'Carga Lista de Centros de Selvoto

            Try
                ' Centre 0 and rows described as 'BORRADO.' are left out. If the query fails, the
                ' connection is closed and the error page is shown.
                mSqlStr = "Select NumCentro, Descripcion From TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
                mCmd.CommandTimeout = TimeOutCommand
                mCmd.CommandText = mSqlStr
                ' This query reads the centre list. No row for centre 0 or for a description of
                ' 'BORRADO.' is returned.
                mDr = mCmd.ExecuteReader()

                ddNumCentro.DataSource = mDr
                ddNumCentro.DataBind()

            Catch
                mConn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                mDr.Close()
            End Try

            'Carga Lista de Posiciones de Carga

            Try
                ' Loading positions are filtered by the station number read into CNumEs by the
                ' first query.
                mSqlStr = "Select NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs"

                mCmd.CommandTimeout = TimeOutCommand
                mCmd.CommandText = mSqlStr
                mCmd.Parameters.Clear()
                mCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)

                mDr = mCmd.ExecuteReader()
                PosCarga.DataSource = mDr
                PosCarga.DataTextField = "Descripcion"
                PosCarga.DataValueField = "NumPosCarga"
                PosCarga.DataBind()
                mDr.Close()

                ' A data reader is forward-only and can be read once, so the command runs a second
                ' time to fill the second list with the same rows.
                mDr = mCmd.ExecuteReader()
                PosCargaDisp.DataSource = mDr
                PosCargaDisp.DataTextField = "Descripcion"
                PosCargaDisp.DataValueField = "NumPosCarga"
                PosCargaDisp.DataBind()

            Catch

            Finally
                ' Closes the last reader and the connection. Errors in this block are not
                ' reported, so the position lists may stay empty.
                mDr.Close()
                mConn.Close()
                mConn = Nothing
            End Try


            ' The defaults run from yesterday at this time until now. A 24-hour short time such as
            ' "14:35" becomes "1435" when its first two and last two characters are joined.
            CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Day, -1, Now()), DateFormat.ShortDate)
            CHoraInicial.Text = Left(FormatDateTime(DateAdd(DateInterval.Day, -1, Now), DateFormat.ShortTime), 2) & Right(FormatDateTime(DateAdd(DateInterval.Day, -1, Now), DateFormat.ShortTime), 2)
            CFechaFinal.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            CHoraFinal.Text = Left(FormatDateTime(Now, DateFormat.ShortTime), 2) & Right(FormatDateTime(Now, DateFormat.ShortTime), 2)

            ' In VB an unset session value compares equal to "". With no saved range, the start is
            ' yesterday at the station's cut-off hour; otherwise the saved start is restored.
            If Session("FechaInicial") = "" Then
                CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Day, -1, Now()), DateFormat.ShortDate)
                CHoraInicial.Text = Fechas.Hora4(FormatDateTime(Hora, DateFormat.ShortTime))
            Else
                CFechaInicial.Value = FormatDateTime(Session("FechaInicial"), DateFormat.ShortDate)
                CHoraInicial.Text = Fechas.Hora4(FormatDateTime(Session("FechaInicial"), DateFormat.ShortTime))
            End If

            If Session("FechaFinal") = "" Then
                CFechaFinal.Value = FormatDateTime(Now(), DateFormat.ShortDate)
                CHoraFinal.Text = Fechas.Hora4(FormatDateTime(Hora, DateFormat.ShortTime))
            Else
                CFechaFinal.Value = FormatDateTime(Session("FechaFinal"), DateFormat.ShortDate)
                CHoraFinal.Text = Fechas.Hora4(FormatDateTime(Session("FechaFinal"), DateFormat.ShortTime))
            End If

            ' The "hasta" date and hour start out as copies of the final date and hour.
            CFechaHasta.Value = CFechaFinal.Value
            CHoraHasta.Text = CHoraFinal.Text

        End If

        ' On every request the chosen date plus the hour converted by Hora5 goes into the session.
        ' The next first load of the page restores it through the branches above.
        If CFechaInicial.Value <> "" Then
            Session("FechaInicial") = CFechaInicial.Value & " " & Fechas.Hora5(CHoraInicial.Text)
        End If
        If CFechaFinal.Value <> "" Then
            Session("FechaFinal") = CFechaFinal.Value & " " & Fechas.Hora5(CHoraFinal.Text)
        End If

    End Sub

    ''' <summary>
    ''' Cancel returns to the operations page, just as a denied privilege does.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
    End Sub

    ''' <summary>
    ''' Drops the temporary tables again and hides every optional panel, then shows only the panels
    ''' the chosen report needs. Both defined reports hide the hour boxes and set them to "0000", so
    ''' the range runs from midnight to midnight. The policy type is set to "Ig" or "Dr". Any other
    ''' value leaves all the panels hidden.
    ''' </summary>
    Private Sub TipoReporte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TipoReporte.SelectedIndexChanged
        BorrarTemporales()
        PanelRangoCortes.Visible = False
        PanelCentroSelvoto.Visible = False
        PanelFechas.Visible = False
        PanelIntervaloEmpresas.Visible = False
        PanelRelacionCredito.Visible = False
        PanelPosCarga.Visible = False
        PanelPosCargas.Visible = False
        PanelDetallado.Visible = False
        pnlTipoEmpresa.Visible = False

        Select Case TipoReporte.SelectedItem.Value
            Case 0 'Reporte de Facturadores de Ingresos
                PanelFechas.Visible = True
                PanelCentroSelvoto.Visible = True
                CHoraInicial.Visible = False
                CHoraInicial.Text = "0000"
                CHoraFinal.Visible = False
                CHoraFinal.Text = "0000"
                txtTipoPoliza.Text = "Ig"
            Case 1 'Reporte Movimientos de Caja
                PanelFechas.Visible = True
                PanelCentroSelvoto.Visible = True
                pnlTipoEmpresa.Visible = True
                CHoraInicial.Visible = False
                CHoraInicial.Text = "0000"
                CHoraFinal.Visible = False
                CHoraFinal.Text = "0000"
                txtTipoPoliza.Text = "Dr"
        End Select

    End Sub

    ''' <summary>
    ''' Opens its own connection, because it is called both from Page_Load and from the report-type
    ''' change. The connection is closed in Finally even when the drop fails, and errors from the
    ''' drop are ignored.
    ''' </summary>
    Protected Sub BorrarTemporales()
        Dim mCmd As SqlCommand
        Dim mConn As SqlConnection = Nothing
        mCmd = New SqlCommand

        Dim mSqlStr As String = ""
        Dim mCnnString As String = Application("Conexion")

        Try
            mConn = New SqlConnection(mCnnString)
            mConn.Open()
            mCmd.Connection = mConn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Elimina todas las tablas temporales
        Try
            ' A single batch drops each of the four report tables, but only if it exists as a user
            ' table, so running it when no table exists is not an error.
            mSqlStr = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportes]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) Drop Table [dbo].[TMovsReportes] if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesSuma]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) Drop Table [dbo].[TMovsReportesSuma] if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsDetallesCortesCR]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) Drop Table [dbo].[TMovsDetallesCortesCR] if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesEXCEL]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) Drop Table [dbo].[TMovsReportesEXCEL]"
            mCmd.CommandTimeout = TimeOutCommand
            mCmd.CommandText = mSqlStr
            mCmd.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            mConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the report URL from the selected report, its dates and filters, the output format and
    ''' the optional policy data, then sends a script that opens it.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim mUrlExtra As String
        Dim mImpDirectoEXCEL As String
        Dim mImpDirectoTEXTO As String
        Dim mImpDirectoPDF As String
        Dim mVarRequest As String
        Dim mPosCargaAut As String
        Dim mUrl As String = "/privivan/reportes/reportesespeciales/reporte_especial.aspx?"
        mUrlExtra = ""
        Dim mOpcionesVentana As String = "scrollbars=yes,resizable=no,width=1023,height=690,left=0,top=0"
        Dim FechaInicial, FechaFinal, FechaHasta, FechaCorteInicial, _
            FechaCorteFinal, EmpresaInicial, EmpresaFinal As String

        'Formatear Fecha Inicial
        If Len(CHoraInicial.Text) = 4 Then
            FechaInicial = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 2) & ":" & Right(CHoraInicial.Text, 2)
        Else
            FechaInicial = CFechaInicial.Value & " " & Left(CHoraInicial.Text, 1) & ":" & Right(CHoraInicial.Text, 2)
        End If
        'Formatear Fecha Final
        If Len(CHoraFinal.Text) = 4 Then
            FechaFinal = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2)
        Else
            FechaFinal = CFechaFinal.Value & " " & Left(CHoraFinal.Text, 1) & ":" & Right(CHoraFinal.Text, 2)
        End If
        'Formatear Fecha Hasta
        If Len(CHoraHasta.Text) = 4 Then
            FechaHasta = CFechaHasta.Value & " " & Left(CHoraHasta.Text, 2) & ":" & Right(CHoraHasta.Text, 2)
        Else
            FechaHasta = CFechaHasta.Value & " " & Left(CHoraHasta.Text, 1) & ":" & Right(CHoraHasta.Text, 2)
        End If

        'Datos de poliza para los reportes encabezado_directo y encabezado_directo_excel
        If pnlDatosPoliza.Visible Then
            ' Bad policy input is replaced before it is sent: a non-numeric number becomes "0",
            ' and an invalid date becomes today's date. Each value is URL-encoded.
            If Not IsNumeric(txtNumPoliza.Text) Then txtNumPoliza.Text = "0"
            If Not IsDate(txtFechaPoliza.Value) Then txtFechaPoliza.Value = Now.ToShortDateString
            mUrlExtra = "&TipoPoliza=" & System.Web.HttpUtility.UrlEncode(txtTipoPoliza.Text) & "&NumPoliza=" & System.Web.HttpUtility.UrlEncode(txtNumPoliza.Text) & "&ConceptoPoliza=" & System.Web.HttpUtility.UrlEncode(txtConceptoPoliza.Text) & "&FechaPoliza=" & System.Web.HttpUtility.UrlEncode(txtFechaPoliza.Value)
        End If

        'parametro adicional para flashback
        If ChkDetallado.Checked Then
            mVarRequest = "1"
        Else
            mVarRequest = "0"
        End If

        mImpDirectoPDF = "0"
        mImpDirectoEXCEL = "0"
        mImpDirectoTEXTO = "0"

        ' The radio value sets at most one output flag: "1" is PDF, "3" is Excel and "4" is text.
        ' Any other value leaves all three flags at "0".
        mImpDirectoPDF = If(rbOpcionesImpresion.SelectedValue = "1", "1", "0")
        mImpDirectoEXCEL = If(rbOpcionesImpresion.SelectedValue = "3", "1", "0")
        mImpDirectoTEXTO = If(rbOpcionesImpresion.SelectedValue = "4", "1", "0")

        ' Asignar valor de posiciones de carga 
        mPosCargaAut = Request("PosCargaAut")
        Dim mExhibidoresAut As String = Request("ExhibidoresAut")

        Dim Filtro As String
        Dim mUsuariosAut As String = Request("UsuariosAut")
        ' Report 0 sends its dates and centre, and report 1 also sends the company type. Value 32
        ' leaves without opening anything. Other values get only the common parameters added
        ' below.
        Select Case TipoReporte.SelectedItem.Value
            Case 0 'Reporte de Facturadores de Ingresos
                mUrl = mUrl & "FechaInicial=" & System.Web.HttpUtility.UrlEncode(FechaInicial) & "&FechaFinal=" & System.Web.HttpUtility.UrlEncode(FechaFinal) & "&NumCentro=" & System.Web.HttpUtility.UrlEncode(ddNumCentro.SelectedItem.Value.ToString)
            Case 1 'Reporte Movimientos de Caja
                mUrl = mUrl & "FechaInicial=" & System.Web.HttpUtility.UrlEncode(FechaInicial) & "&FechaFinal=" & System.Web.HttpUtility.UrlEncode(FechaFinal) & "&NumCentro=" & System.Web.HttpUtility.UrlEncode(ddNumCentro.SelectedItem.Value.ToString) & "&TipoEmpresa=" & System.Web.HttpUtility.UrlEncode(ddTipoEmpresa.SelectedItem.Value.ToString)
            Case 32 'Reporte Gasolinera Concentrado Gasolinera
                Exit Sub
        End Select

        ' These parameters are added for every report. mUrlExtra is empty unless the policy panel
        ' is visible.
        mUrl = mUrl & "&NumEs=" & System.Web.HttpUtility.UrlEncode(CNumEs.Text) & "&DirectoTEXTO=" & mImpDirectoTEXTO & "&DirectoEXCEL=" & mImpDirectoEXCEL & "&DirectoPDF=" & mImpDirectoPDF & "&TipoReporte=" & System.Web.HttpUtility.UrlEncode(TipoReporte.SelectedItem.Value.ToString) & mUrlExtra

        ' The URL and window options are escaped for JavaScript, so a quote in them cannot end the
        ' script string. Because the window is named, later clicks load into the same window.
        Response.Write("<script>window.open('" & System.Web.HttpUtility.JavaScriptStringEncode(mUrl) & "','ReporteGasolinera','" & System.Web.HttpUtility.JavaScriptStringEncode(mOpcionesVentana) & "');</script>")

    End Sub


    ''' <summary>
    ''' Choosing Excel ("3") or text ("4") shows the policy panel. That panel being visible is what
    ''' makes BtnAceptar add the policy parameters.
    ''' </summary>
    Protected Sub rbOpcionesImpresion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbOpcionesImpresion.SelectedIndexChanged

        If rbOpcionesImpresion.SelectedValue = "3" Or rbOpcionesImpresion.SelectedValue = "4" Then
            pnlDatosPoliza.Visible = True
        Else
            pnlDatosPoliza.Visible = False
        End If

    End Sub

End Class
