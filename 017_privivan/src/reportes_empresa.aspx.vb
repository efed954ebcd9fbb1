Imports System.Data.SqlClient

' Seleccion de los reportes de una empresa (desde la lista de empresas de Reportes > Empresa y desde la lista de
' empresas, opcion 57): el reporte (estado de cuenta, movimientos, ventas, cargos, facturas, rendimiento,
' bitacora ...) con sus fechas y opciones; Aceptar abre reporte_empresa.aspx de la empresa en otra ventana.
Partial Public Class reportes_empresa
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEmpresa As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTipoMov As System.Web.UI.WebControls.TextBox
    Protected WithEvents LRazonSocial As System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As System.Web.UI.WebControls.Label
    Protected WithEvents TipoReporte As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents CFechaInicial As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CHoraInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFechaFinal As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CHoraFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CAgrupado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ChkDetallado As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ChkEnGrafico As System.Web.UI.WebControls.CheckBox
    Protected WithEvents DeptosDisp As System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnRegresar As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Checks identity and privilege 57 the same way as the company list. On the first load it
    ''' fills the workstation, the company and its departments, and defaults both dates to today.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verificación de identidad
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is requested with type 1, TipoIdentificador.DeUsoUnico. It and the
            ' session id are copied to hidden fields for the next postback.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' The result codes follow ESTADO_USR: 0 is an error, -1 is no privilege, 1 is allowed and
        ' 2 is suspended. Only 1 continues; the rest redirect with their messages in mensaje1 to
        ' mensaje4.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 57)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes de Empresa"
                Session("mensaje3") = "Opcion: Reportes"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Identificador es correcto y tiene privilegios
                LUsuario.Text = mClassSelvoto.SobreNombre
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        If Not Page.IsPostBack Then
            Dim mConn As SqlConnection = Nothing
            ' One command is reused for the three queries on this connection.
            Dim mCmd As New SqlCommand
            Dim mDr As SqlDataReader = Nothing
            Dim mSqlStr As String = ""
            Dim Existe As Boolean
            Try
                mConn = New SqlConnection(Application("Conexion"))
                mConn.Open()
                mCmd.Connection = mConn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            'Carga la estacion y la empresa
            Try
                ' The workstation is looked up by the identifier that was just copied into
                ' Session("adaptador").
                mSqlStr = "Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador"
                mCmd.CommandTimeout = Variables.TimeOutCommand
                mCmd.CommandText = mSqlStr
                mCmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                CNumEs.Text = mCmd.ExecuteScalar()
                mSqlStr = "Select NumEmpresa, Siglas, RazonSocial, TipoEmpresa From TEmpresas Where NumEmpresa = @NumEmpresa and NumEmpresa > 0"
                ' The parameters are cleared between queries, because the station's @Identificador
                ' is not wanted in the company query.
                mCmd.Parameters.Clear()
                ' Val turns a missing or non-numeric NumEmpresa into 0. The NumEmpresa > 0
                ' condition then rejects it, so it is reported as not found.
                mCmd.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                ' Existe records whether the company row came back. It is acted on only after the
                ' connection is closed.
                Existe = mDr.Read()
                If Existe Then
                    CNumEmpresa.Text = mDr("NumEmpresa")
                    LSiglas.Text = mDr("Siglas")
                    LRazonSocial.Text = mDr("RazonSocial")
                    ' Las empresas de contado tienen su propio estado de cuenta y movimientos (TipoMov 2).
                    CTipoMov.Text = If(mDr("TipoEmpresa") = 0, "2", "0,1,3,7,8,11,12")
                End If
                mDr.Close()
                ' The departments query runs without clearing the parameters, so it reuses
                ' @NumEmpresa from the company query.
                mSqlStr = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa Order by Descripcion"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                ' The open reader is bound directly; the Finally closes it along with the
                ' connection.
                DeptosDisp.DataSource = mDr
                DeptosDisp.DataTextField = "Descripcion"
                DeptosDisp.DataValueField = "NumDepto"
                DeptosDisp.DataBind()
            Catch
                ' A query failure uses error 19, with the session identifier as ref and the last
                ' SQL text next to the message.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                If mDr IsNot Nothing Then mDr.Close()
                mConn.Close()
            End Try
            ' A missing company ends in the message page, showing the number exactly as requested.
            If Not Existe Then
                Session("mensaje1") = "Empresa no encontrada"
                Session("mensaje2") = "Numero de Empresa: " & Request("NumEmpresa")
                Session("mensaje3") = "Opcion: Reportes de Empresa"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            End If
            ' Both dates default to today in the server's short date format, so a one-day range is
            ' proposed.
            CFechaInicial.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            CFechaFinal.Value = CFechaInicial.Value
        End If
    End Sub

    Private Sub BtnRegresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegresar.Click
        ' Goes back to the company list.
        Response.Redirect("/privivan/reportes/repempresas/listar_empresas.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' El visor convierte las fechas sin revisarlas: aquí se revisan antes de abrirlo.
        Dim FechaInicial As String = CFechaInicial.Value & " " & Fechas.Hora5(CHoraInicial.Text)
        ' Each date is joined with its hour as returned by Fechas.Hora5, and the joined text is
        ' what gets checked and sent.
        Dim FechaFinal As String = CFechaFinal.Value & " " & Fechas.Hora5(CHoraFinal.Text)
        ' Or evaluates both sides, and either unreadable value stops here with an alert, before
        ' any window opens.
        If Not IsDate(FechaInicial) Or Not IsDate(FechaFinal) Then
            Mensaje.alert("Fecha no valida")
            Exit Sub
        End If
        ' When the request carries no DeptosAut value, the values of every department in
        ' DeptosDisp are sent, joined by commas.
        Dim Deptos As String = Request("DeptosAut")
        If Deptos = "" Then
            For Each Depto As ListItem In DeptosDisp.Items
                ' A comma is added only between values, so one department gives "7" and three give
                ' "3,7,12".
                If Deptos <> "" Then Deptos &= ","
                Deptos &= Depto.Value
            Next
        End If
        ' This needs a selected item in both TipoReporte and CAgrupado. FechaHasta repeats
        ' FechaFinal. TipoMov is the list that was set on load from TipoEmpresa. Dates, siglas and
        ' departments are URL-encoded because they can contain spaces, slashes or commas.
        Dim mUrl As String = "/privivan/reportes/repempresas/reporte_empresa.aspx?TipoReporte=" & TipoReporte.SelectedItem.Value & _
            "&FechaInicial=" & HttpUtility.UrlEncode(FechaInicial) & "&FechaFinal=" & HttpUtility.UrlEncode(FechaFinal) & _
            "&FechaHasta=" & HttpUtility.UrlEncode(FechaFinal) & "&TipoMov=" & CTipoMov.Text & _
            "&Detallado=" & If(ChkDetallado.Checked, "1", "0") & "&EnGrafico=" & If(ChkEnGrafico.Checked, "1", "0") & _
            "&Agrupado=" & CAgrupado.SelectedItem.Value & "&Siglas=" & HttpUtility.UrlEncode(LSiglas.Text) & _
            "&NumEmpresa=" & CNumEmpresa.Text & "&NumEs=" & CNumEs.Text & "&DeptosAut=" & HttpUtility.UrlEncode(Deptos)
        ' The URL is encoded as a JavaScript string so it cannot close the quoted literal. The
        ' fixed window name ReporteEmpresa makes repeated clicks reuse one window.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(mUrl) & "','ReporteEmpresa','scrollbars=yes,resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

End Class
