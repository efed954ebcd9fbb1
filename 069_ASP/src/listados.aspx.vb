Imports System.Data.SqlClient

' Seleccion de los listados (menu Reportes > Listados, opcion 61): el listado (empresas por tipo, departamentos,
' usuarios, despachadores, conductores, vehiculos, identificadores, posiciones) y, para los de una empresa, la
' empresa; Aceptar abre listado.aspx con ellos en otra ventana.
Partial Public Class reportes_listados_listados
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Mensaje shows alert messages in the page. BtnAceptar uses it to stop with a message instead
    ''' of opening the report window.
    ''' </summary>
    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    ''' <summary>
    ''' The idenvalidar and adaptador hidden fields hold the session values. Page_Load writes them
    ''' again on every request.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocialEs As System.Web.UI.WebControls.Label
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents TipoReporte As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents TipoEmpresa As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents CNumEmpresa As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ChkDetallado As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Page_Load first refreshes the identity values and then checks permission for option 61. Only
    ''' on the first request does it read the station, the company types and the companies. The
    ''' identity block must come first because Permiso reads the Session("idenvalidar") value that
    ''' it sets.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verificación de identidad
        Try
            ' If either Identificador call throws, the catch sends the user to the error page with
            ' code 1100 and the error text passed through Codificar.QuitarCambioDeLinea.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
            ' The session ID is copied to Session("adaptador"). The station query below matches it
            ' against TEstacionesTrabajo.Identificador.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verificación de permiso de usuario.
        Dim mClassSelvoto As New ClassSelvoto
        ' Response.Redirect with only a URL ends the request, so for results 0, -1 and 2 nothing
        ' after this Select runs.
        Select Case mClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 61)
            Case 0 'Error al Verificar el Permiso del Usuario
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario No Tiene Permiso para Operar
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Listados"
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

        ' The lists are filled only on the first request, so the postback from Aceptar does not
        ' rebind them and reset the user's choices.
        If Not Page.IsPostBack Then
            Dim mConn As SqlConnection = Nothing
            Dim mCmd As New SqlCommand
            Dim mDr As SqlDataReader = Nothing
            Dim mSqlStr As String = ""
            ' If the connection cannot be opened, the user goes straight to the error page with
            ' code 0 and the database and server names.
            Try
                mConn = New SqlConnection(Application("Conexion"))
                mConn.Open()
                mCmd.Connection = mConn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            'Carga Detalles de la Estacion, tipos de empresa y empresas
            Try
                ' If no workstation has this identifier, Read returns False and reading NumEs
                ' throws. The catch then redirects with code 19 and the identifier as ref.
                mSqlStr = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
                mCmd.CommandTimeout = Variables.TimeOutCommand
                mCmd.CommandText = mSqlStr
                ' The parameter stays on the command for the later queries, which simply do not
                ' use it.
                mCmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                mDr = mCmd.ExecuteReader()
                mDr.Read()
                CNumEs.Text = mDr("NumEs")
                LRazonSocialEs.Text = mDr("RazonSocial")
                ' Each reader is closed before the next ExecuteReader because a SqlConnection
                ' allows only one open reader unless multiple active result sets are enabled.
                mDr.Close()
                mSqlStr = "Select TipoEmpresa, Descripcion From TTipoEmpresa Order By TipoEmpresa"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                TipoEmpresa.DataSource = mDr
                TipoEmpresa.DataBind()
                mDr.Close()
                ' Only companies with a number above zero whose RazonSocial is not exactly
                ' 'BORRADO.' are offered, sorted by name.
                mSqlStr = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 and RazonSocial <> 'BORRADO.' Order By RazonSocial"
                mCmd.CommandText = mSqlStr
                mDr = mCmd.ExecuteReader()
                CNumEmpresa.DataSource = mDr
                CNumEmpresa.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, mSqlStr))
            Finally
                ' Finally closes the companies reader, or whichever reader was open when an error
                ' hit, and then the connection.
                If mDr IsNot Nothing Then mDr.Close()
                mConn.Close()
            End Try
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' El listado de empresas lleva los tipos elegidos separados por coma; los de una empresa, la empresa.
        Dim Tipos As String = ""
        ' Checked types are joined with commas and no trailing one. For example, checking values 2
        ' and 5 gives "2,5", and checking none gives "".
        For Each Tipo As ListItem In TipoEmpresa.Items
            If Tipo.Selected Then
                If Tipos <> "" Then Tipos &= ","
                Tipos &= Tipo.Value
            End If
        Next
        ' Report "0" needs at least one company type. Any other report goes on with Tipos possibly
        ' empty.
        If TipoReporte.SelectedItem.Value = "0" And Tipos = "" Then
            Mensaje.alert("Seleccione un tipo de empresa")
            Exit Sub
        End If
        ' Reports "6" and "7" are the only ones that require a company to be selected.
        If (TipoReporte.SelectedItem.Value = "6" Or TipoReporte.SelectedItem.Value = "7") And CNumEmpresa.SelectedItem Is Nothing Then
            Mensaje.alert("Seleccione una empresa")
            Exit Sub
        End If
        ' A missing company is sent as NumEmpresa=0. NumEs is the station number loaded on the
        ' first request and kept in the text box.
        Dim mUrl As String = "/privivan/reportes/listados/listado.aspx?TipoReporte=" & TipoReporte.SelectedItem.Value & _
            "&Detallado=" & If(ChkDetallado.Checked, "1", "0") & "&TipoEmpresa=" & Tipos & _
            "&NumEmpresa=" & If(CNumEmpresa.SelectedItem Is Nothing, "0", CNumEmpresa.SelectedItem.Value) & "&NumEs=" & CNumEs.Text
        ' JavaScriptStringEncode escapes quotes and backslashes so the URL stays inside the
        ' single-quoted script literal. Because the window is named Listado, a second Aceptar
        ' reuses the same window.
        Response.Write("<script>window.open('" & HttpUtility.JavaScriptStringEncode(mUrl) & "','Listado','scrollbars=yes,resizable=no,width=1023,height=690,left=0,top=0');</script>")
    End Sub

End Class
