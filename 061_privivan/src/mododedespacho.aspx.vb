' Lets a user with the right permission view and change the dispatch mode stored in the
' TConfiguracion table. Each request first refreshes the session identifier and checks the user's
' permission, redirecting away on failure. On the first request only, the stored MODODEDESPACHO
' value is read and mapped to one of two radio options. Accepting passes the chosen option's index
' to a stored procedure, and Cancel leaves without saving.
Imports System.Web

Partial Public Class mododedespacho
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '**************************************************************************************************************
        '**************************************************************************************************************
        '**												VALIDAR SESSION												**
        '**************************************************************************************************************
        '**************************************************************************************************************
        Try
            ' Both session values are refreshed on every request, postbacks included, so a click
            ' handler never runs unless validation passed; any exception sends the user to the
            ' error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is built from the connection, the session ID, the previous session
            ' value and the idenvalidar2 request field.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Storing the result in the hidden field makes it travel with the form on the next
            ' postback.
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '**************************************************************************************************************
        '**												PERMISOS													**
        '**************************************************************************************************************
        Dim ObjSelvoto As New ClassSelvoto

        ' The result code selects the outcome: 0 is a database error, -1 means no privilege, 1
        ' means granted, and 2 means the user is suspended.
        Select Case ObjSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                ' This branch uses the database and server names from application state to build
                ' the error page reference.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Modo de Despacho"
                Session("mensaje3") = "Opcion: Corte de Turno"
                ' The three session messages set above are what the operations page shows when
                ' called with mensaje=1.
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' The page continues only on this branch, after showing the user's display name.
                LUsuario.Text = ObjSelvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The stored value is loaded only on the first request. Reloading it on a postback would
        ' overwrite the user's radio choice before btnAceptar_Click reads it.
        If Not Page.IsPostBack Then


            '--------------------------------------------------------------------------------------------------------------------------------------
            '																OPEN DE CONEXION
            '--------------------------------------------------------------------------------------------------------------------------------------

            Dim Cmmnd As SqlClient.SqlCommand
            Dim Cnn As SqlClient.SqlConnection = Nothing
            Cmmnd = New SqlClient.SqlCommand
            Dim Rs As SqlClient.SqlDataReader = Nothing
            Dim SQL As String = ""
            Dim ConnectionString As String = CStr(Application("Conexion"))
            '--------------------------------------------------------------------------------------------------------------------------------------
            '																COMMAND BASE
            '--------------------------------------------------------------------------------------------------------------------------------------

            Try
                Cnn = New SqlClient.SqlConnection(ConnectionString)
                Cnn.Open()
                Cmmnd.Connection = Cnn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            '*************************************************
            '*      Seleccionar Informacion con comando SQL  *
            '*************************************************
            Try

                ' The variable name is matched ignoring case and surrounding spaces, so a stored "
                ' ModoDeDespacho " still matches.
                SQL = "Select * From TConfiguracion Where UPPER(LTrim(RTrim(Variable))) = 'MODODEDESPACHO' "
                Cmmnd.CommandTimeout = Variables.TimeOutCommand
                Cmmnd.CommandText = SQL
                ' The reader is not closed before the connection is closed below.
                Rs = Cmmnd.ExecuteReader

                ' Only the first matching row is used.
                If Rs.Read Then
                    ' A trimmed "0" selects the first option. Any other value, such as "1" or "2",
                    ' selects the second.
                    If Rs("Valor").ToString.Trim = "0" Then
                        rbModoDespacho.SelectedIndex = 0
                    Else
                        rbModoDespacho.SelectedIndex = 1
                    End If
                Else
                    ' When the setting row is missing, the controls are disabled so no update can
                    ' be sent.
                    lblMensaje.Text = "NO TIENE EN LA CONFIGURACION MODODEDESPACHO"
                    rbModoDespacho.Enabled = False
                    btnAceptar.Enabled = False
                End If

                '=======================================
            Catch ex As Exception
                ' The connection is closed here because the redirect ends the request, so the
                ' Close after the Try block would not run.
                Cnn.Close()
                ' The error page receives the exception text together with the SQL that failed.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))

            End Try
            '--------------------------------------------------------------------------------------------------------------------------------------
            '																CLOSE DE CONEXION
            '--------------------------------------------------------------------------------------------------------------------------------------

            Cnn.Close()
        End If
        '--------------------------------------------------------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Runs after Page_Load on a postback, so the session and permission checks have already
    ''' passed.
    ''' </summary>
    Protected Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        '--------------------------------------------------------------------------------------------------------------------------------------
        '																OPEN DE CONEXION
        '--------------------------------------------------------------------------------------------------------------------------------------
        Dim Cmmnd As SqlClient.SqlCommand
        Dim Cnn As SqlClient.SqlConnection = Nothing
        Cmmnd = New SqlClient.SqlCommand
        Dim SQL As String = ""
        Dim ConnectionString As String = Application("Conexion")
        '--------------------------------------------------------------------------------------------------------------------------------------
        '																COMMAND BASE
        '--------------------------------------------------------------------------------------------------------------------------------------

        Try
            Cnn = New SqlClient.SqlConnection(ConnectionString)
            Cnn.Open()
            Cmmnd.Connection = Cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '*************************************************
        '*      Seleccionar Informacion con comando SQL  *
        '*************************************************
        Try

            ' The radio index becomes the procedure argument. For example, choosing the second
            ' option runs "Exec dbo.sp_ModoDeDespacho 1", which matches the 0/1 reading done on
            ' first load.
            SQL = "Exec dbo.sp_ModoDeDespacho " + rbModoDespacho.SelectedIndex.ToString
            Cmmnd.CommandTimeout = Variables.TimeOutCommand
            Cmmnd.CommandText = SQL
            Cmmnd.ExecuteNonQuery()
            ' The confirmation quotes the displayed text of the chosen option, not its index.
            lblMensaje.Text = "SE CAMBIO EL MODO DE DESPACHO A """ + rbModoDespacho.SelectedItem.Text + """"
            '=======================================
        Catch ex As Exception
            ' As in Page_Load, the connection is closed before the redirect, because the redirect
            ' stops the method.
            Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))

        End Try
        '--------------------------------------------------------------------------------------------------------------------------------------
        '																CLOSE DE CONEXION
        '--------------------------------------------------------------------------------------------------------------------------------------

        Cnn.Close()
        '--------------------------------------------------------------------------------------------------------------------------------------
    End Sub

    Protected Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Returns to the operations page without calling the stored procedure, so the stored mode
        ' is unchanged.
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

End Class
