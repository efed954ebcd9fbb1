Imports System.Data.SqlClient
Imports System
Imports System.Web



Partial Class nuevo_reporte_SQL
    Inherits System.Web.UI.Page


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The report format number arrives on the request and is kept in this control, which is
        ' the key for the row read on first load and for the row updated in BtnAceptar_Click.
        CNumFormatoReporte.Text = Request("NumFormatoReporte")

        Try
            'Conexion con Radectron
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))

            ' The identifier is rebuilt on every request from the session values and the posted
            ' idenvalidar2 value, then stored back in the session and copied into the hidden field
            ' so the next post carries it.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            ' Response.Redirect ends the response by throwing, so nothing after this line runs
            ' when the identifier cannot be obtained.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Inicio DEL Codigo para Permisos
        Dim Persona As New ClassSelvoto

        ' Permission code 63 is checked on every request, postbacks included. Only 1 lets the page
        ' load with the user's nickname shown; -1 and 2 leave messages in the session for the
        ' operations page, and 0 goes to the error page. Any other value falls through and the
        ' page continues.
        Select Case Persona.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case Is = 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case Is = -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Formatos Archivo Texto"
                Session("mensaje3") = "Opcion: Reportes Texto"

                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case Is = 1
                LUsuario.Text = Persona.SobreNombre
            Case Is = 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"

                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

        End Select
        'Final de código de Permisos de persona


        If Not (Page.IsPostBack) And CNumFormatoReporte.Text <> "" Then
            ' The single command and connection serve three reads in order: the center list, the
            ' format row, then the procedure text. The parameters are cleared before each
            ' parameterized one.
            Dim Comando As New SqlCommand
            Dim Conexion As SqlConnection = Nothing

            Dim MiConsulta As String = ""
            Dim MiConexion As String = Application("Conexion")

            Try
                Conexion = New SqlConnection(MiConexion)
                Conexion.Open()
                Comando.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Dim MiReader As SqlDataReader = Nothing
            Try
#Region "Llenar listado de Centros WS"
            Try
                ' Center 0 and rows whose description is exactly 'BORRADO.' are left out, so a
                ' stored NumCentroWS of 0 never matches a list item.
                MiConsulta = "Select NumCentro, Descripcion From TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = MiConsulta
                MiReader = Comando.ExecuteReader()

                ddNumCentroWS.DataSource = MiReader
                ddNumCentroWS.DataBind()

                'Cerrando objetos
                MiReader.Close()
            Catch er As Exception
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
            End Try
