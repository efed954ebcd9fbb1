Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Partial Class alta_usuario
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No lo modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. It resolves the session's identifier, then checks
    ''' permission 42 for it. Only on the first load does it fill the status list and the option
    ''' list. The identifier must be stored before the check, because Permiso reads it back from
    ''' Session("idenvalidar").
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The value is derived from the client's remote address and kept in session state for
            ' later helpers of this request and later ones.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The current session value is passed in and then replaced by the result, so each load
            ' refreshes it. Mode 1 is used here, while BtnLeer_Click uses mode 2.
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copying the value into the idenvalidar field lets it come back on postback, where
            ' BtnLeer_Click reads it as Request("idenvalidar").
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Response.Redirect with a single argument ends the request, so the permission check
            ' below does not run after this failure. The same holds for every Catch in this page.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim usuario As New ClassSelvoto
        ' Permiso returns a code: 0 redirects to the error page with database and server details.
        ' -1 and 2 put three messages in session and send the user to selvoto.asp. 1 continues the
        ' load.
        Select Case usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 42)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta de Usuario"
                Session("mensaje3") = "Opcion: Editar Usuario"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                ' Only on success are the caller's short name and user number known.
                ' CNumUsuarioMaster is then used as the source user for the option list and the
                ' audit entry.
                LUsuario.Text = usuario.SobreNombre
                CNumUsuarioMaster.Text = usuario.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' The lists are filled only on first load, so a postback keeps the user's selections
        ' through view state instead of rebinding them.
        If Not (Page.IsPostBack()) Then
            Dim Conexion As SqlConnection = Nothing
            Dim Adap As SqlDataAdapter
            Dim Coman As New SqlCommand
            Dim DS As New DataSet
            Dim DR As SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim Con As String = Application("Conexion")

            '-- Open connection.
            Try
                Conexion = New SqlConnection(Con)
                Conexion.Open()
                Coman.Connection = Conexion
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Status 2 is excluded from the list, so a new user can never be created with it
                ' from this page.
                Sql = "Select EstadoOper, RTrim(LTrim(Descripcion)) as Descripcion From TTEstadoOper Where EstadoOper not in (2)"
                Adap = New SqlDataAdapter(Sql, Conexion)
                Adap.Fill(DS, "TTEstadoOper")
                CEstadoOper.DataSource = DS.Tables("TTEstadoOper").DefaultView
                CEstadoOper.DataBind()
                ' FindByText returns Nothing when no item reads "ACTIVO". IndexOf then gives -1,
                ' and the list is left with no selection.
                CEstadoOper.SelectedIndex = CEstadoOper.Items.IndexOf(CEstadoOper.Items.FindByText("ACTIVO"))
            Catch
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=22&error=" + QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            '---- Crear Lista de Opciones del Usuario al cual se le Crearan las Opciones ------
            Try
                ' Only options that the logged-in user already holds are offered, so a creator
                ' cannot hand out options they lack.
                Sql = "Select * From TOpciones Where Opcion in (Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuario)"
                Coman.CommandTimeout = TimeOutCommand
                Coman.CommandText = Sql
                Coman.Parameters.Clear()
                Coman.Parameters.AddWithValue("@NumUsuario", CNumUsuarioMaster.Text)
                DR = Coman.ExecuteReader()
                Dim k As Integer
                Dim desc As String
                While DR.Read()
                    Dim Opcion As ListItem
                    desc = ""
                    ' Nivel controls the indentation: with Nivel 2 and Descripcion "Ventas" the
                    ' item text becomes "..Ventas". With Nivel 0 the loop does not run and no dots
                    ' are added.
                    For k = 1 To CInt(DR.Item("Nivel"))
                        desc = desc + "."
                    Next
                    desc = desc + DR.Item("Descripcion")
                    Opcion = New ListItem(desc, DR.Item("Opcion"))
                    OpcionesDisp.Items.Add(Opcion)
                End While
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Usuario que esta Asigando Opciones: " + CNumUsuarioMaster.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' The reader must be closed before the connection, and this runs on both success
                ' and failure.
                If DR IsNot Nothing Then DR.Close()
                '-- Close connection.
                Conexion.Close()
                Conexion = Nothing
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Creates the user in one transaction on one connection. The steps are: check the identifier,
    ''' insert into TUsuarios, read the new number, bind the identifier to it, copy permitted
    ''' options, and write an audit entry. A failure in any step after the transaction opens rolls
    ''' back and redirects, so none of the rows persist.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Conexion As SqlConnection = Nothing
        Dim Sql As String = ""
        Dim Con As String = Application("Conexion")

        Dim Coman As SqlCommand
        Coman = New SqlCommand
        Dim DR As SqlDataReader = Nothing
        Dim indice As Integer
        Dim ident As Integer
        Dim temp As Array
        Dim tt As SqlTransaction = Nothing

        Dim prodaut As Array
        Dim listaproductos As String
        Dim conProductos As Boolean = False
        Dim conCombustibles As Boolean = False
        Dim conVales As Boolean = False
        Dim conServicios As Boolean = False
        Dim vfechacadena As String = ""

        listaproductos = ""
        vfechacadena = ""
        ' ProductosAut carries codes 0 to 3 for the checked product types. They become a
        ' four-character flag string in fixed order: products, fuels, vouchers, services. For
        ' example, "1,3" gives "0101", and no recognised codes give "0000".
        prodaut = Split(Request("ProductosAut"), ",")
        For indice = 0 To UBound(prodaut)
            If prodaut(indice) = "0" Then
                conProductos = True
            End If
            If prodaut(indice) = "1" Then
                conCombustibles = True
            End If
            If prodaut(indice) = "2" Then
                conVales = True
            End If
            If prodaut(indice) = "3" Then
                conServicios = True
            End If
        Next

        If conProductos Then
            listaproductos = listaproductos & "1"
        Else
            listaproductos = listaproductos & "0"
        End If

        If conCombustibles Then
            listaproductos = listaproductos & "1"
        Else
            listaproductos = listaproductos & "0"
        End If

        If conVales Then
            listaproductos = listaproductos & "1"
        Else
            listaproductos = listaproductos & "0"
        End If

        If conServicios Then
            listaproductos = listaproductos & "1"
        Else
            listaproductos = listaproductos & "0"
        End If


        ' The expiry is built by adding CDias days, and then the hours and minutes of CHoras, to a
        ' fixed base date. CHoras is read by position: for "05:30", Left gives "05" and Right
        ' gives "30". So CDias "10" yields the base date plus 10 days, 5 hours and 30 minutes,
        ' which FechaHora then formats.
        vfechacadena = DateAdd(DateInterval.Day, CDbl(CDias.Text), CDate("28-01-1979"))
        vfechacadena = DateAdd(DateInterval.Hour, CDbl(Left(CHoras.Text, 2)), CDate(vfechacadena))
        vfechacadena = DateAdd(DateInterval.Minute, CDbl(Right(CHoras.Text, 2)), CDate(vfechacadena))
        vfechacadena = FechaHora(vfechacadena)

        '-- Open connection.
        Try
            Conexion = New SqlConnection(Con)
            Conexion.Open()
            ' Every later command reuses Coman with this transaction assigned, which keeps all of
            ' the writes in the same unit of work.
            tt = Conexion.BeginTransaction()
            Coman.Connection = Conexion
            Coman.Transaction = tt
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' This is an existence check. If no row has this identifier with TLocalizacionId of 1
            ' or less, Read returns False. Reading the item then throws, and the user goes to
            ' error 359 before anything is inserted.
            Sql = "Select * From TIdentificadores Where TLocalizacionId<=1 and Identificador=@Identificador"
            Coman.CommandTimeout = TimeOutCommand
            Coman.CommandText = Sql
            Coman.Parameters.Clear()
            Coman.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
            DR = Coman.ExecuteReader()
            DR.Read()
            Sql = DR.Item("Identificador")
            DR.Close()
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        DR.Close()

        ' Set DateFormat dmy is sent in the same batch as the insert, so the formatted expiry
        ' string is interpreted day-first.
        Sql = "Set DateFormat dmy " & _
        "Insert Into TUsuarios (Identificador, Nombre, SobreNombre, EstadoOper, TiposProductos, FechaCadMovs, Clave, Opciones) " & _
        "Values (@Identificador, @Nombre, @SobreNombre, @EstadoOper, @TiposProductos, @FechaCadMovs, @Clave, @Opciones)"

        Coman.CommandTimeout = TimeOutCommand
        Coman.CommandText = Sql
        Coman.Parameters.Clear()
        Coman.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        Coman.Parameters.AddWithValue("@Nombre", CNombre.Text)
        Coman.Parameters.AddWithValue("@SobreNombre", CSobreNombre.Text)
        Coman.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedItem.Value.ToString)
        Coman.Parameters.AddWithValue("@TiposProductos", listaproductos)
        Coman.Parameters.AddWithValue("@FechaCadMovs", vfechacadena)
        ' Only the encrypted form of the password entered in CClave is stored.
        Coman.Parameters.AddWithValue("@Clave", encripta.encriptar(Me.CClave.Text))
        Coman.Parameters.AddWithValue("@Opciones", COpciones.Text)
        Try
            Coman.ExecuteNonQuery()
        Catch
            tt.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=105&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            Coman.CommandTimeout = TimeOutCommand
            ' This reads the last identity value produced on this connection, which is the new
            ' TUsuarios row. The value becomes ident, the new user's number, for the next three
            ' steps.
            Coman.CommandText = "Select @@IDENTITY as ident"
            Coman.Parameters.Clear()
            DR = Coman.ExecuteReader()
            DR.Read()
            ident = CInt(DR.Item("ident"))
            DR.Close()
        Catch
            tt.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1004&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The identifier is moved to location 7 and linked to the new user through NumProp.
            ' This is the same identifier that was checked as free above.
            Sql = "Update TIdentificadores set TLocalizacionId = 7, NumProp = " & ident.ToString & " Where Identificador = @Identificador and Identificador <> '0000000000000000'"
            Coman.CommandTimeout = TimeOutCommand
            Coman.CommandText = Sql
            Coman.Parameters.Clear()
            Coman.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
            Coman.ExecuteNonQuery()
        Catch
            tt.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=373&ref=" + CIdentificador.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        ' ------------------- Actualizar Opciones --------------------------------
        temp = Split(Request("OpcionesAut"), ",")
        ' Options arrive as a comma-separated list. The insert is conditional: an option is copied
        ' only if the creating user holds it. Any other option inserts zero rows without raising
        ' an error.
        For indice = 0 To temp.Length - 1
            Try
                Coman.CommandTimeout = TimeOutCommand
                Coman.CommandText = "Insert Into TOpcionesAut Select " & ident.ToString & ",@Opcion Where Exists (Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuario and Opcion = @Opcion)"
                Coman.Parameters.Clear()
                Coman.Parameters.AddWithValue("@Opcion", temp.GetValue(indice).ToString)
                Coman.Parameters.AddWithValue("@NumUsuario", CNumUsuarioMaster.Text)
                Coman.ExecuteNonQuery()
            Catch
                tt.Rollback()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=11900&ref=" + temp.GetValue(indice).ToString + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        Next

        Try
            ' The entry records the creator in NumUsuario and the new user in NumUsu. The name is
            ' cut to 43 characters, so with the 17-character prefix the description is at most 60
            ' characters.
            Sql = "Insert Into TBitacora (NumUsuario, NumUsu, Descripcion) Values (@NumUsuario," & ident.ToString & ",@Descripcion)"
            Coman.CommandTimeout = TimeOutCommand
            Coman.CommandText = Sql
            Coman.Parameters.Clear()
            Coman.Parameters.AddWithValue("@NumUsuario", CNumUsuarioMaster.Text)
            Coman.Parameters.AddWithValue("@Descripcion", "Alta de Usuario: " & Left(CNombre.Text, 43))
            Coman.ExecuteNonQuery()
        Catch
            tt.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Alta de Usuario: " + CNombre.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Nothing from this method is visible to other connections until the commit. The
            ' Finally block closes the connection whether the commit succeeds or fails.
            tt.Commit()
        Catch
            tt.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=144&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' The success summary uses the same three session messages and the same redirect to
        ' selvoto.asp as the permission denials in Page_Load.
        Session("mensaje1") = "Alta de Usuario"
        Session("mensaje2") = "Nombre: " & CNombre.Text
        Session("mensaje3") = "Nombre Corto: " & CSobreNombre.Text
        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
    End Sub

    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            ' Mode 2 reads with the posted idenvalidar field instead of the session value. The
            ' result fills CIdentificador, which BtnAceptar_Click later checks and binds to the
            ' new user.
            CIdentificador.Text = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub

End Class
