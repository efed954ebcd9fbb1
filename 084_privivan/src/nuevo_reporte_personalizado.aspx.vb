Imports System.Data.SqlClient

' Paso 1 de un reporte personalizado (Alta y Modificar de listar_formatos_reportes): su descripcion, su tipo (SQL:
' un procedimiento; TMovs / TFacturas: columnas de movimientos o de facturas), de gasolinera o de empresa, su
' nivel (TipoOpcion) y si es detallado. Guarda el formato (uno nuevo con el procedimiento "SP", que el paso
' siguiente pide) y sigue con nuevo_reporte_SQL.aspx o, si es de columnas, con nuevo_reporte_personalizado3.aspx.
Partial Public Class nuevo_reporte_personalizado
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumFormatoReporte As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDescripcion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTipoReporte As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CRepGas As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents CTipoOpcion As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ChkDetallado As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The identity check runs on every request. Any failure in it goes to the error page with
        ' code 1100.
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Persona As New ClassSelvoto
        ' Option 63 is the permission checked here. Only result 1 fills CNumUsuario, the user
        ' number that BtnAceptar_Click writes to TBitacora. Results 0, -1 and 2 redirect away.
        Select Case Persona.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes Personalizados"
                Session("mensaje3") = "Opcion: Reportes Texto"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Persona.SobreNombre
                CNumUsuario.Text = Persona.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' Modificar: se cargan los datos del formato.
        If Not Page.IsPostBack And Request("NumFormatoReporte") <> "" Then
            Dim Conexion As SqlConnection = Nothing
            Dim Comando As New SqlCommand
            Dim Lector As SqlDataReader = Nothing
            ' Val turns the query value into a number: "12x" gives 12 and "abc" gives 0. If no
            ' format has that number, Read returns False and reading the first column throws. The
            ' Catch then sends the user to the error page with code -1 and the query text.
            Dim MiConsulta As String = "Select NumFormatoReporte, Descripcion, Detallado, TipoReporte, RepGas, TipoOpcion From TFormatosReportes Where NumFormatoReporte = @NumFormatoReporte"
            Try
                Conexion = New SqlConnection(Application("Conexion"))
                Conexion.Open()
                Comando.Connection = Conexion
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = MiConsulta
                Comando.Parameters.AddWithValue("@NumFormatoReporte", Val(Request("NumFormatoReporte")))
                Lector = Comando.ExecuteReader()
                Lector.Read()
                ' CNumFormatoReporte carries the format number across postbacks. When it is filled
                ' here, Aceptar updates that format. When it is left empty, Aceptar inserts a new
                ' format.
                CNumFormatoReporte.Text = Lector("NumFormatoReporte")
                CDescripcion.Text = Trim(Lector("Descripcion"))
                ChkDetallado.Checked = (Lector("Detallado") = 1)
                ' Trim lets a stored value with trailing spaces match an item value. FindByValue
                ' gives Nothing for a value not in the list, IndexOf(Nothing) gives -1, and -1
                ' clears the selection.
                CTipoReporte.SelectedIndex = CTipoReporte.Items.IndexOf(CTipoReporte.Items.FindByValue(Trim(Lector("TipoReporte"))))
                CRepGas.SelectedIndex = CRepGas.Items.IndexOf(CRepGas.Items.FindByValue(Lector("RepGas")))
                CTipoOpcion.SelectedIndex = CTipoOpcion.Items.IndexOf(CTipoOpcion.Items.FindByValue(Lector("TipoOpcion")))
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
            Finally
                If Lector IsNot Nothing Then Lector.Close()
                If Conexion IsNot Nothing Then Conexion.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Nothing is saved here. For an Alta no row exists yet, because the insert happens only in
    ''' Aceptar.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/reportes/reportespersonalizados/listar_formatos_reportes.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' The trimmed text is written back, so a description of only spaces counts as empty and
        ' the saved description has no outer spaces.
        CDescripcion.Text = CDescripcion.Text.Trim
        If CDescripcion.Text = "" Then
            Mensaje.alert("Escriba la descripcion del reporte")
            Exit Sub
        End If

        Dim Conexion As SqlConnection = Nothing
        Dim Comando As New SqlCommand
        Dim MiConsulta As String = ""
        Try
            Conexion = New SqlConnection(Application("Conexion"))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The parameters are added once and serve both statements of each branch. A statement
        ' ignores any parameter it does not name.
        Try
            Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comando.Parameters.AddWithValue("@Detallado", If(ChkDetallado.Checked, 1, 0))
            Comando.Parameters.AddWithValue("@TipoReporte", CTipoReporte.SelectedItem.Value)
            Comando.Parameters.AddWithValue("@RepGas", CRepGas.SelectedItem.Value)
            Comando.Parameters.AddWithValue("@TipoOpcion", CTipoOpcion.SelectedItem.Value)
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            ' An empty number means Alta. The row is inserted with the literal 'SP' as its
            ' procedure.
            If CNumFormatoReporte.Text = "" Then
                MiConsulta = "Insert Into TFormatosReportes (Descripcion, Detallado, TipoReporte, Procedimiento, RepGas, TipoOpcion) " & _
                             "Values (@Descripcion, @Detallado, @TipoReporte, 'SP', @RepGas, @TipoOpcion)"
                Comando.CommandText = MiConsulta
                Comando.ExecuteNonQuery()
                ' Run on the same open connection right after the insert, @@IDENTITY gives the
                ' identity value that insert generated. Storing it in CNumFormatoReporte puts the
                ' new number in the redirect below.
                MiConsulta = "Select @@IDENTITY as ident"
                Comando.CommandText = MiConsulta
                CNumFormatoReporte.Text = Comando.ExecuteScalar()
                ' The log text is cut to 100 characters. The prefix takes 31 of them, so from an
                ' 80-character description the first 69 characters are kept.
                MiConsulta = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, Left('Alta de Formato Personalizado: ' + @Descripcion, 100))"
            Else
                MiConsulta = "Update TFormatosReportes Set Descripcion = @Descripcion, Detallado = @Detallado, TipoReporte = @TipoReporte, " & _
                             "RepGas = @RepGas, TipoOpcion = @TipoOpcion Where NumFormatoReporte = @NumFormatoReporte"
                ' Only the update names @NumFormatoReporte. Its value is the text in
                ' CNumFormatoReporte, which the server converts for the comparison.
                Comando.Parameters.AddWithValue("@NumFormatoReporte", CNumFormatoReporte.Text)
                Comando.CommandText = MiConsulta
                Comando.ExecuteNonQuery()
                ' This prefix takes 32 characters, leaving 68 for the description.
                MiConsulta = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, Left('Modif de Formato Personalizado: ' + @Descripcion, 100))"
            End If
            ' One call runs the log insert for both branches. No transaction joins it to the
            ' earlier statement, so if this insert fails the format stays saved and the user still
            ' lands on the error page.
            Comando.CommandText = MiConsulta
            Comando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
        Finally
            Conexion.Close()
        End Try

        ' The redirect sits after End Try because Response.Redirect ends the request by throwing
        ' ThreadAbortException, and the Catch above would turn that into an error-page redirect.
        ' "SQL" goes to the procedure page and any other type goes to the columns page. Both
        ' receive the format number.
        If CTipoReporte.SelectedItem.Value = "SQL" Then
            Response.Redirect("/privivan/reportes/reportespersonalizados/nuevo_reporte_SQL.aspx?NumFormatoReporte=" & CNumFormatoReporte.Text)
        Else
            Response.Redirect("/privivan/reportes/reportespersonalizados/nuevo_reporte_personalizado3.aspx?NumFormatoReporte=" & CNumFormatoReporte.Text)
        End If
    End Sub

End Class
