Imports System.Data
Imports System.Data.SqlClient

' Lista de tipos de transaccion de pago electronico: a donde regresa tipo_transaccion_pago_electronico_m.aspx
' despues de guardar o cancelar; cada tipo liga a su edicion y "Nuevo" abre la misma pagina con el tipo 0.
Partial Public Class gasolinera_configuracion_tipotransaccionpagoelectronico_tipo_transaccion_pago_electronico
    Inherits System.Web.UI.Page

    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents DatosTipoTransaccion As System.Web.UI.WebControls.DataGrid

    ''' <summary>
    ''' Runs on every request, postbacks included, in a fixed order: refresh the session identifier,
    ''' check permission 91, then query and bind the grid. The redirects below end the request, so a
    ''' failed step stops the steps after it.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The value returned is kept in session and copied into the hidden field, so the form
            ' posted from this page carries it on the next request.
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New privivan.ClassSelvoto
        ' 0 sends the user to the error page with the database and server names. -1 and 2 leave
        ' four message lines in session for selvoto_configuracion, and only 1 shows the user's
        ' nickname. Any other value falls through, and the grid still loads.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tipos de Transaccion de Pago Electronico"
                Session("mensaje3") = "Opcion: Configuracion de Estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The left joins keep types whose company or sale type has no match, and isnull turns
        ' those into empty strings so the grid shows blanks. Rows come out in type number order.
        Dim s As String = "Select T.TipoTransaccion, T.Descripcion, Empresa = isnull(E.RazonSocial, ''), TipoVenta = isnull(V.Descripcion, ''), T.SiglasEmpCentro " & _
                          "From TTipoTransaccionPagoElectronico T Left Join TEmpresas E On E.NumEmpresa = T.NumEmpresa Left Join TTipoVenta V On V.TipoVenta = T.TipoVenta " & _
                          "Order By T.TipoTransaccion"
        Dim cn As SqlConnection = Nothing
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            Dim Datos As New DataSet
            Dim da As New SqlDataAdapter(s, cn)
            da.SelectCommand.CommandTimeout = Variables.TimeOutCommand
            ' The table name given here is the one read back on the next line; if they differ,
            ' Tables() returns Nothing.
            da.Fill(Datos, "TTipoTransaccionPagoElectronico")
            DatosTipoTransaccion.DataSource = Datos.Tables("TTipoTransaccionPagoElectronico").DefaultView
            DatosTipoTransaccion.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            ' cn is still Nothing if the constructor threw, hence the check. This Finally also
            ' runs when the Catch above redirects.
            If cn IsNot Nothing Then cn.Close()
        End Try
    End Sub

End Class
