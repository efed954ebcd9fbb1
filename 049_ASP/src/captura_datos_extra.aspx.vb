' Shows and fills up to 28 loading-position controls from the TPosCarga table, but only for a user
' who holds privilege 127. Page_Load first refreshes the session identifier values and then asks
' ClassSelvoto.Permiso about that privilege. Results 0, -1 and 2 redirect the user away, and 1
' shows the user's nickname and number. On the first request, Page_Load calls DoDataBind, which
' reads each row with a positive NumPosCarga and passes the number to the PC control of the same
' index. BtnActualizar_Click runs the same binding again on demand.
Imports System.Data.SqlClient
Imports System.Math

Partial Class gasolinera_operacion_capturadatosextra_captura_datos_extra
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier comes from the connection string, the current session identifiers and
            ' the request's idenvalidar2 value. It is stored back in the session, which the
            ' privilege check below reads.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while building the identifiers sends the user to the configured error
            ' page. Error code 1100 and the URL-encoded error text travel in the query string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Server.UrlEncode(Err.Description), ""))
        End Try
        Dim clase As New privivan.ClassSelvoto
        ' Privilege 127 is checked against the identifier stored just above.
        Select Case clase.Permiso(Application("Conexion"), Session("idenvalidar"), 127)
            Case 0
                ' Result 0 goes to the error page with the database and server names from the
                ' application state. Response.Redirect ends the request by default, so the binding
                ' below does not run.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Captura de datos Extra en Posiciones de Carga"
                Session("mensaje3") = "Opcion: Operaciones Varias"
                Session("mensaje4") = ""
                ' Results -1 and 2 both leave their four message lines in the session before
                ' redirecting to the same page with mensaje=1.
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = clase.SobreNombre
                CNumUsuario.Text = clase.NumUsuario

            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Binding runs only on the first request. On postbacks the controls keep their state, and
        ' the button handler rebinds explicitly.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If

    End Sub
    Protected Sub DoDataBind()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim sql As String = ""

        Dim cadena_conexion As String
        cadena_conexion = Application("Conexion")

        Try
            cnn = New SqlConnection(cadena_conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            ' If the connection cannot be opened, the redirect ends the request, so the query
            ' below is never attempted.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try

            ' Rows whose NumPosCarga is zero or negative are excluded.
            sql = "Select * From TPosCarga Where NumPosCarga > 0 "
            ' The timeout comes from the shared Variables.TimeOutCommand value rather than the
            ' ADO.NET default.
            cmm.CommandTimeout = Variables.TimeOutCommand
            cmm.CommandText = sql
            dr = cmm.ExecuteReader
            While dr.Read
                ' The value is kept as Object, so each comparison below is resolved at run time.
                ' For example, a row with NumPosCarga 5 calls Cargar on PC5 with 5. A row numbered
                ' 29 or above matches no branch and is skipped without error.
                Dim numeroaux As Object = dr("NumPosCarga")

                If numeroaux = 1 Then
                    CType(PC1, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 2 Then
                    CType(PC2, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 3 Then
                    CType(PC3, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 4 Then
                    CType(PC4, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 5 Then
                    CType(PC5, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 6 Then
                    CType(PC6, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 7 Then
                    CType(PC7, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 8 Then
                    CType(PC8, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 9 Then
                    CType(PC9, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 10 Then
                    CType(PC10, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 11 Then
                    CType(PC11, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 12 Then
                    CType(PC12, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 13 Then
                    CType(PC13, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 14 Then
                    CType(PC14, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 15 Then
                    CType(PC15, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 16 Then
                    CType(PC16, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 17 Then
                    CType(PC17, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 18 Then
                    CType(PC18, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 19 Then
                    CType(PC19, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 20 Then
                    CType(PC20, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 21 Then
                    CType(PC21, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 22 Then
                    CType(PC22, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 23 Then
                    CType(PC23, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 24 Then
                    CType(PC24, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 25 Then
                    CType(PC25, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 26 Then
                    CType(PC26, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 27 Then
                    CType(PC27, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                ElseIf numeroaux = 28 Then
                    CType(PC28, controles_control_pos_carga).Cargar(dr("NumPosCarga"))
                End If

            End While


        Catch ex As Exception
            ' Any failure while reading or loading a control redirects with the URL-encoded
            ' exception message.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Server.UrlEncode(ex.Message), ""))
        Finally
            ' The Finally block closes the reader before its connection. It runs even when the
            ' catch block redirects.
            If Not dr Is Nothing Then dr.Close()
            If Not cnn Is Nothing Then cnn.Close()
        End Try
    End Sub

    Protected Sub BtnActualizar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnActualizar.Click
        ' Postbacks skip binding in Page_Load, so this click re-reads TPosCarga to refresh every
        ' matching position control.
        DoDataBind()
    End Sub
End Class
