Imports System.Data.SqlClient

' Seleccion de los reportes de vales (menu Reportes > Vales, opcion 137): el tipo de reporte, las fechas, el
' intervalo de vales, de empresas y el tipo de vale; Aceptar abre reporte_vales.aspx con ellos en otra ventana.
Partial Public Class reportes_repvales_reportes_vales
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialEs As System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents TipoReporte As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents CFechaInicial As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CFechaFinal As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CFechaHasta As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CValeInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CValeFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEmpresaInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEmpresaFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTipoVale As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ChkDetallado As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verificación de identidad
        Try
            ' The identity check runs on every request, before anything else. Any exception in
            ' these calls sends the user to the error page with code 1100. Response.Redirect ends
            ' the request, so the permission check below never runs after a failed identification.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            ' adaptador holds the session id. Page_Load uses it as the workstation Identificador
            ' in the station query, and as ref on the error page for code 19.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' Option 137 is the permission checked here. Result 1 shows the user's nickname. Result 0
        ' goes to the error page. Results -1 and 2 store four message lines in Session and
        ' redirect with mensaje=1.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 137)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes de Vales"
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

        ' The station, the voucher type list and the default dates load only on the first request.
        ' On postbacks the controls keep what the user posted, so Aceptar reads the user's
        ' choices.
        If Not Page.IsPostBack Then
            Dim mConn As SqlConnection = Nothing
            Dim mCmd As New SqlCommand
            Dim mDr As SqlDataReader = Nothing
            Dim mSqlStr As String = ""
            Try
                mConn = New SqlConnection(Application("Conexion"))
                mConn.Open()
                mCmd.Connection = mConn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            'Carga Detalles de la Estacion y los tipos de vale (productos de tipo 2)
            Try
                ' The subquery picks the station of the workstation whose Identificador is
                ' adaptador. With no such row, Read returns False and reading NumEs throws. The
                ' Catch turns that into the error page with code 19 and the query text.
                mSqlStr = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
                mCmd.CommandTimeout = Variables.TimeOutCommand
                mCmd.CommandText = mSqlStr
                ' The parameter stays on mCmd for the product query, which does not name it, so it
                ' has no effect there.
                mCmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                mDr = mCmd.ExecuteReader()
                mDr.Read()
                CNumEs.Text = mDr("NumEs")
                LRazonSocialEs.Text = mDr("RazonSocial")
                mDr.Close()
                mSqlStr = "Select Producto, Descripcion From TProductos Where Tipo = 2 Order By Codigo"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                CTipoVale.DataSource = mDr
                CTipoVale.DataBind()
                CTipoVale.Items.Insert(0, New ListItem("TODOS", "0"))
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                ' The Finally block also runs when the Catch redirects, so the reader and the
                ' connection are closed on every path out of this block.
                If mDr IsNot Nothing Then mDr.Close()
                mConn.Close()
            End Try
            ' All three dates start as today, in the server culture's short date format, which is
            ' the same culture IsDate uses on Aceptar.
            CFechaInicial.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            CFechaFinal.Value = CFechaInicial.Value
            CFechaHasta.Value = CFechaInicial.Value
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' El visor convierte las fechas y los vales sin revisarlos: aquí se revisan antes de abrirlo.
        If Not IsDate(CFechaInicial.Value) Or Not IsDate(CFechaFinal.Value) Or Not IsDate(CFechaHasta.Value) Then
            Mensaje.alert("Fecha no valida")
            Exit Sub
        End If
        ' Empty voucher numbers pass, meaning no bound. A non-empty one must pass IsNumeric, so
        ' "12a" is rejected while "-5" or "1.5" get through. Company codes are not checked and are
        ' sent as typed.
        If (CValeInicial.Text <> "" And Not IsNumeric(CValeInicial.Text)) Or (CValeFinal.Text <> "" And Not IsNumeric(CValeFinal.Text)) Then
            Mensaje.alert("Numero de vale no valido")
            Exit Sub
        End If
        ' FechaFinal and FechaHasta get " 23:59" added so the range takes in the whole last day,
        ' while FechaInicial has no time and starts at midnight. A date d is sent as "d 23:59".
        ' Free-text values are URL-encoded. TipoReporte and TipoVale are sent as the values of the
        ' page's own list items.
        Dim mUrl As String = "/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=" & TipoReporte.SelectedItem.Value & _
            "&Detallado=" & If(ChkDetallado.Checked, "1", "0") & _
            "&FechaInicial=" & HttpUtility.UrlEncode(CFechaInicial.Value) & "&FechaFinal=" & HttpUtility.UrlEncode(CFechaFinal.Value & " 23:59") & _
            "&FechaHasta=" & HttpUtility.UrlEncode(CFechaHasta.Value & " 23:59") & _
            "&ValeInicial=" & HttpUtility.UrlEncode(CValeInicial.Text) & "&ValeFinal=" & HttpUtility.UrlEncode(CValeFinal.Text) & _
            "&EmpresaInicial=" & HttpUtility.UrlEncode(CEmpresaInicial.Text) & "&EmpresaFinal=" & HttpUtility.UrlEncode(CEmpresaFinal.Text) & _
            "&TipoVale=" & CTipoVale.SelectedItem.Value
        ' JavaScriptStringEncode keeps quotes in the URL from closing the script string. The
        ' window is named ReporteVales, so a second Aceptar loads the new report into that same
        ' window while this page stays open with its selection.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(mUrl) & "','ReporteVales','scrollbars=yes,resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

End Class
