' Edits one voucher print format: it loads the format's header fields and a grid listing every
' voucher element with its position in this format, and saves both back. Page_Load checks the
' caller's identifier and privilege 137 on every request, but fills the grid only on the first
' load. The grid's edit commands and BtnAceptar_Click work against that grid. BtnAceptar_Click
' writes the header, the checked element positions, the deletion of unchecked positions and a log
' entry inside one transaction. The format number is read from the request on every request, and
' every query is keyed by it.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class formato_vales
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs before Load and only calls InitializeComponent, which has an empty body.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    ''' <summary>
    ''' The identifier check comes first because the permission check below uses
    ''' Session("idenvalidar"). If any step of the identifier check throws, the user is sent to the
    ''' error page with err=1100.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-- Se valida Identificador Personal
        Try
            ' Rebuilds the session's CadenaLID from the client's remote address on every request.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier returned here replaces the session value. It is also copied into the
            ' hidden field, so BtnCancelar_Click can pass it back to the list page.
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '-- Fin Validacion
        CNumFormatoVale.Text = Request("NumFormatoVale")
        Dim CSelvoto = New ClassSelvoto
        ' Permiso returns a status for privilege 137. A value of 0 sends the user to the error
        ' page with database and server names. A value of -1 (no privilege) or 2 (suspended user)
        ' fills mensaje1-4 and goes to the configuration page. A value of 1 shows the user's
        ' nickname and keeps the user number, which the log insert needs later. Any other value
        ' falls through without redirecting.
        Select Case CSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 137)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Administrar Vales"
                Session("mensaje3") = "Opcion: Formato Vales"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = CSelvoto.SobreNombre
                CNumUsuario.Text = CSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' Binding only on the first load lets postbacks keep the grid's checkboxes, text boxes and
        ' dropdowns from view state. BtnAceptar_Click then reads what the user typed, not the
        ' stored values.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If

    End Sub

    ''' <summary>
    ''' Reloads the header fields and the element grid from the database over one connection. Any
    ''' failure redirects to the error page with the failing SQL.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim ConexionLocal As SqlClient.SqlConnection = Nothing
        Dim ComandoLocal As New SqlClient.SqlCommand
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim ConsultaSQL As String
        Dim CadConexion As String = CType(Application("Conexion"), String)
        Dim DS As DataSet
        Dim Renglon As Integer

        ConsultaSQL = ""
        Try
            ConexionLocal = New SqlClient.SqlConnection(CadConexion)
            ConexionLocal.Open()
            ComandoLocal.Connection = ConexionLocal
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            'Se carga el Formato
            ConsultaSQL = "Select NumFormatoVale, Descripcion, TamanoVale, Inicio From TTFormatoVale Where NumFormatoVale  = @NumFormatoVale"
            ComandoLocal.CommandTimeout = TimeOutCommand
            ComandoLocal.CommandText = ConsultaSQL
            ComandoLocal.Parameters.Clear()
            ComandoLocal.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
            Reader = ComandoLocal.ExecuteReader
            ' The result of Read is not checked. When no format matches, the first column access
            ' throws, and the Catch closes everything and redirects with back=-2.
            Reader.Read()
            CFormatoVale.Text = Trim(CType(Reader("Descripcion"), String))
            CTamanoVale.Text = Trim(CStr(Reader("TamanoVale")))
            CInicio.Text = Trim(CStr(Reader("Inicio")))
            Reader.Close()
        Catch
            If Reader IsNot Nothing Then Reader.Close()
            ConexionLocal.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try
        Try
            'Se cargan los elementos del formato
            ConsultaSQL = "Select " & vbTab & "TElementosVale.NumElementoVale, Descripcion = LTrim(RTrim(TElementosVale.Descripcion)), TElementosVale.Tipo, " & _
                            "Renglon=isnull((Select Renglon From TPosVale Where NumElementoVale = TElementosVale.NumElementoVale and NumFormatoVale = @NumFormatoVale),0), " & _
                            "Columna=isnull((Select Columna From TPosVale Where NumElementoVale = TElementosVale.NumElementoVale and NumFormatoVale = @NumFormatoVale),0), " & _
                            "Tamano =isnull((Select Tamano  From TPosVale Where NumElementoVale = TElementosVale.NumElementoVale and NumFormatoVale = @NumFormatoVale),0), " & _
                            "Alineacion=isnull((Select Alineacion From TPosVale Where NumElementoVale = TElementosVale.NumElementoVale and NumFormatoVale = @NumFormatoVale),0)" & _
                            "From TElementosVale"

            AdaptadorDatos = New SqlClient.SqlDataAdapter(ConsultaSQL, ConexionLocal)
            AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
            DS = New DataSet
            AdaptadorDatos.Fill(DS, "TElementosVale")
            DatosElementosVale.DataSource = DS.Tables("TElementosVale").DefaultView
            DatosElementosVale.DataBind()

            ' Adjusts each bound row after DataBind, because the template controls exist only once
            ' binding is done. Column 8's text 1 selects the first alignment option and 2 selects
            ' the second; any other value leaves the dropdown's default.
            For Renglon = 0 To DatosElementosVale.Items.Count - 1
                If DatosElementosVale.Items(Renglon).Cells(8).Text = 1 Then
                    CType(DatosElementosVale.Items(Renglon).FindControl("CAlineacion"), DropDownList).SelectedIndex = 0
                ElseIf DatosElementosVale.Items(Renglon).Cells(8).Text = 2 Then
                    CType(DatosElementosVale.Items(Renglon).FindControl("CAlineacion"), DropDownList).SelectedIndex = 1
                End If

                ' A row value of 0 means the element has no position in this format, so its
                ' checkbox is cleared. This is how BtnAceptar_Click later knows to delete it.
                If CType(DatosElementosVale.Items(Renglon).FindControl("CRenglon"), TextBox).Text = 0 Then
                    CType(DatosElementosVale.Items(Renglon).FindControl("ChkAgregarElemento"), CheckBox).Checked = False
                End If
                ' Column 2's text is kept only when column 9 equals 3; in every other row it is
                ' blanked. Both comparisons convert the cell text to a number.
                If DatosElementosVale.Items(Renglon).Cells(9).Text <> 3 Then
                    DatosElementosVale.Items(Renglon).Cells(2).Text = ""
                End If
            Next

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        Finally
            ' Runs after both the success path and the redirect in the Catch, so the connection
            ' opened for this bind is always closed here.
            ConexionLocal.Close()
            ConexionLocal = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Saves the whole page in one transaction. Each failing step rolls back, closes the connection
    ''' and redirects to the error page, so no partial change to the header or positions is kept.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim ConexionLocal As SqlClient.SqlConnection = Nothing
        Dim ComandoLocal As New SqlClient.SqlCommand
        Dim Transaccion As SqlClient.SqlTransaction = Nothing
        Dim ConsultaSQL As String = ""
        Dim CadConexion As String = CType(Application("Conexion"), String)
        Dim Renglon As Integer
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim CadenaElementosSinAgregar As String = ""
        Dim Tamano As Integer
        Dim Columna As Integer
        Dim Renglon1 As Integer
        Dim Alineacion As Integer
        Dim Res As String
        Dim Errores As Array
        Dim Formato As String


        '----- Se inicia Conexión y Transacción -----
        Try
            ConexionLocal = New SqlClient.SqlConnection(CadConexion)
            ConexionLocal.Open()
            Transaccion = ConexionLocal.BeginTransaction
            ComandoLocal.Connection = ConexionLocal
            ComandoLocal.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' An empty start value is saved as 27.
        If CInicio.Text = "" Then
            CInicio.Text = "27"
        End If
        'se actualiza la información del formato
        Try
            ConsultaSQL = "Update TTFormatoVale Set  " & _
                            " Descripcion = @Descripcion," & _
                            " TamanoVale = @TamanoVale," & _
                            " Inicio = @Inicio " & _
                            " Where NumFormatoVale = @NumFormatoVale"
            ComandoLocal.CommandTimeout = TimeOutCommand
            ComandoLocal.CommandText = ConsultaSQL
            ComandoLocal.Parameters.Clear()
            ComandoLocal.Parameters.AddWithValue("@Descripcion", CFormatoVale.Text)
            ComandoLocal.Parameters.AddWithValue("@TamanoVale", CTamanoVale.Text)
            ComandoLocal.Parameters.AddWithValue("@Inicio", CInicio.Text)
            ComandoLocal.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
            ComandoLocal.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            ConexionLocal.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=130&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try


        '------------------------- Se actualizan los elementos del formato  ----------------------
        For Renglon = 0 To DatosElementosVale.Items.Count - 1
            If CType(DatosElementosVale.Items(Renglon).FindControl("ChkAgregarElemento"), CheckBox).Checked = True Then
                ' An insert is tried first. If it throws, the Catch writes the same values with an
                ' Update of the existing row for this format and element. Only when that also
                ' throws is the transaction rolled back. Text that cannot convert to an integer
                ' makes both attempts throw, which ends in the rollback.
                Try
                    Renglon1 = CType(DatosElementosVale.Items(Renglon).FindControl("CRenglon"), TextBox).Text
                    Columna = CType(DatosElementosVale.Items(Renglon).FindControl("CColumna"), TextBox).Text
                    Tamano = CType(DatosElementosVale.Items(Renglon).FindControl("CTamano"), TextBox).Text
                    ' The alignment saved is the value of the selected dropdown item, not its
                    ' index.
                    Alineacion = CType(DatosElementosVale.Items(Renglon).FindControl("CAlineacion"), DropDownList).SelectedItem.Value
                    ConsultaSQL = "Insert Into TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) values (@NumFormatoVale,@NumElementoVale," & Renglon1.ToString & "," & Columna.ToString & "," & Tamano.ToString & "," & Alineacion.ToString & ")"
                    ComandoLocal.CommandTimeout = TimeOutCommand
                    ComandoLocal.CommandText = ConsultaSQL
                    ComandoLocal.Parameters.Clear()
                    ComandoLocal.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
                    ComandoLocal.Parameters.AddWithValue("@NumElementoVale", DatosElementosVale.Items(Renglon).Cells(0).Text)
                    ComandoLocal.ExecuteNonQuery()
                Catch
                    Try
                        Renglon1 = CType(DatosElementosVale.Items(Renglon).FindControl("CRenglon"), TextBox).Text
                        Columna = CType(DatosElementosVale.Items(Renglon).FindControl("CColumna"), TextBox).Text
                        Tamano = CType(DatosElementosVale.Items(Renglon).FindControl("CTamano"), TextBox).Text
                        Alineacion = CType(DatosElementosVale.Items(Renglon).FindControl("CAlineacion"), DropDownList).SelectedItem.Value

                        ConsultaSQL = "Update TPosVale set Renglon = " & Renglon1.ToString & ", Columna = " & Columna.ToString & ", Tamano  = " & Tamano.ToString & ", Alineacion = " & Alineacion.ToString & " Where NumElementoVale = @NumElementoVale and NumFormatoVale = @NumFormatoVale"
                        ComandoLocal.CommandTimeout = TimeOutCommand
                        ComandoLocal.CommandText = ConsultaSQL
                        ComandoLocal.Parameters.Clear()
                        ComandoLocal.Parameters.AddWithValue("@NumElementoVale", DatosElementosVale.Items(Renglon).Cells(0).Text)
                        ComandoLocal.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
                        ComandoLocal.ExecuteNonQuery()
                    Catch
                        Transaccion.Rollback()
                        ConexionLocal.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
                    End Try
                End Try
            Else
                ' Builds a comma-separated list of unchecked element numbers. For example,
                ' unchecked elements 4 and 7 give "4,7".
                If CadenaElementosSinAgregar <> "" Then
                    CadenaElementosSinAgregar = CadenaElementosSinAgregar & ","
                End If
                CadenaElementosSinAgregar = CadenaElementosSinAgregar & DatosElementosVale.Items(Renglon).Cells(0).Text
            End If
        Next

        'Se borran los elementos que no fueron seleccionados en el formato
        If CadenaElementosSinAgregar <> "" Then
            Try
                ConsultaSQL = "Delete From TPosVale Where NumElementoVale in (" & CadenaElementosSinAgregar & ") and NumFormatoVale = @NumFormatoVale"
                ComandoLocal.CommandTimeout = TimeOutCommand
                ComandoLocal.CommandText = ConsultaSQL
                ComandoLocal.Parameters.Clear()
                ComandoLocal.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
                ComandoLocal.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                ConexionLocal.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
            End Try
        End If

        '-- Bitácora en TBitacora
        Try
            ' The log entry runs inside the same transaction as the edits, so a failed log entry
            ' also undoes them. Only the first 31 characters of the format description are logged
            ' after the format number.
            ConsultaSQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,@Descripcion)"
            ComandoLocal.CommandTimeout = TimeOutCommand
            ComandoLocal.CommandText = ConsultaSQL
            ComandoLocal.Parameters.Clear()
            ComandoLocal.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ComandoLocal.Parameters.AddWithValue("@Descripcion", "Modif Formato Vale: " & CNumFormatoVale.Text & " " & Left(CFormatoVale.Text, 31))
            ComandoLocal.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            ConexionLocal.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificacion de Formato de Vale: " + CFormatoVale.Text + "&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try
        ' Commit makes every write above permanent. If the commit fails it is rolled back and the
        ' user is redirected. Finally closes the connection in both cases.
        Try
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=140&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        Finally
            ConexionLocal.Close()
            ConexionLocal = Nothing
        End Try

        Res = ""
        Try
            Select Case Res
                Case "0" 'Conexión fallida
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
                Case "1" 'Query mal formulado
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
                Case Else
                    Formato = Server.MapPath(Application("FolderFacturas") + "ValePrevio.txt")
            End Select
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try

        ' Res is split on ":". When the first part is "Error", an alert shows the second part.
        ' Otherwise the user returns to the formats list with MostrarVale=1.
        Errores = Split(Res, ":")
        If Errores(0) = "Error" Then
            Mensaje.alert("ERROR, se esta empalmando una o varias cadenas de texto. Error en: " + Errores(1))
        Else
            Response.Redirect("/privivan/vales/formatos/formatos.aspx?MostrarVale=1")
        End If

    End Sub

    ''' <summary>
    ''' Leaves without saving and returns to the list, carrying the identifier from the hidden
    ''' field.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/vales/formatos/formatos.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' Puts the clicked row into edit mode and reloads from the database. Any unsaved checkbox or
    ''' position changes in the grid are replaced by the stored values.
    ''' </summary>
    Private Sub DatosElementosVale_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosElementosVale.EditCommand
        DatosElementosVale.EditItemIndex = e.Item.ItemIndex
        DoDataBind()
    End Sub


    ''' <summary>
    ''' Leaves edit mode and reloads, dropping the row's unsaved text.
    ''' </summary>
    Private Sub DatosElementosVale_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosElementosVale.CancelCommand
        DatosElementosVale.EditItemIndex = -1
        DoDataBind()
    End Sub


    ''' <summary>
    ''' Saves only the edited element's description, right away and outside any transaction, so it
    ''' does not wait for BtnAceptar. The Where clause uses only NumElementoVale, so the new
    ''' description shows in every format's grid for that element.
    ''' </summary>
    Private Sub DatosElementosVale_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosElementosVale.UpdateCommand
        Dim ConexionLocal As SqlClient.SqlConnection = Nothing
        Dim ComandoLocal As New SqlClient.SqlCommand
        Dim ConsultaSQL As String = ""
        Dim CadConexion As String = CType(Application("Conexion"), String)

        '----- Se inicia Conexión -----
        Try
            ConexionLocal = New SqlClient.SqlConnection(CadConexion)
            ConexionLocal.Open()
            ComandoLocal.Connection = ConexionLocal
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ConsultaSQL = "Update TElementosVale Set " & _
                           "Descripcion = @Descripcion " & _
                           "Where NumElementoVale = @NumElementoVale"
            ComandoLocal.CommandTimeout = TimeOutCommand
            ComandoLocal.CommandText = ConsultaSQL
            ' The description is trimmed before it is saved. The parameters are not cleared first
            ' because this command is new in this handler.
            ComandoLocal.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcion"), TextBox).Text))
            ComandoLocal.Parameters.AddWithValue("@NumElementoVale", e.Item.Cells(0).Text)
            ComandoLocal.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        Finally
            ConexionLocal.Close()
            ConexionLocal = Nothing
        End Try

        ' Edit mode must be cleared before the reload, so that DoDataBind renders every row in
        ' normal mode again.
        DatosElementosVale.EditItemIndex = -1
        DoDataBind()

    End Sub

#End Region

End Class
