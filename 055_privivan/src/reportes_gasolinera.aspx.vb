Imports System.Data.SqlClient

' Seleccion de los reportes de gasolinera (menu Reportes > Gasolinera) y de los de credito y debito (menu Reportes
' > Credito y Debito, reportes_general_empresas.aspx: la misma pagina con los reportes de empresas), opcion 59:
' el reporte y sus datos (fechas, intervalo de empresas, tipos de empresa, posiciones de carga, despachador);
' Aceptar abre reporte_gasolinera.aspx con ellos en otra ventana. NumEs viene del llamador (reportes
' personalizados) o es la estacion de la estacion de trabajo.
Partial Public Class reportes_gasolinera
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds Session("IDSession"). The station query on the first load uses the same session value
    ''' as the workstation Identificador when the caller sends no NumEs.
    ''' </summary>
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialEs As System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents TipoReporte As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents CFechaInicial As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CHoraInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFechaFinal As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CHoraFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFechaHasta As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CEmpresaInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEmpresaFinal As System.Web.UI.WebControls.TextBox
    Protected WithEvents TipoEmpresa As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents CargosYAbonos As System.Web.UI.WebControls.CheckBoxList
    ''' <summary>
    ''' Aceptar sends the first selected position as PosCarga, or "0" when none is selected. It
    ''' sends every selected position as PosCargaAut, or every position when none is selected.
    ''' </summary>
    Protected WithEvents PosCarga As System.Web.UI.WebControls.ListBox
    Protected WithEvents Exhibidores As System.Web.UI.WebControls.ListBox
    Protected WithEvents CNumDespachador As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CResumen As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ChkDetallado As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verificación de identidad
        Try
            ' Runs on every request, postbacks included, and comes before the permission check.
            ' Permiso reads the Session("idenvalidar") that this step sets.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' Asks for permission on option 59. Only result 1 lets the page go on with the user's
        ' nickname shown. Results 0, -1 and 2 leave through a redirect.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 59)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes de Gasolinera"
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

        ' The lists and default values are filled only on the first request. A postback such as
        ' Aceptar does not reload them over the user's choices.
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
            'Carga Detalles de la Estacion, tipos de empresa, posiciones de carga y despachadores
            Try
                ' A NumEs sent by the caller picks that station directly. Otherwise the station is
                ' the one tied to the current workstation's identifier.
                If Request("NumEs") <> "" Then
                    mSqlStr = "Select NumEs, RazonSocial From TEstaciones Where NumEs = @NumEs"
                    mCmd.Parameters.AddWithValue("@NumEs", Request("NumEs"))
                Else
                    mSqlStr = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
                    mCmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                End If
                mCmd.CommandTimeout = Variables.TimeOutCommand
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                ' The result of Read is not checked. When no station matches, reading mDr("NumEs")
                ' throws, and the Catch sends the user to the error page with err=19.
                mDr.Read()
                CNumEs.Text = mDr("NumEs")
                LRazonSocialEs.Text = mDr("RazonSocial")
                mDr.Close()
                ' Cleared because the company-type query takes no parameters. Each query after it
                ' then uses @NumEs taken from CNumEs, so both ways of finding the station end with
                ' the same parameter.
                mCmd.Parameters.Clear()
                mSqlStr = "Select TipoEmpresa, Descripcion From TTipoEmpresa Order By TipoEmpresa"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                TipoEmpresa.DataSource = mDr
                TipoEmpresa.DataBind()
                mDr.Close()
                mSqlStr = "Select NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs Order By NumPosCarga"
                ' Added once and left in place, so the display query that follows reuses it.
                mCmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                PosCarga.DataSource = mDr
                PosCarga.DataBind()
                mDr.Close()
                mSqlStr = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos Where NumEs = @NumEs Order By NumExhibidorProductos"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                Exhibidores.DataSource = mDr
                Exhibidores.DataBind()
                mDr.Close()
                ' Dispatchers with NumDesp 0 and those whose nickname is 'BORRADO.' are left out.
                ' The list is sorted by nickname.
                mSqlStr = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' Order By SobreNombre"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                CNumDespachador.DataSource = mDr
                CNumDespachador.DataBind()
                CNumDespachador.Items.Insert(0, New ListItem("TODOS", "0"))
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                ' Runs on success and after the Catch's redirect. It closes the last reader and
                ' the connection either way; the earlier readers were already closed after
                ' binding.
                If mDr IsNot Nothing Then mDr.Close()
                mConn.Close()
            End Try
            ' By default every company type is checked except the one whose value is "0".
            For Each Tipo As ListItem In TipoEmpresa.Items
                Tipo.Selected = (Tipo.Value <> "0")
            Next
            ' The date boxes start at today, in the server culture's short date format. IsDate in
            ' Aceptar later parses that same format.
            TipoReporte.SelectedIndex = 0
            CFechaInicial.Value = FormatDateTime(Now(), DateFormat.ShortDate)
            CFechaFinal.Value = CFechaInicial.Value
            CFechaHasta.Value = CFechaInicial.Value
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ' Los valores elegidos de una lista, separados por coma.
    Private Function Elegidos(ByVal Lista As ListControl) As String
        Dim Valores As String = ""
        ' Joins in list order. For items 1, 2 and 3 with 1 and 3 selected the result is "1,3".
        ' With nothing selected it is "".
        For Each Elemento As ListItem In Lista.Items
            If Elemento.Selected Then
                If Valores <> "" Then Valores &= ","
                Valores &= Elemento.Value
            End If
        Next
        Return Valores
    End Function

    ' Los valores elegidos de la lista, o todos cuando no se eligió ninguno.
    Private Function ElegidosOTodos(ByVal Lista As ListControl) As String
        ' With 1 and 3 selected the result is "1,3". With nothing selected it is "1,2,3". An empty
        ' list gives "".
        Dim Valores As String = Elegidos(Lista)
        If Valores <> "" Then Return Valores
        For Each Elemento As ListItem In Lista.Items
            If Valores <> "" Then Valores &= ","
            Valores &= Elemento.Value
        Next
        Return Valores
    End Function

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' El visor convierte las fechas sin revisarlas: aquí se revisan antes de abrirlo.
        Dim FechaInicial As String = CFechaInicial.Value & " " & Fechas.Hora5(CHoraInicial.Text)
        ' Each date is the calendar field plus the hour that Fechas.Hora5 gives for its text box.
        ' The two are joined by a space.
        Dim FechaFinal As String = CFechaFinal.Value & " " & Fechas.Hora5(CHoraFinal.Text)
        ' All three dates are checked. FechaHasta is checked without an hour, because " 23:59" is
        ' added only when the URL is built, so it covers that whole day.
        If Not IsDate(FechaInicial) Or Not IsDate(FechaFinal) Or Not IsDate(CFechaHasta.Value) Then
            Mensaje.alert("Fecha no valida")
            Exit Sub
        End If
        ' Choosing nothing in either list means every loading position or every display of the
        ' station.
        Dim Posiciones As String = ElegidosOTodos(PosCarga)
        Dim ExhibidoresAut As String = ElegidosOTodos(Exhibidores)
        ' The dates and the company range are URL-encoded. The other values come from list and
        ' check box values or from CNumEs and go in as they are. TipoCargoAbono is always 1,
        ' Detallado is "1" or "0", and NumDespachador 0 means all dispatchers.
        Dim mUrl As String = "/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?TipoReporte=" & TipoReporte.SelectedItem.Value & _
            "&FechaInicial=" & HttpUtility.UrlEncode(FechaInicial) & "&FechaFinal=" & HttpUtility.UrlEncode(FechaFinal) & _
            "&FechaHasta=" & HttpUtility.UrlEncode(CFechaHasta.Value & " 23:59") & _
            "&EmpresaInicial=" & HttpUtility.UrlEncode(CEmpresaInicial.Text) & "&EmpresaFinal=" & HttpUtility.UrlEncode(CEmpresaFinal.Text) & _
            "&TipoEmpresa=" & Elegidos(TipoEmpresa) & "&TipoCargoAbono=1&CargosYAbonos=" & Elegidos(CargosYAbonos) & _
            "&Detallado=" & If(ChkDetallado.Checked, "1", "0") & "&Resumen=" & CResumen.SelectedItem.Value & _
            "&PosCarga=" & If(PosCarga.SelectedItem Is Nothing, "0", PosCarga.SelectedValue) & "&PosCargaAut=" & Posiciones & "&ExhibidoresAut=" & ExhibidoresAut & _
            "&NumDespachador=" & CNumDespachador.SelectedItem.Value & "&NumEs=" & CNumEs.Text
        ' The URL is escaped so that it can sit inside the single-quoted script string. The window
        ' name 'ReporteGasolinera' is fixed, so a second Aceptar loads the report into the same
        ' window.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(mUrl) & "','ReporteGasolinera','scrollbars=yes,resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

End Class
