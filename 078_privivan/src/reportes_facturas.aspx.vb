Imports System.Data.SqlClient

' Seleccion de los reportes de facturas (menu Reportes > Facturas, opcion 89): el tipo de reporte y sus datos
' (fechas, orden, tipos de factura, pagadas / con adeudo / canceladas, intervalos de empresas y de facturas,
' serie, empresa); Aceptar abre reporte_facturas.aspx con ellos en otra ventana.
Partial Public Class reportes_facturas
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Mensaje shows the alerts raised when BtnAceptar rejects a date or a number.
    ''' </summary>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialEs As System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents TipoReporte As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents COrden As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CFechaInicial As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CFechaFinal As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents TTFactura As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents ChkPagadas As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ChkAdeudo As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ChkCanceladas As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ChkDetallado As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CEmpresaInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEmpresaFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFacturaInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFacturaFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumSerie As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CNumEmpresa As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CTipoEmpresa As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CConsumio As System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Page_Load refreshes the identity values and then checks permission for option 89. On the
    ''' first request only, it loads the station, the invoice types, the series and the companies,
    ''' and sets the defaults. Permiso reads the Session("idenvalidar") value set just above, so
    ''' that order is required.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verificación de identidad
        Try
            ' If either Identificador call throws, the user goes to the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            ' The session ID becomes Session("adaptador"), which is the identifier used to find
            ' the workstation's station below.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' Response.Redirect with only a URL ends the request, so for results 0, -1 and 2 nothing
        ' after this Select runs.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 89)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes de Facturas"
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

        ' The lists are loaded and the defaults set only on the first request. A postback from
        ' Aceptar therefore keeps the dates, checks and selections the user changed.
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
                ' If the connection cannot be opened, the user goes to the error page with code 0
                ' and the database and server names.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            'Carga Detalles de la Estacion, tipos de factura, series y empresas
            Try
                ' If no workstation matches, Read returns False and reading NumEs throws. The
                ' catch redirects with code 19 and the identifier as ref.
                mSqlStr = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
                mCmd.CommandTimeout = Variables.TimeOutCommand
                mCmd.CommandText = mSqlStr
                mCmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                mDr = mCmd.ExecuteReader()
                mDr.Read()
                CNumEs.Text = mDr("NumEs")
                LRazonSocialEs.Text = mDr("RazonSocial")
                ' Each reader is closed before the next ExecuteReader, because the connection
                ' allows only one open reader unless multiple active result sets are enabled.
                mDr.Close()
                mSqlStr = "Select TipoFactura, Descripcion From TTFactura Order By TipoFactura"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                TTFactura.DataSource = mDr
                TTFactura.DataBind()
                mDr.Close()
                ' Only the series of this station are listed. @NumEs takes the CNumEs.Text value
                ' that the first query filled in, so the station query has to run first.
                mSqlStr = "Select NumSerie, Descripcion From TSeriesFact Where NumEs = @NumEs Order By NumSerie"
                ' @Identificador is still in the collection and is simply unused by this query.
                mCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                CNumSerie.DataSource = mDr
                CNumSerie.DataBind()
                mDr.Close()
                ' Companies with number zero or below, and those whose RazonSocial is exactly
                ' 'BORRADO.', are left out.
                mSqlStr = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 and RazonSocial <> 'BORRADO.' Order By RazonSocial"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                CNumEmpresa.DataSource = mDr
                CNumEmpresa.DataBind()
                ' "TODAS" is added at index 0 after binding, so it is the first entry and the
                ' default. Its value -1 is what the report receives for all companies.
                CNumEmpresa.Items.Insert(0, New ListItem("TODAS", "-1"))
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                ' Finally closes the companies reader, or whichever reader was open when an error
                ' hit, and then the connection.
                If mDr IsNot Nothing Then mDr.Close()
                mConn.Close()
            End Try
            ' Every invoice type starts checked, so the default report covers all types.
            For Each Tipo As ListItem In TTFactura.Items
                Tipo.Selected = True
            Next
            ' Both dates start as today in short-date form. Because Aceptar appends " 23:59" to
            ' the final date, the default range runs from the start of today through 23:59.
            CFechaInicial.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            CFechaFinal.Value = CFechaInicial.Value
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' El visor convierte fechas y números sin revisarlos: aquí se revisan antes de abrirlo.
        If Not IsDate(CFechaInicial.Value) Or Not IsDate(CFechaFinal.Value) Then
            Mensaje.alert("Fecha no valida")
            Exit Sub
        End If
        ' The invoice range and CConsumio must be numeric. The company range is sent as text and
        ' is URL-encoded instead of checked.
        If Not IsNumeric(CFacturaInicial.Text) Or Not IsNumeric(CFacturaFinal.Text) Or Not IsNumeric(CConsumio.Text) Then
            Mensaje.alert("Numero no valido")
            Exit Sub
        End If
        ' Los tipos de factura van separados y terminados en coma, como los lee el visor.
        Dim Tipos As String = ""
        For Each Tipo As ListItem In TTFactura.Items
            ' For example, checking types 1 and 3 gives "1,3,", and checking none gives "". Unlike
            ' the other checks, no rule here requires at least one type.
            If Tipo.Selected Then Tipos &= Tipo.Value & ","
        Next
        ' NumSerie is 0 when the station has no series, and NumEmpresa is -1 when "TODAS" is
        ' chosen. Dates, company bounds and types are URL-encoded because they may hold slashes,
        ' spaces or commas, while the numeric fields go as typed.
        Dim mUrl As String = "/privivan/reportes/facturas/reporte_facturas.aspx?TipoReporte=" & TipoReporte.SelectedItem.Value & _
            "&Orden=" & COrden.SelectedItem.Value & "&Detallado=" & If(ChkDetallado.Checked, "1", "0") & _
            "&FechaInicial=" & HttpUtility.UrlEncode(CFechaInicial.Value) & "&FechaFinal=" & HttpUtility.UrlEncode(CFechaFinal.Value & " 23:59") & _
            "&FacturaInicial=" & CFacturaInicial.Text & "&FacturaFinal=" & CFacturaFinal.Text & _
            "&EmpresaInicial=" & HttpUtility.UrlEncode(CEmpresaInicial.Text) & "&EmpresaFinal=" & HttpUtility.UrlEncode(CEmpresaFinal.Text) & _
            "&TTFactura=" & HttpUtility.UrlEncode(Tipos) & "&Pagadas=" & If(ChkPagadas.Checked, "1", "0") & _
            "&Adeudo=" & If(ChkAdeudo.Checked, "1", "0") & "&Canceladas=" & If(ChkCanceladas.Checked, "1", "0") & _
            "&NumEmpresa=" & CNumEmpresa.SelectedItem.Value & "&Consumio=" & CConsumio.Text & "&TipoEmpresa=" & CTipoEmpresa.SelectedItem.Value & _
            "&NumSerie=" & If(CNumSerie.SelectedItem Is Nothing, "0", CNumSerie.SelectedItem.Value) & "&NumEs=" & CNumEs.Text
        ' The URL is JavaScript-encoded so it stays inside the single-quoted script literal. The
        ' window named ReporteFacturas is reused by a later Aceptar.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(mUrl) & "','ReporteFacturas','scrollbars=yes,resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

End Class