#End Region

            Try
                MiConsulta = "Select	NumFormatoReporte, Descripcion, Detallado, Procedimiento, RPT, " _
                           & "NumCentroWS, UrlWS From TFormatosReportes Where NumFormatoReporte = @NumFormatoReporte"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumFormatoReporte", CNumFormatoReporte.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = MiConsulta
                MiReader = Comando.ExecuteReader()
                ' The result of Read is not checked. If no row matches the number, the first field
                ' access throws, and the Catch sends the user to the error page.
                MiReader.Read()
                CDescripcion.Text = Trim(MiReader("Descripcion"))
                ' The checkbox is only ever cleared here and never set, so a "1" leaves it in
                ' whatever state it already has.
                If MiReader("Detallado") <> "1" Then
                    ChkDetallado.Checked = False
                End If
                CProcedimiento.Text = Trim(MiReader("Procedimiento"))
                CRPT.Text = Trim(MiReader("RPT"))

                ' A stored center of 0 with a non-empty URL selects URL mode, which is radio index
                ' 1. A non-zero center selects center mode, index 0. When the center is 0 and the
                ' URL is empty, the web-service controls are left untouched.
                If MiReader("NumCentroWS") = 0 Then
                    If MiReader("UrlWS").ToString.Trim <> "" Then
                        chkNumCentroWS.Checked = True
                        rbSistemaVELLARO.SelectedIndex = 1
                        txtUrlWS.Text = MiReader("UrlWS").ToString.Trim

                        CambiochkNumCentroWS()
                    End If
                Else
                    chkNumCentroWS.Checked = True
                    rbSistemaVELLARO.SelectedIndex = 0
                    ' FindByValue gives Nothing when the center is not in the list. IndexOf then
                    ' returns -1, which leaves the dropdown with no selection.
                    ddNumCentroWS.SelectedIndex = ddNumCentroWS.Items.IndexOf(ddNumCentroWS.Items.FindByValue(MiReader("NumCentroWS")))

                    CambiochkNumCentroWS()
                End If

                'Cerrando objetos
                MiReader.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
            End Try
            'Procedimiento
            If CProcedimiento.Text = "SP" Then
                CProcedimiento.Text = ""
            Else
                Try
                    MiConsulta = "Exec sp_helptext @objname"
                    Comando.Parameters.Clear()
                    Comando.Parameters.AddWithValue("@objname", CProcedimiento.Text)
                    Comando.CommandTimeout = Variables.TimeOutCommand
                    Comando.CommandText = MiConsulta
                    MiReader = Comando.ExecuteReader()
                    ' sp_helptext returns the definition as many text rows, which are joined in
                    ' order into one string.
                    Do While MiReader.Read
                        CProcedimientoDetalle.Text += MiReader("Text")
                    Loop
                    CProcedimientoDetalle.Text = CProcedimientoDetalle.Text.Trim()
                    ' Anything before the first "CREATE", or before "ALTER" if no "CREATE" is
                    ' found, is cut off. For example, "-- note CREATE PROC x" of length 21 has
                    ' "CREATE" at index 8, and Right keeps its last 13 characters, "CREATE PROC
                    ' x". If neither word appears, the text is kept unchanged.
                    If CProcedimientoDetalle.Text.IndexOf("CREATE") = -1 Then
                        If CProcedimientoDetalle.Text.IndexOf("ALTER") = -1 Then
                            'Error
                        Else
                            CProcedimientoDetalle.Text = Right(CProcedimientoDetalle.Text, CProcedimientoDetalle.Text.Length - CProcedimientoDetalle.Text.IndexOf("ALTER"))
                        End If
                    Else
                        CProcedimientoDetalle.Text = Right(CProcedimientoDetalle.Text, CProcedimientoDetalle.Text.Length - CProcedimientoDetalle.Text.IndexOf("CREATE"))
                    End If
                Catch
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
                End Try
            End If
            Finally
                ' This Finally also runs when a Catch above redirects, because the redirect
                ' throws. The reader and connection are therefore closed on those paths too.
                If MiReader IsNot Nothing Then MiReader.Close()
                Conexion.Close()
            End Try
            Conexion = Nothing
        End If

    End Sub


    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        CProcedimientoDetalle.Text = CProcedimientoDetalle.Text.Trim()
        ' The configured procedure name must appear somewhere in the edited text. If the name is
        ' empty, as in the "SP" case, IndexOf returns 0 and the check passes.
        If CProcedimientoDetalle.Text.IndexOf(CProcedimiento.Text) = -1 Then
            LResultados.Text = "El Procedimiento que se quiere ingresar o modificar no es el mismo que se tiene configurado " _
                             & "para este Reporte Personalizado"
            Exit Sub
        End If
        ' The text was trimmed just above, so its first six characters are the leading keyword.
        ' For example, "alter procedure" gives "alter ", which trims and uppercases to "ALTER" and
        ' is accepted.
        If UCase(Trim(Left(CProcedimientoDetalle.Text, 6))) <> "CREATE" And UCase(Trim(Left(CProcedimientoDetalle.Text, 6))) <> "ALTER" Then
            LResultados.Text = "La primera Linea de codigo debe ser CREATE PROCEDURE o ALTER PROCEDURE<br />Verifique que el codigo este completo"
            Exit Sub
        End If

        Dim MiComando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing

        Dim MiConsulta As String = ""
        Dim MiConexion As String = Application("Conexion")
        Dim NumCentroWS As Integer = 0

        Try
            Conexion = New SqlConnection(MiConexion)
            Conexion.Open()
            MiComando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
        Try
            ' Both tables are dropped, if they exist as user tables, before the format row is
            ' updated and the procedure script runs, all on the same connection.
            MiConsulta = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportes]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                                 " Drop Table [dbo].[TMovsReportes] " & _
                                 " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesSuma]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                                 " Drop Table [dbo].[TMovsReportesSuma]"
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = MiConsulta
            MiComando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
        End Try

        Try
            ' In center mode the URL is cleared and the selected center's value is saved.
            ' Otherwise NumCentroWS stays 0 and the URL text is saved as it is. Any error here is
            ' swallowed, which also leaves 0.
            If ddNumCentroWS.Enabled Then
                txtUrlWS.Text = ""
                NumCentroWS = ddNumCentroWS.SelectedItem.Value
            End If
        Catch ex As Exception

        End Try

        Try
            ' The format row is updated before the procedure script runs. A script that fails
            ' afterwards therefore still leaves the new RPT and web-service values saved.
            MiConsulta = "Update TFormatosReportes Set Procedimiento = @Procedimiento, RPT = @RPT " & _
                            ", NumCentroWS = @NumCentroWS, UrlWS = @UrlWS" & _
                         " Where NumFormatoReporte = @NumFormatoReporte"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@Procedimiento", CProcedimiento.Text)
            MiComando.Parameters.AddWithValue("@RPT", CRPT.Text.Trim)
            MiComando.Parameters.AddWithValue("@NumCentroWS", NumCentroWS)
            MiComando.Parameters.AddWithValue("@UrlWS", txtUrlWS.Text.Trim)
            MiComando.Parameters.AddWithValue("@NumFormatoReporte", CNumFormatoReporte.Text)

            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = MiConsulta
            MiComando.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiConsulta))
        End Try
        Try
            MiComando.Parameters.Clear()
            ' The edited text is sent as the whole command with no parameters, so the database
            ' compiles the CREATE or ALTER exactly as written.
            MiConsulta = CProcedimientoDetalle.Text
            MiComando.CommandTimeout = Variables.TimeOutCommand
            MiComando.CommandText = MiConsulta
            MiComando.ExecuteNonQuery()
            LResultados.Text = ""
        Catch
            ' A failing script shows its error on the page instead of redirecting, so the user can
            ' correct the text and submit again.
            LResultados.Text = Err.Description
        End Try
        Finally
            Conexion.Close()
        End Try


        ' The page returns to the format list only when the script succeeded and cleared the
        ' result label.
        If LResultados.Text = "" Then
            Response.Redirect("/privivan/reportes/reportespersonalizados/listar_formatos_reportes.aspx")
        End If

    End Sub

    Protected Sub chkNumCentroWS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNumCentroWS.CheckedChanged
        CambiochkNumCentroWS()
    End Sub
    Protected Sub rbSistemaVELLARO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSistemaVELLARO.SelectedIndexChanged
        CambiorbSistemaVELLARO()
    End Sub

    ''' <summary>
    ''' This runs on load after the saved mode is applied, and whenever the checkbox changes. It
    ''' enables all three controls and then lets the radio choice disable one of the two inputs.
    ''' </summary>
    Protected Sub CambiochkNumCentroWS()
        If chkNumCentroWS.Checked = True Then
            rbSistemaVELLARO.Enabled = True
            ddNumCentroWS.Enabled = True
            txtUrlWS.Enabled = True

            CambiorbSistemaVELLARO()
        Else
            rbSistemaVELLARO.Enabled = False
            ddNumCentroWS.Enabled = False
            txtUrlWS.Enabled = False
        End If
    End Sub

    Protected Sub CambiorbSistemaVELLARO()
        ' The string value of the selected item is compared with the numbers. A value of 1 enables
        ' only the center list, and 2 enables only the URL box. Any other value changes nothing.
        Select Case rbSistemaVELLARO.SelectedItem.Value
            Case 1
                ddNumCentroWS.Enabled = True

                txtUrlWS.Enabled = False
            Case 2
                ddNumCentroWS.Enabled = False
                txtUrlWS.Enabled = True

        End Select
    End Sub
End Class
