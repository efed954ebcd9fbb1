Partial Public Class ventas_manuales_contado
    Inherits System.Web.UI.Page


    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Page_Load and calls the designer's InitializeComponent, which is empty here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        ' El Diseñador de Web Forms requiere esta llamada.
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Page_Load refreshes the audit and identity values in session, checks the user's privilege,
    ''' and on the first request fills the three drop-down lists that BtnAceptar_Click later reads.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Para Auditoría
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The returned identifier is stored in session and copied into the idenvalidar page
            ' control, so it travels with each postback as idenvalidar2 for the next call.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))

        Catch
            ' Response.Redirect ends the current response, so a failure here stops the load at the
            ' error page.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Session("adaptador") holds the session ID, and BtnAceptar_Click uses it to find the
            ' station number in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + _
             Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim mPermisos As New ClassSelvoto

        ' The result is handled by value: 0 sends the user to the database error page, -1 means no
        ' privilege, 1 allows the page, and 2 means the user is suspended. Any other value matches
        ' no case, and loading continues.
        Select Case mPermisos.Permiso(Application("Conexion"), Session("idenvalidar"), PRIVILEGIOS.ABONO_CARGO_A_DESPACHADOR)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                    ", Servidor: " + Application("Servidor") + "&error=" + _
                                    Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ventas Manul de Contado"
                Session("mensaje3") = "Opcion: Cargo y Abono a Despachador"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' CNumUsuario is filled only when the user is allowed, and BtnAceptar_Click passes
                ' it to the stored procedure as @NumUsuario.
                LUsuario.Text = mPermisos.SobreNombre
                CNumUsuario.Text = CStr(mPermisos.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        ' The lists are bound only on the first request, because binding them again on a postback
        ' would reset the items the user selected.
        If Not Page.IsPostBack Then


            Dim AdaptadorDatos As SqlClient.SqlDataAdapter
            Dim Con As SqlClient.SqlConnection = Nothing
            AdaptadorDatos = Nothing
            ' A single DataSet receives all three result sets, each under its own table name.
            Dim Rec As New DataSet
            Dim strQuery As String = ""
            Dim Conexion As String = CStr(Application.Item("Conexion"))

            Try
                Con = New SqlClient.SqlConnection(Conexion)
                Con.Open()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                    ", Servidor: " + Application("Servidor") + "&error=" + _
                                    Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Each list value packs the product number and type as "Producto#Tipo". Str() pads
                ' the number, so LTrim and RTrim strip the spaces: product 15 of type 1 becomes
                ' "15#1". Only types 0 and 1 are listed, and Tipo Desc puts type 1 first.
                strQuery = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+LTrim(RTrim(Str(Tipo))), " & _
                             "Descripcion From TProductos Where Producto > 0 and " & _
                             "Tipo in (0, 1) Order by Tipo Desc, Descripcion"
                AdaptadorDatos = New SqlClient.SqlDataAdapter(strQuery, Con)
                AdaptadorDatos.Fill(Rec, "TProductos")
                CProducto.DataTextField = "Descripcion"
                CProducto.DataValueField = "Producto"
                CProducto.DataSource = Rec.Tables("TProductos").DefaultView
                CProducto.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + _
                    Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Only dispatchers with EstadoOper 1, a positive number and a SobreNombre other
                ' than 'BORRADO.' are offered.
                strQuery = "Select NumDesp, SobreNombre From TDespachadores " & _
                    "Where NumDesp > 0 and EstadoOper in (1) and SobreNombre <> 'BORRADO.' " & _
                    "Order by SobreNombre"
                AdaptadorDatos = New SqlClient.SqlDataAdapter(strQuery, Con)
                AdaptadorDatos.Fill(Rec, "TDespachadores")
                CNumDespachador.DataTextField = "SobreNombre"
                CNumDespachador.DataValueField = "NumDesp"
                CNumDespachador.DataSource = Rec.Tables("TDespachadores").DefaultView
                CNumDespachador.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + _
                 Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                strQuery = "Select NumPosCarga, Descripcion From TPosCarga " & _
                    "Where NumPosCarga > 0 Order by NumPosCarga "
                AdaptadorDatos = New SqlClient.SqlDataAdapter(strQuery, Con)
                AdaptadorDatos.Fill(Rec, "TPosCarga")
                CNumPosCarga.DataTextField = "Descripcion"
                CNumPosCarga.DataValueField = "NumPosCarga"
                CNumPosCarga.DataSource = Rec.Tables("TPosCarga").DefaultView
                CNumPosCarga.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + _
                 Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Exit Sub
            Finally
                ' The connection shared by all three queries is closed only in this last block's
                ' Finally.
                Con.Close()
                Con = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' BtnAceptar_Click records a manual cash sale inside one transaction. It finds the station,
    ''' checks stock for type 0 products, calls VentaManualContado, then commits and shows the
    ''' movement.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim mCmd As New SqlClient.SqlCommand
        Dim mCon As SqlClient.SqlConnection = Nothing
        Dim mstrSQL As String = ""
        Dim myReader As SqlClient.SqlDataReader = Nothing
        Dim mConexion As String = CStr(Application.Item("Conexion"))
        Dim mNumEs As Int32
        Dim aCproducto As Array
        Dim mProducto As String
        Dim mTipoProducto As String
        Dim mTrans As SqlClient.SqlTransaction = Nothing

        ' The packed value is split back into its parts, and the type becomes the code sent to the
        ' procedure: "15#1" gives product "15" and type "10", while type 0 gives "20".
        aCproducto = Split(CProducto.SelectedItem.Value, "#")
        mProducto = CStr(aCproducto(0))
        mTipoProducto = CStr(aCproducto(1))
        If mTipoProducto = "1" Then
            mTipoProducto = "10"
        Else
            mTipoProducto = "20"
        End If

        Try
            mCon = New SqlClient.SqlConnection(mConexion)
            mCon.Open()
            ' Every later command runs on mCmd within this transaction, including the stock query,
            ' so any rollback undoes everything done in this click.
            mTrans = mCon.BeginTransaction

            mCmd.Connection = mCon
            mCmd.Transaction = mTrans

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                                    ", Servidor: " + Application("Servidor") + "&error=" + _
                                    Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            mstrSQL = "Select NumEs From TEstaciones " & _
             "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador)"
            mCmd.CommandTimeout = Variables.TimeOutCommand
            mCmd.CommandText = mstrSQL
            mCmd.Parameters.Clear()
            mCmd.Parameters.AddWithValue("@Identificador", CStr(Session("adaptador")))
            ' The reader is read without checking for a row. If the workstation identifier matches
            ' no station, reading NumEs throws, and the user is sent to error page 19.
            myReader = mCmd.ExecuteReader()
            myReader.Read()
            mNumEs = Trim(CStr(myReader.Item("NumEs")))
            myReader.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + _
               "&error=" + _
               Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '-----------------------------VALIDACION EXISTENCIAS----------------------------------
        Try

            ' Existencia is the stock of the product in display unit 1 of this station, and isnull
            ' makes it 0 when there is no row. The station number is an Int32, so it is written
            ' straight into the SQL, while the product goes in as a parameter.
            mstrSQL = "Select Descripcion, Producto, Tipo, " & _
             "Existencia=isnull((Select Existencia From TExistenciasProductos Where " & _
             "NumEs = " & mNumEs.ToString & " and NumExhibidorProductos = 1 and " & _
             "Producto = TProductos.Producto), 0) From TProductos Where " & _
             "Producto = @Producto"

            mCmd.CommandTimeout = Variables.TimeOutCommand
            mCmd.CommandText = mstrSQL
            mCmd.Parameters.Clear()
            mCmd.Parameters.AddWithValue("@Producto", mProducto)
            myReader = mCmd.ExecuteReader()
            myReader.Read()

            ' Stock is checked only for type 0 products. With Existencia 3 and CVolumen 5, the
            ' sale is refused with "Solo hay en existencia 3 piezas". And evaluates both sides, so
            ' a blank or non-numeric volume throws and is caught below.
            If myReader.Item("Tipo") = 0 And CDbl(myReader.Item("Existencia")) < CDbl(CVolumen.Text) Then
                ' mTipoProducto is reused here only to carry the stock figure into the message,
                ' because the redirect ends the click.
                mTipoProducto = CStr(myReader.Item("Existencia"))
                myReader.Close()
                mTrans.Rollback()
                ' Response.Redirect ends the response by raising ThreadAbortException. The filter
                ' on the Catch below keeps this redirect from being treated as an error.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=913&ref=Solo hay en existencia " + _
                     mTipoProducto + " piezas de este Producto")
            End If


        Catch ex As Exception When Not TypeOf ex Is Threading.ThreadAbortException
            myReader.Close()
            mTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + _
               Codificar.QuitarCambioDeLinea(Err.Description, mstrSQL))
        Finally
            myReader.Close()
        End Try

        Try

            ' Set DateFormat dmy applies to the batch that runs the procedure. The station number
            ' is concatenated into the call, the other values go in as string parameters, and the
            ' last argument is always 0.
            mstrSQL = "Set DateFormat dmy Exec VentaManualContado " & mNumEs.ToString() & _
                ", @NumDesp" & _
                ", @NumPosCarga" & _
                ", @NumUsuario" & _
                ", @Volumen" & _
                ", @Producto" & _
                ", @TipoProducto" & _
                ", 0 "

            mCmd.CommandTimeout = Variables.TimeOutCommand
            mCmd.CommandText = mstrSQL
            mCmd.Parameters.Clear()
            mCmd.Parameters.AddWithValue("@NumDesp", CNumDespachador.SelectedItem.Value.ToString())
            mCmd.Parameters.AddWithValue("@NumPosCarga", CNumPosCarga.SelectedItem.Value.ToString())
            mCmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            mCmd.Parameters.AddWithValue("@Volumen", CVolumen.Text)
            mCmd.Parameters.AddWithValue("@Producto", mProducto)
            mCmd.Parameters.AddWithValue("@TipoProducto", mTipoProducto)
            mCmd.ExecuteNonQuery()
        Catch
            ' If the procedure fails, everything done in the transaction is rolled back before the
            ' error page at 923 is shown.
            mTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=923&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, mstrSQL))
        End Try

        Try
            ' The sale is made permanent only here, and the connection is closed whether or not
            ' the commit succeeds.
            mTrans.Commit()
        Catch
            mTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=501&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, mstrSQL))
        Finally
            mCon.Close()
            mCon = Nothing
        End Try

        ' The summary is kept in session as well as shown on the page. The volume box is then
        ' cleared and focused for the next entry, while the lists keep their selections.
        Session("UltimoMovimiento") = "Venta Manual Contado: " & CNumDespachador.SelectedItem.Text & ", Volumen:" & _
                    CVolumen.Text & ", Producto:" & CProducto.SelectedItem.Text
        LUltimoMovimiento.Text = CStr(Session("UltimoMovimiento"))
        CVolumen.Text = ""
        Javascript.SetFocusControl("CVolumen", Page)

    End Sub

    ''' <summary>
    ''' Cancel leaves without touching the database and goes back to the operations page.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub


End Class
