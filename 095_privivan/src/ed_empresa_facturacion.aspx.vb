Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient


Partial Class ed_empresa_facturacion
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' On every request, Page_Load first refreshes the validation identifier, then checks the
    ''' user's privileges, and only on the first GET fills the state list, the company fields and
    ''' the magnetic band list from the database; BtnAceptar_Click later relies on those controls
    ''' still holding what was loaded here.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Introducir aquí el código de usuario para inicializar la página

        '**************Validando Referencia a la Página con el Id de Validación*********************
        Try

            ' Both values are kept in Session; the identifier is also copied to the hidden field
            ' idenvalidar, and every redirect back to the company list carries that hidden value.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous Session value and the posted idenvalidar2 are passed in together with
            ' Session("IDSession"); any exception from either call sends the user to the error
            ' page with err=1100.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")

        Catch
            ' Response.Redirect ends the request, so nothing below runs once a redirect here or in
            ' any later branch is taken.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '*******************************************************************************************

        Me.CNumEmpresa.Text = Request("NumEmpresa")

        ' The company number comes straight from the query string, and both the page load and the
        ' save use it as the key for TEmpresas and TIDBandaMagnetica.
        Dim selvoto As ClassSelvoto = New ClassSelvoto()

        ' Privilege codes are tried in the order 79, 77, 75, 73, 99: a result of 1 grants access
        ' and fills the user labels, 2 shows the suspended-user message, 0 goes to the error page,
        ' and -1 falls through to the next code. Any other result matches no branch, and the page
        ' simply continues.
        Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 79)
            Case 0
                ' The reference in the error URL names the database and server taken from
                ' Application state.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 77)
                    Case 0
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case -1
                        Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 75)
                            Case 0
                                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                            Case -1
                                Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 73)
                                    Case 0
                                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                                    Case -1
                                        Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 99)
                                            Case 0
                                                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                                            ' Reached only when all five codes returned -1, so the
                                            ' user is sent to the message page with the
                                            ' denied-privilege texts.
                                            Case -1
                                                ' The four Session messages are read by
                                                ' selvoto_operacion.aspx; mensaje4 is set to an
                                                ' empty string so that no text from an earlier
                                                ' message remains.
                                                Session("mensaje1") = "Usuario no tiene Privilegios"
                                                Session("mensaje2") = "Privilegio Denegado: Alta Empresa de Facturacion"
                                                Session("mensaje3") = "Opcion: Facturacion Rapida"
                                                Session("mensaje4") = ""
                                                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                            Case 1
                                                ' CNumUsuario is filled here and later written to
                                                ' TBitacora as the user who made the change.
                                                Me.LUsuario.Text = selvoto.SobreNombre
                                                Me.CNumUsuario.Text = selvoto.NumUsuario
                                            Case 2
                                                Session("mensaje1") = "Usuario Suspendido"
                                                Session("mensaje2") = "Pongase en Contacto con"
                                                Session("mensaje3") = "el Administrador del Sistema"
                                                Session("mensaje4") = ""
                                                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                        End Select
                                    Case 1
                                        Me.LUsuario.Text = selvoto.SobreNombre
                                        Me.CNumUsuario.Text = selvoto.NumUsuario
                                    Case 2
                                        Session("mensaje1") = "Usuario Suspendido"
                                        Session("mensaje2") = "Pongase en Contacto con"
                                        Session("mensaje3") = "el Administrador del Sistema"
                                        Session("mensaje4") = ""
                                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                                End Select
                            Case 1
                                Me.LUsuario.Text = selvoto.SobreNombre
                                Me.CNumUsuario.Text = selvoto.NumUsuario
                            Case 2
                                Session("mensaje1") = "Usuario Suspendido"
                                Session("mensaje2") = "Pongase en Contacto con"
                                Session("mensaje3") = "el Administrador del Sistema"
                                Session("mensaje4") = ""
                                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                        End Select
                    Case 1
                        Me.LUsuario.Text = selvoto.SobreNombre
                        Me.CNumUsuario.Text = selvoto.NumUsuario
                    Case 2
                        Session("mensaje1") = "Usuario Suspendido"
                        Session("mensaje2") = "Pongase en Contacto con"
                        Session("mensaje3") = "el Administrador del Sistema"
                        Session("mensaje4") = ""
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                End Select
            Case 1
                Me.LUsuario.Text = selvoto.SobreNombre
                Me.CNumUsuario.Text = selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

        End Select


        ' Loading only when the request is not a postback keeps the user's edits, because
        ' Page_Load runs before the button click handlers and reloading would overwrite the posted
        ' values.
        If Not Page.IsPostBack Then
            Dim cn As SqlConnection = Nothing
            Dim cm As SqlCommand = New SqlCommand
            Dim rd As SqlDataReader = Nothing
            Dim sAccessBD As String
            Dim da As SqlDataAdapter = Nothing
            Dim ds As DataSet
            Dim sCommand As String = ""

            'Abrir la Conexion	
            sAccessBD = Application("Conexion")
            'Abrir la Conexion
            Try
                ' If the connection cannot be opened, the user is redirected to the error page and
                ' the queries below never run.
                cn = New SqlConnection(sAccessBD)
                cn.Open()
                cm.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                'Llenado de Arreglo para el DropList de Estados desde la Tabla Estados
                sCommand = "Select * From TEstados"
                ' The adapter and DataSet created here are reused further down for the magnetic
                ' band query.
                da = New SqlDataAdapter(sCommand, cn)
                ds = New DataSet
                da.Fill(ds, "TEstados")
                CEstado.DataTextField = "Descripcion"
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = ds.Tables("TEstados").DefaultView
                CEstado.DataBind()
                ' A blank item is put at index 0 so the list can show no state; it has both text
                ' and value " ".
                CEstado.Items.Insert(0, " ")
            Catch
                'Se Envía a la Página de Error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=20&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
            End Try


            'Llenar campos de Datos
            Try
                cm.Connection = cn
                sCommand = "Select NumEmpresa, RazonSocial, Siglas, Direccion, Ciudad, Estado, Colonia, CodigoPostal, RFC, CURP, Telefono, Fax, Email, CodAccesoRem From TEmpresas Where NumEmpresa = @NumEmpresa"
                ' The company number is passed as a parameter taken from the text box, which was
                ' filled from the query string.
                cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)

                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = sCommand
                rd = cm.ExecuteReader()

                ' Only the first row is read; if the company does not exist, reading the columns
                ' throws and the Catch sends the user to the error page with err=160.
                rd.Read()
                Me.CNumEmpresa.Text = rd("NumEmpresa")
                Me.CRazonSocial.Text = Trim(rd("RazonSocial"))
                Me.CSiglas.Text = Trim(rd("Siglas"))
                Me.CDireccion.Text = Trim(rd("Direccion"))
                Me.CCiudad.Text = Trim(rd("Ciudad"))
                ' FindByValue returns Nothing when the stored state is not in the list, and then
                ' no item matches the index lookup.
                Me.CEstado.SelectedIndex = Me.CEstado.Items.IndexOf(Me.CEstado.Items.FindByValue(rd("Estado")))
                Me.CColonia.Text = Trim(rd("Colonia"))
                Me.CCodigoPostal.Text = Trim(rd("CodigoPostal"))
                Me.CCodAccesoRem.Text = Trim(rd("CodAccesoRem"))
                ' The stored RFC is split into the first 13 characters and the last 5, each
                ' trimmed; for an 18-character value the two parts cover it exactly with no
                ' overlap.
                Me.CRFC.Text = Trim(Microsoft.VisualBasic.Left(rd("RFC"), 13)).Trim
                Me.CRFC2.Text = Trim(Microsoft.VisualBasic.Right(rd("RFC"), 5)).Trim
                Me.CCURP.Text = Trim(rd("CURP"))
                Me.CTelefono.Text = Trim(rd("Telefono"))
                Me.CFax.Text = Trim(rd("Fax"))
                Me.CEmail.Text = Trim(rd("email"))

            Catch
                'Se Envía a la Página de Error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Me.CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
            Finally
                ' The reader is closed here so the same connection can run the next adapter query.
                rd.Close()
            End Try
            '---------------------------------------------------------------------------------------
            'Constuir el DataSet Dependiente DSIDBandaMagnetica
            '--------------------------------------------------------------------------------------------
            Try
                ' Each list value is built as "number#ID#0#0#0", for example NumIDBandaMagnetica
                ' 12 and ID "ABC" give "12#ABC#0#0#0"; LTrim removes the padding that STR adds to
                ' the left of the number.
                sCommand = "Select 	RTrim(LTrim(Str(NumIDBandaMagnetica)))+'#'+RTrim(LTrim(IDBandaMagnetica))+'#0#0#0' as Value, IDBandaMagnetica From TIDBandaMagnetica Where NumEmpresa = @NumEmpresa"
                ' The adapter from the state query is reused, so only its text is swapped and the
                ' parameter added; the new table goes into the same DataSet under its own name.
                da.SelectCommand.CommandText = sCommand
                da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
                'Introducir datos en el DataSet
                da.Fill(ds, "IDBandasMagneticas")
                Me.IDBandasMagneticas.DataTextField = "IDBandaMagnetica"
                Me.IDBandasMagneticas.DataValueField = "Value"
                Me.IDBandasMagneticas.DataSource = ds.Tables("IDBandasMagneticas").DefaultView
                Me.IDBandasMagneticas.DataBind()

            Catch
                'Se Envía a la Página de Error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Numero de Empresa: " + Me.CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
            Finally
                ' The connection closes here whether or not the band query succeeded.
                rd.Close()
                cn.Close()
                cn = Nothing
            End Try
            '--------------------------------------------------------------------------------------------
        End If

    End Sub

    ''' <summary>
    ''' Saving runs in one transaction on one connection: a duplicate check, the company update, a
    ''' sync of the magnetic band rows with the posted list, and a log entry, then a commit and a
    ''' return to the company list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing
        Dim cm As SqlCommand
        Dim tran As SqlTransaction = Nothing
        Dim sAccessBD As String
        Dim sCommand As String
        Dim rd As SqlDataReader = Nothing
        Dim i As Integer
        Dim j As Integer


        ' One command object is reused for every statement, which is why Parameters.Clear is
        ' called before each new set of parameters.
        cm = New SqlCommand
        sCommand = ""
        sAccessBD = Application("Conexion")
        'Juntar las dos partes del RFC
        Dim RFC As String
        ' The two RFC text boxes are joined with one space only when the first part has 12
        ' characters or fewer; for example "ABC123456XYZ" and "A1B2C" give "ABC123456XYZ A1B2C"
        ' (18 characters), while a 13-character first part is joined directly.
        If Len(Me.CRFC.Text) <= 12 Then
            RFC = Me.CRFC.Text & " " & Me.CRFC2.Text
        Else
            RFC = Me.CRFC.Text & Me.CRFC2.Text
        End If

        '--------------------------------------------------------------------------------------------
        'Abrir la Conexión	
        cn = New SqlConnection(sAccessBD)
        cn.Open()
        ' The transaction starts before the duplicate check, so the check and every write below
        ' run inside it.
        tran = cn.BeginTransaction

        cm.Connection = cn
        cm.Transaction = tran
        ' The batch returns one row: the RazonSocial, Siglas and RFC columns hold the number of
        ' another company that already uses the same value, or NULL when none does; TipoEmpresa
        ' and Saldo are read for this company.
        cm.CommandText = _
            "Select 	RazonSocial=(Select NumEmpresa From TEmpresas Where NumEmpresa <> @NumEmpresa and RazonSocial=@RazonSocial" & _
            "), Siglas=(Select NumEmpresa From TEmpresas Where NumEmpresa <> @NumEmpresa and Siglas=@Siglas" & _
            "),RFC=(Select NumEmpresa From TEmpresas Where NumEmpresa <> @NumEmpresa and RFC=@RFC" & _
            "), TipoEmpresa=(Select TipoEmpresa From TEmpresas Where NumEmpresa = @NumEmpresa" & _
            "), Saldo=(Select Saldo From TEmpresas	Where NumEmpresa = @NumEmpresa)"
        cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
        cm.Parameters.AddWithValue("@RazonSocial", Me.CRazonSocial.Text)
        cm.Parameters.AddWithValue("@Siglas", Me.CSiglas.Text)
        cm.Parameters.AddWithValue("@RFC", RFC)

        ' sCommand always holds the SQL being run so the error page can show it.
        sCommand = cm.CommandText()
        cm.CommandTimeout = Variables.TimeOutCommand
        rd = cm.ExecuteReader()
        ' IsNumeric is False for a NULL column, so each test below fails only when another company
        ' already owns the value.
        rd.Read()

        'Valida si el RFC ya ha sido dado de Alta----------------------------------------------------------
        If IsNumeric(rd("RazonSocial")) Then
            ' On a duplicate, the reader and connection are closed and the handler exits with a
            ' message; nothing has been written yet, so closing without a commit loses no changes.
            sCommand = rd("Razonsocial")
            rd.Close()
            cn.Close()
            cn = Nothing
            Me.LError.Text = "RAZON SOCIAL YA EXISTE, CAMBIELA E INTENTE DE NUEVO"
            Me.LError.Visible = True
            Exit Sub
        End If

        If IsNumeric(rd("Siglas")) Then
            sCommand = rd("Siglas")
            rd.Close()
            cn.Close()
            cn = Nothing
            Me.LError.Text = "SIGLAS YA EXISTE, CAMBIELA E INTENTE DE NUEVO"
            Me.LError.Visible = True
            Exit Sub
        End If

        If IsNumeric(rd("RFC")) Then
            sCommand = rd("RFC")
            rd.Close()
            cn.Close()
            cn = Nothing
            Me.LError.Text = "RFC YA EXISTE, CAMBIELO E INTENTE DE NUEVO"
            Me.LError.Visible = True
            Exit Sub
        End If
        '--------------------------------------------------------------------------------

        rd.Close()

        ' The update batch begins by setting the session date format to day-month-year and then
        ' overwrites every editable company field for this NumEmpresa.
        cm.CommandText = "Set DateFormat dmy " & _
        "Update TEmpresas Set RazonSocial = @RazonSocial" & _
             ", Siglas = @Siglas" & _
             ", Direccion = @Direccion" & _
             ", Colonia = @Colonia" & _
             ", Estado = @Estado" & _
             ", Ciudad = @Ciudad" & _
             ", CodigoPostal = @CodigoPostal" & _
             ", Telefono = @Telefono" & _
             ", Fax = @Fax" & _
             ", RFC = @RFC" & _
             ", CURP = @CURP" & _
             ", email = @email" & _
             ", CodAccesoRem = @CodAccesoRem" & _
             " Where NumEmpresa = @NumEmpresa"
        cm.Parameters.Clear()
        cm.Parameters.AddWithValue("@RazonSocial", Me.CRazonSocial.Text.Trim)
        cm.Parameters.AddWithValue("@Siglas", Me.CSiglas.Text.Trim)
        cm.Parameters.AddWithValue("@Direccion", Me.CDireccion.Text.Trim)
        cm.Parameters.AddWithValue("@Colonia", Me.CColonia.Text.Trim)
        ' If the blank first state item is chosen, its value " " is stored.
        cm.Parameters.AddWithValue("@Estado", Me.CEstado.SelectedItem.Value.ToString)
        cm.Parameters.AddWithValue("@Ciudad", Me.CCiudad.Text.Trim)
        cm.Parameters.AddWithValue("@CodigoPostal", Me.CCodigoPostal.Text.Trim)
        cm.Parameters.AddWithValue("@Telefono", Me.CTelefono.Text.Trim)
        cm.Parameters.AddWithValue("@Fax", Me.CFax.Text.Trim)
        ' Trim removes only the outer spaces, so the space joining the two RFC parts stays in the
        ' stored value.
        cm.Parameters.AddWithValue("@RFC", RFC.Trim)
        cm.Parameters.AddWithValue("@CURP", Me.CCURP.Text.Trim)
        cm.Parameters.AddWithValue("@email", Me.CEmail.Text.Trim)
        cm.Parameters.AddWithValue("@CodAccesoRem", Me.CCodAccesoRem.Text.Trim)
        cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)

        sCommand = cm.CommandText()
        cm.CommandTimeout = Variables.TimeOutCommand
        Try
            cm.ExecuteNonQuery()
        Catch
            ' On failure the transaction is rolled back before the redirect, so the company row
            ' keeps its old values.
            tran.Rollback()
            'Se Envía a la Página de Error
            Response.Redirect(Application("PaginaError") + "?back=-1&err=240&ref=" + Me.CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
        End Try
        '--------------------------------------------------------------------------------------------

        Dim Arr As Arreglos = New Arreglos
        ' StrWhere starts as "0" so the IN list is never empty; for posted values 12, -1 and 15 it
        ' becomes "0,12,15".
        Dim StrWhere As String = (New Char() {"0"})

        'Barriendo IDBandasMagneticas para actualizar, borrar y agregar
        If Request("IDBandasMagneticas") <> "" Then
            ' The posted list of band entries is parsed by the three Arreglos calls; below, Values
            ' holds each entry's number and Desripcions its text.
            Arr.Descripcion(Request("IDBandasMagneticas"))
            Arr.Value(Request("IDBandasMagneticas"))
            Arr.Codigo(Request("IDBandasMagneticas"))
            'Construir String para sentencia IN del SQL
            For i = 0 To Arr.Values.Length - 1
                ' An entry of -1 marks a band that has no row yet, so it is left out of the
                ' keep-list along with any non-numeric value.
                If (Not Arr.Values.GetValue(i) = -1) And IsNumeric(Arr.Values.GetValue(i)) Then
                    StrWhere = StrWhere & "," & Arr.Values.GetValue(i).ToString
                End If
            Next
            cm.CommandTimeout = Variables.TimeOutCommand
            ' Rows of this company whose number is not in the keep-list are deleted, which removes
            ' bands the user took off the list.
            cm.CommandText = "Delete TIDBandaMagnetica Where NumIDBandaMagnetica Not In (" & StrWhere & ") and NumEmpresa = @NumEmpresa"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
            cm.ExecuteNonQuery()

            For j = 0 To Arr.Values.Length - 1
                ' Entries with -1 are inserted as new rows for the company; all others update the
                ' text of the existing row that has that number and belongs to this company.
                If Arr.Values.GetValue(j) = -1 Then
                    Try
                        cm.CommandTimeout = Variables.TimeOutCommand
                        cm.CommandText = "Insert Into TIDBandaMagnetica (IDBandaMagnetica, Numempresa) values (@IDBandaMagnetica, @NumEmpresa)"
                        cm.Parameters.Clear()
                        ' The new band text is trimmed before the insert, while the update below
                        ' stores the text as posted.
                        cm.Parameters.AddWithValue("@IDBandaMagnetica", Arr.Desripcions.GetValue(j).ToString.Trim)
                        cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
                        cm.ExecuteNonQuery()
                    Catch
                        tran.Rollback()
                        'Se Envía a la Página de Error
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + Arr.Desripcions.GetValue(j).ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
                    End Try
                Else
                    Try
                        cm.CommandTimeout = Variables.TimeOutCommand
                        cm.CommandText = "Update TIDBandaMagnetica Set IDBandaMagnetica = @IDBandaMagnetica" & _
                                         " Where NumIDBandaMagnetica = @NumIDBandaMagnetica and NumEmpresa = @NumEmpresa"
                        cm.Parameters.Clear()
                        cm.Parameters.AddWithValue("@IDBandaMagnetica", Arr.Desripcions.GetValue(j).ToString)
                        cm.Parameters.AddWithValue("@NumIDBandaMagnetica", Arr.Values.GetValue(j).ToString)
                        cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
                        cm.ExecuteNonQuery()
                    Catch
                        tran.Rollback()
                        'Se Envía a la Página de Error
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + Arr.Desripcions.GetValue(j).ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
                    End Try
                End If
            Next
        Else
            ' When the posted list is empty, every band row of this company is deleted.
            Try
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = "Delete TIDBandaMagnetica Where NumEmpresa = @NumEmpresa"
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
                cm.ExecuteNonQuery()
            Catch
                tran.Rollback()
                'Se Envía a la Página de Error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
            End Try

        End If
        '--------------------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------------------------------
        'Actualizar la Bitacora y Cerrar la Conexión
        '--------------------------------------------------------------------------------------------
        Try
            ' The log text is "Modif de Empresa: " (18 characters) plus at most the first 42
            ' characters of the company name, so it never exceeds 60 characters.
            sCommand = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) " & _
                        "Values (@NumUsuario, @NumEmpresa, @Descripcion)"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            cm.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
            cm.Parameters.AddWithValue("@Descripcion", "Modif de Empresa: " & Microsoft.VisualBasic.Left(Me.CRazonSocial.Text, 42))
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = sCommand
            cm.ExecuteNonQuery()
        Catch
            tran.Rollback()
            'Se Envía a la Página de Error
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificar Empresa: " + Me.CRazonSocial.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
        End Try

        Try
            ' The commit makes the company update, the band changes and the log entry visible
            ' together; any earlier failure has already rolled all of them back.
            tran.Commit()

        Catch
            tran.Rollback()
            'Se Envía a la Página de Error
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
        Finally
            ' The connection is closed after either the commit or the rollback, before the
            ' redirect back to the company list.
            cn.Close()
            cn = Nothing
        End Try
        'Regresa a la Página Principal
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & Me.idenvalidar.Value)

    End Sub


    ''' <summary>
    ''' Cancel goes back to the company list without touching the database, carrying the same opcion
    ''' and validation identifier as a successful save.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & Me.idenvalidar.Value)
    End Sub

End Class
