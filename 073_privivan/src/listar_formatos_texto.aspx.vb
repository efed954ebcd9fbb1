Imports System.Data.SqlClient

' Lista de los formatos de archivo de texto (TFormatosRepTexto), a donde regresa modifica_formato.aspx: cada
' formato abre su modificacion y "Nuevo" abre la misma pagina sin formato (alta).
Partial Public Class listar_formatos_texto
    Inherits System.Web.UI.Page

    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents DatosFormatos As System.Web.UI.WebControls.DataGrid

    ''' <summary>
    ''' Page_Load checks identity and permission for option 63. It then reads the formats and binds
    ''' the grid on every request, postbacks included, so the grid always shows the table as it is
    ''' now.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If either Identificador call throws, the user is sent to the error page with code
            ' 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim CSelvoto As New ClassSelvoto
        ' For 0, -1 and 2, Response.Redirect ends the request before the grid is loaded. Result 1
        ' shows the user's SobreNombre.
        Select Case CSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Formatos Archivo Texto"
                Session("mensaje3") = "Opcion: Reportes Texto"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = CSelvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Only the number and name of each format are read, ordered by name.
        Dim SqlEjecutar As String = "Select NumFormato, Nombre From TFormatosRepTexto Order By Nombre"
        Dim Conexion As SqlConnection = Nothing
        Try
            Conexion = New SqlConnection(Application("Conexion"))
            Conexion.Open()
            ' The connection is already open, so Fill uses it and leaves it open for the Finally
            ' to close.
            Dim Adaptador As New SqlDataAdapter(SqlEjecutar, Conexion)
            Adaptador.SelectCommand.CommandTimeout = Variables.TimeOutCommand
            Dim Datos As New DataSet
            Adaptador.Fill(Datos, "TFormatosRepTexto")
            ' The grid is bound to the table's default view, which keeps the Nombre order from the
            ' query.
            DatosFormatos.DataSource = Datos.Tables("TFormatosRepTexto").DefaultView
            DatosFormatos.DataBind()
        Catch
            ' Any failure while opening, reading or binding goes to the error page with code -1,
            ' passing the SQL text along with the error.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SqlEjecutar))
        Finally
            ' The connection is closed only if it was created, since the constructor or Open may
            ' be what failed.
            If Conexion IsNot Nothing Then Conexion.Close()
        End Try
    End Sub

End Class
