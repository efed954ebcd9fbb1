Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

' Alta de un vehiculo en una empresa (/privivan/vehiculos/alta_vehiculo.aspx?NumEmpresa=, desde el boton Alta
' de listar_vehiculos y desde listar_alta_vehiculo). Los valores iniciales son los predeterminados para
' vehiculos de la empresa (alta_empresa); el identificador debe estar libre (TIdentificadores) y queda
' localizado en el vehiculo (TLocalizacionId 6), como lo hace la importacion.
Partial Class alta_vehiculo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Everything up to the permission check runs on each request, postbacks too, because Page_Load
    ''' fires before the button handlers. The form is filled only on the first request, first from
    ''' the catalogs and then from the company's stored defaults.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing
        Dim da As SqlDataAdapter, ds As New DataSet, Sql As String = ""

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The result is kept in session and in the hidden field idenvalidar, whose value the
            ' Cancel button appends at click time.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' 0 sends the user to the error page with the database and server names. -1 and 2 leave
        ' message lines in session for selvoto.asp, and only 1 fills the user labels.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 32)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Vehiculo"
                Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' BtnAceptar_Click writes this number into TBitacora, so it has to be set here on
                ' the postback as well.
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' On a postback the controls keep what the user typed; rebinding the catalogs here would
        ' reset every selection before BtnAceptar_Click reads them.
        If Page.IsPostBack Then Exit Sub
        Titulo.Text = "Alta de Vehiculo"
        ' Val turns a missing or non-numeric NumEmpresa into 0. The hidden field is read in the
        ' browser when the button is clicked, not when the page is built.
        BtnCancelar.Attributes("onclick") = "location='/privivan/vehiculos/listar_vehiculos.aspx?opcion=32&NumEmpresa=" & Val(Request("NumEmpresa")) & "&idenvalidar='+document.forma.idenvalidar.value;"
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try 'Catalogos
            Sql = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa Order by Descripcion"
            da = New SqlDataAdapter(Sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
            da.Fill(ds, "TDeptos")
            ' The catalog queries below take no parameters, so @NumEmpresa is removed before the
            ' adapter's command text is swapped.
            da.SelectCommand.Parameters.Clear()
            For Each Tabla As String In New String() {"TTEstadoOper", "TTipoPeriodo", "TTUnidadDeSaldo", "TTipoSaldo", "TTSecDespacho", "TProductos"}
                ' Table names come only from the fixed array above. For TProductos, rows with
                ' Producto 0 or below are left out of the list.
                Sql = "Select * From " & Tabla & If(Tabla = "TProductos", " Where Producto > 0", "")
                da.SelectCommand.CommandText = Sql
                da.Fill(ds, Tabla)
            Next
            ' Llenar shows each table's Descripcion column as the item text, so every catalog here
            ' must have one; the third argument names the value column.
            Llenar(CNumDepto, ds.Tables("TDeptos"), "NumDepto")
            Llenar(CEstadoOper, ds.Tables("TTEstadoOper"), "EstadoOper")
            Llenar(CTipoPeriodo, ds.Tables("TTipoPeriodo"), "TipoPeriodo")
            Llenar(CUnidadDeSaldo, ds.Tables("TTUnidadDeSaldo"), "UnidadDeSaldo")
            Llenar(CTipoSaldo, ds.Tables("TTipoSaldo"), "TipoSaldo")
            Llenar(CSecDespacho, ds.Tables("TTSecDespacho"), "SecDespacho")
            Llenar(ProductosAut, ds.Tables("TProductos"), "Producto")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try 'Datos predeterminados de la empresa para sus vehiculos
            Sql = "Select Siglas, RazonSocial, CargaMaxpVenta, CargaMaxPeriodo, TipoPeriodo, UnidadDeSaldo, TipoSaldo, SecDespVehi, FechaCaducidad, DiasAutSem, DiasAut, HorasAut From TEmpresas Where NumEmpresa = @NumEmpresa"
            ' This parameter stays on cmd and is reused by the authorized-products query further
            ' down.
            cmd.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            ' If no company matches, the first field access below throws and ends at error 169
            ' with NumEmpresa as ref.
            dr.Read()
            ' The company number shown comes from the query string, not from the row that was
            ' read.
            CNumEmpresa.Text = Val(Request("NumEmpresa"))
            CSiglas.Text = dr("Siglas")
            CRazonSocial.Text = dr("RazonSocial")
            ' TriState.False drops digit grouping, so 1234.5 shows as 1234.50. The same text is
            ' later parsed with the invariant culture.
            CCargaMax.Text = FormatNumber(dr("CargaMaxpVenta"), 2, , , TriState.False)
            CCargaMaxPeriodo.Text = FormatNumber(dr("CargaMaxPeriodo"), 2, , , TriState.False)
            ' A new vehicle always starts with zero credit; the company row read here has no
            ' column for it.
            CCreditoMax.Text = "0"
            CTipoPeriodo.SelectedValue = dr("TipoPeriodo").ToString
            CUnidadDeSaldo.SelectedValue = dr("UnidadDeSaldo").ToString
            CTipoSaldo.SelectedValue = dr("TipoSaldo").ToString
            CSecDespacho.SelectedValue = dr("SecDespVehi").ToString
            ' State 1 is preselected rather than taken from the company row.
            CEstadoOper.SelectedValue = "1"
            ' If the company has no expiry date, the field gets today plus one year in short date
            ' format; otherwise it gets the company's date.
            If IsDBNull(dr("FechaCaducidad")) Then CFechaCaducidad.Text = FormatDateTime(DateAdd(DateInterval.Year, 1, Now), DateFormat.ShortDate) Else CFechaCaducidad.Text = FormatDateTime(dr("FechaCaducidad"), DateFormat.ShortDate)
            ' These hidden fields carry DiasAutSem, DiasAut and HorasAut unchanged to the insert
            ' in BtnAceptar_Click.
            VarDiasAutorizadosSemanal.Value = dr("DiasAutSem").ToString
            VarDiasAutorizadosMensual.Value = dr("DiasAut").ToString
            VarHorasAutorizadas.Value = dr("HorasAut").ToString
            dr.Close()
            ' The company's own authorized products (TipoRegistro 'e') become the preselected
            ' ones. The FindByValue check skips any product missing from the list, such as those
            ' filtered out above.
            Sql = "Select Producto From TProductosAut Where TipoRegistro = 'e' and NumRegistro = @NumEmpresa"
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            While dr.Read()
                If ProductosAut.Items.FindByValue(dr("Producto").ToString) IsNot Nothing Then ProductosAut.Items.FindByValue(dr("Producto").ToString).Selected = True
            End While
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=169&ref=" + Request("NumEmpresa") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Closes the connection whether loading succeeded or a Catch redirected.
            cn.Close()
            cn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds a list control to a table, with Descripcion as the text and the named column as the
    ''' value.
    ''' </summary>
    Private Sub Llenar(ByVal Lista As ListControl, ByVal Tabla As DataTable, ByVal Valor As String)
        Lista.DataTextField = "Descripcion"
        Lista.DataValueField = Valor
        Lista.DataSource = Tabla.DefaultView
        Lista.DataBind()
    End Sub

    ''' <summary>
    ''' All writes share one transaction on one command: check the identifier, insert the vehicle,
    ''' read its new number, assign the identifier, insert the authorized products, log to
    ''' TBitacora, then commit. Each failing step rolls back and redirects, so no partial vehicle
    ''' remains.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing
        Dim tr As SqlTransaction = Nothing, Sql As String = "", NumVehiculo As Integer

        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Validar si el Identificador no esta en uso
        Sql = "Select Identificador From TIdentificadores Where TLocalizacionId <= 1 and Identificador = @Identificador"
        ' Parameters build up on cmd and are never cleared, so the @Identificador bound here is
        ' reused by the insert and by the identifier update.
        cmd.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        cmd.CommandTimeout = Variables.TimeOutCommand
        cmd.CommandText = Sql
        dr = cmd.ExecuteReader()
        ' No row means the identifier is unknown or its TLocalizacionId is above 1. The
        ' transaction is dropped and the user goes to error 359 with the identifier as ref.
        If Not dr.Read() Then
            dr.Close()
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text)
            Exit Sub
        End If
        dr.Close()

        Try
            ' Set DateFormat dmy runs in the same batch, so the expiry text from CFechaCaducidad
            ' is read day first.
            Sql = "Set DateFormat dmy Insert Into TVehiculos (Identificador, NumEmpresa, NumDepto, Placas, Descripcion, CargaMax, CreditoMax, EstadoOper, CargaMaxPeriodo, TipoPeriodo, SecDespacho, FechaCaducidad, UnidadDeSaldo, TipoSaldo, DiasAut, DiasAutSem, HorasAut) " & _
                  "Values (@Identificador, @NumEmpresa, @NumDepto, @Placas, @Descripcion, @CargaMax, @CreditoMax, @EstadoOper, @CargaMaxPeriodo, @TipoPeriodo, @SecDespacho, @FechaCaducidad, @UnidadDeSaldo, @TipoSaldo, @DiasAut, @DiasAutSem, @HorasAut)"
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedValue)
            cmd.Parameters.AddWithValue("@Placas", CPlacas.Text)
            cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            ' An amount that cannot be parsed throws here and is handled by this Catch like a
            ' failed insert, rolling back.
            cmd.Parameters.AddWithValue("@CargaMax", Decimal.Parse(CCargaMax.Text, System.Globalization.CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@CreditoMax", Decimal.Parse(CCreditoMax.Text, System.Globalization.CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedValue)
            cmd.Parameters.AddWithValue("@CargaMaxPeriodo", Decimal.Parse(CCargaMaxPeriodo.Text, System.Globalization.CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@TipoPeriodo", CTipoPeriodo.SelectedValue)
            cmd.Parameters.AddWithValue("@SecDespacho", CSecDespacho.SelectedValue)
            cmd.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Text)
            cmd.Parameters.AddWithValue("@UnidadDeSaldo", CUnidadDeSaldo.SelectedValue)
            cmd.Parameters.AddWithValue("@TipoSaldo", CTipoSaldo.SelectedValue)
            cmd.Parameters.AddWithValue("@DiasAut", VarDiasAutorizadosMensual.Value)
            cmd.Parameters.AddWithValue("@DiasAutSem", VarDiasAutorizadosSemanal.Value)
            cmd.Parameters.AddWithValue("@HorasAut", VarHorasAutorizadas.Value)
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=103&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' This runs on the same connection and transaction right after the insert, so
            ' @@IDENTITY returns the value that insert generated. Any other insert placed in
            ' between could change it.
            Sql = "Select @@IDENTITY as ident"
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            dr.Read()
            NumVehiculo = dr("ident")
            dr.Close()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1003&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        ' Added once, then reused by the identifier update, every product insert and the log
        ' entry.
        cmd.Parameters.AddWithValue("@NumVehiculo", NumVehiculo)

        Try 'Asignar el Identificador al Vehiculo
            ' Sets the identifier's location and owner, using the @Identificador already bound for
            ' the check.
            Sql = "Update TIdentificadores Set TLocalizacionId = 6, NumProp = @NumVehiculo Where Identificador = @Identificador and Identificador <> '0000000000000000'"
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=371&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try 'Productos Autorizados
            For Each Producto As ListItem In ProductosAut.Items
                If Producto.Selected Then
                    ' Each product gets its own parameter name, so value 3 gives @Producto3. The
                    ' shared command already holds the earlier ones, and a repeated name would be
                    ' a duplicate.
                    Sql = "Insert Into TProductosAut (TipoRegistro, NumRegistro, Producto) Values ('v', @NumVehiculo, @Producto" & Producto.Value & ")"
                    cmd.Parameters.AddWithValue("@Producto" & Producto.Value, Producto.Value)
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                End If
            Next
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=119&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' @NumEmpresa and @NumVehiculo are already on the command from the vehicle insert and
            ' the identity read.
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumVehiculo, @DescripcionBitacora)"
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' Only the first 42 characters of the description go after the fixed prefix.
            cmd.Parameters.AddWithValue("@DescripcionBitacora", "Alta de Vehiculo: " & Left(CDescripcion.Text, 42))
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Alta de Vehiculo: " + CDescripcion.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Nothing is saved until here; a failed commit is rolled back and reported as error
            ' 142.
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=142&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' Message lines for selvoto.asp, reached through the same redirect used for the permission
        ' messages.
        Session("mensaje1") = "Alta de Vehiculo"
        Session("mensaje2") = "Descripcion: " & CDescripcion.Text
        Session("mensaje3") = "Placas: " & CPlacas.Text
        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
    End Sub

    ''' <summary>
    ''' Fills the identifier box from ObtenerIdentificador in mode 2, passing the posted idenvalidar
    ''' instead of the session value. On this postback Page_Load has already refreshed the session.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub
End Class
