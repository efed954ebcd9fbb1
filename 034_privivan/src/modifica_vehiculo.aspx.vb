Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

' Modificacion de un vehiculo (/privivan/vehiculos/modifica_vehiculo.aspx?tipo=&NumEmpresa=&NumVehiculo=&idenvalidar=):
' tipo 1 desde listar_vehiculos, 2 desde listar_solo_vehiculos, 3 desde identificadores. Un identificador nuevo
' debe estar libre; el anterior queda sin asignar, como en modifica_despachador.
Partial Class modifica_vehiculo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The identifier refresh and permission check run on every request. On the first request only,
    ''' the form is filled from the catalogs, the vehicle row and its authorized products, and the
    ''' original identifier is kept for BtnAceptar_Click to compare.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing
        Dim da As SqlDataAdapter, ds As New DataSet, Sql As String = ""

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The result is kept in session and in the hidden idenvalidar, which Regresar puts
            ' into the return links.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' 0 sends the user to the error page with the database and server names. -1 and 2 leave
        ' session messages for selvoto.asp, and only 1 fills the user labels.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 32)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Vehiculo"
                Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' Needed on the postback too, because BtnAceptar_Click writes this number into
                ' TBitacora.
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' Page_Load runs before the click handlers, so stopping here keeps the stored values from
        ' overwriting the user's edits.
        If Page.IsPostBack Then Exit Sub
        Titulo.Text = "Modificacion de Vehiculo"
        ' The same target is used after a successful save, so Cancel and Accept both return to the
        ' same list.
        BtnCancelar.Attributes("onclick") = "location='" & Regresar() & "';"
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try 'Catalogos
            ' The department list comes from the vehicle's own company, found by subquery; the
            ' query string NumEmpresa is used only for the return link.
            Sql = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = (Select NumEmpresa From TVehiculos Where NumVehiculo = @NumVehiculo) Order by Descripcion"
            da = New SqlDataAdapter(Sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@NumVehiculo", Val(Request("NumVehiculo")))
            da.Fill(ds, "TDeptos")
            ' The catalog queries take no parameters, so @NumVehiculo is removed before the
            ' command text is swapped.
            da.SelectCommand.Parameters.Clear()
            For Each Tabla As String In New String() {"TTEstadoOper", "TTipoPeriodo", "TTUnidadDeSaldo", "TTipoSaldo", "TTSecDespacho", "TProductos"}
                ' Table names come only from the fixed array; products 0 and below are left out of
                ' the list.
                Sql = "Select * From " & Tabla & If(Tabla = "TProductos", " Where Producto > 0", "")
                da.SelectCommand.CommandText = Sql
                da.Fill(ds, Tabla)
            Next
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
        Try 'Datos del Vehiculo
            Sql = "Select TVehiculos.*, Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa), RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa) From TVehiculos Where NumVehiculo = @NumVehiculo"
            ' Val makes a missing NumVehiculo 0. This parameter stays on cmd for the products
            ' query below.
            cmd.Parameters.AddWithValue("@NumVehiculo", Val(Request("NumVehiculo")))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            ' If no vehicle matches, the first field access throws and ends at error 162 with
            ' NumVehiculo as ref.
            dr.Read()
            CNumVehiculo.Text = dr("NumVehiculo")
            CNumEmpresa.Text = dr("NumEmpresa")
            CSiglas.Text = dr("Siglas")
            CRazonSocial.Text = dr("RazonSocial")
            CIdentificador.Text = dr("Identificador")
            ' The hidden copy survives the postback. BtnAceptar_Click compares it with the box to
            ' know whether the identifier changed.
            CIdentificadorAnt.Value = dr("Identificador")
            CDescripcion.Text = dr("Descripcion")
            CPlacas.Text = dr("Placas")
            ' TriState.False drops digit grouping, so 1234.5 shows as 1234.50. The same text is
            ' later parsed with the invariant culture.
            CCargaMax.Text = FormatNumber(dr("CargaMax"), 2, , , TriState.False)
            CCargaMaxPeriodo.Text = FormatNumber(dr("CargaMaxPeriodo"), 2, , , TriState.False)
            CCreditoMax.Text = FormatNumber(dr("CreditoMax"), 2, , , TriState.False)
            ' A department missing from the list leaves the first one selected. The other lists
            ' are set without this check, and a value outside a list throws into the Catch below.
            If CNumDepto.Items.FindByValue(dr("NumDepto").ToString) IsNot Nothing Then CNumDepto.SelectedValue = dr("NumDepto").ToString
            CEstadoOper.SelectedValue = dr("EstadoOper").ToString
            CTipoPeriodo.SelectedValue = dr("TipoPeriodo").ToString
            CUnidadDeSaldo.SelectedValue = dr("UnidadDeSaldo").ToString
            CTipoSaldo.SelectedValue = dr("TipoSaldo").ToString
            CSecDespacho.SelectedValue = dr("SecDespacho").ToString
            ' A vehicle with no expiry date gets today plus one year, so saving without touching
            ' the field stores that date.
            If IsDBNull(dr("FechaCaducidad")) Then CFechaCaducidad.Text = FormatDateTime(DateAdd(DateInterval.Year, 1, Now), DateFormat.ShortDate) Else CFechaCaducidad.Text = FormatDateTime(dr("FechaCaducidad"), DateFormat.ShortDate)
            VarDiasAutorizadosSemanal.Value = dr("DiasAutSem").ToString
            VarDiasAutorizadosMensual.Value = dr("DiasAut").ToString
            VarHorasAutorizadas.Value = dr("HorasAut").ToString
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=162&ref=" + Request("NumVehiculo") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' The 'v' rows for this vehicle mark which products start checked; FindByValue skips
            ' any product not in the list.
            Sql = "Select Producto From TProductosAut Where TipoRegistro = 'v' and NumRegistro = @NumVehiculo"
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            While dr.Read()
                If ProductosAut.Items.FindByValue(dr("Producto").ToString) IsNot Nothing Then ProductosAut.Items.FindByValue(dr("Producto").ToString).Selected = True
            End While
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=168&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Closes the connection on every path, including after a redirect from a Catch.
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

    ' La lista de la que vino el usuario (tipo del query string).
    Private Function Regresar() As String
        ' "3" goes to the identifier list with no query string and "2" goes to
        ' listar_solo_vehiculos. Anything else, including a missing value, goes to
        ' listar_vehiculos for the numeric NumEmpresa, which is 0 when absent.
        Select Case Request("tipo")
            Case "3"
                Return "/privivan/gasolinera/consultas/identificadores/identificadores.aspx"
            Case "2"
                Return "/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=32&idenvalidar=" & idenvalidar.Value
            Case Else
                Return "/privivan/vehiculos/listar_vehiculos.aspx?opcion=32&NumEmpresa=" & Val(Request("NumEmpresa")) & "&idenvalidar=" & idenvalidar.Value
        End Select
    End Function

    ''' <summary>
    ''' One transaction covers everything: the identifier swap when it changed, the vehicle update,
    ''' replacing the authorized products, the log entry, then commit. Each failing step rolls back
    ''' and redirects, so either all changes land or none do.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing
        Dim tr As SqlTransaction = Nothing, Sql As String = "", Productos As String = ""

        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        cmd.CommandTimeout = Variables.TimeOutCommand
        ' These three parameters are shared by every statement below; later statements add to the
        ' same collection.
        cmd.Parameters.AddWithValue("@NumVehiculo", CNumVehiculo.Text)
        cmd.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        cmd.Parameters.AddWithValue("@IdentificadorAnt", CIdentificadorAnt.Value)

        ' If the identifier is unchanged, TIdentificadores is left as it is and only the vehicle
        ' data is rewritten.
        If CIdentificadorAnt.Value <> CIdentificador.Text Then
            'Revisa que el identificador nuevo este libre
            Sql = "Select Identificador From TIdentificadores Where TLocalizacionId <= 1 and Identificador = @Identificador"
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            ' No row means the new identifier is unknown or has TLocalizacionId above 1. Nothing
            ' has been written yet, so the rollback only releases the transaction.
            If Not dr.Read() Then
                dr.Close()
                tr.Rollback()
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text)
                Exit Sub
            End If
            dr.Close()
            Try
                ' The new identifier is bound to this vehicle first and the old one is released
                ' after, both inside the transaction.
                Sql = "Update TIdentificadores Set NumProp = @NumVehiculo, TLocalizacionId = 6 Where Identificador = @Identificador and Identificador <> '0000000000000000'"
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            Catch
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=371&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            Try
                ' The old identifier is freed only if it is still at TLocalizacionId 6. For
                ' example, moving from A to B leaves B at 6 with this vehicle as NumProp, and A at
                ' 0 with NumProp 0.
                Sql = "Update TIdentificadores Set NumProp = 0, TLocalizacionId = 0 Where Identificador = @IdentificadorAnt and TLocalizacionId = 6 and Identificador <> '0000000000000000'"
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            Catch
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=374&ref=" + CIdentificadorAnt.Value + "&ref2=1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        End If

        Try
            ' Set DateFormat dmy in the same batch makes the expiry text read day first. The
            ' identifier is written even when it is unchanged.
            Sql = "Set DateFormat dmy Update TVehiculos Set Identificador = @Identificador, NumDepto = @NumDepto, Placas = @Placas, Descripcion = @Descripcion, " & _
                  "CargaMax = @CargaMax, CreditoMax = @CreditoMax, EstadoOper = @EstadoOper, CargaMaxPeriodo = @CargaMaxPeriodo, TipoPeriodo = @TipoPeriodo, " & _
                  "SecDespacho = @SecDespacho, FechaCaducidad = @FechaCaducidad, UnidadDeSaldo = @UnidadDeSaldo, TipoSaldo = @TipoSaldo " & _
                  "Where NumVehiculo = @NumVehiculo"
            cmd.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedValue)
            cmd.Parameters.AddWithValue("@Placas", CPlacas.Text)
            cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            cmd.Parameters.AddWithValue("@CargaMax", Decimal.Parse(CCargaMax.Text, System.Globalization.CultureInfo.InvariantCulture))
            ' An amount that cannot be parsed throws here and is handled by this Catch, which also
            ' rolls back any identifier swap done above.
            cmd.Parameters.AddWithValue("@CreditoMax", Decimal.Parse(CCreditoMax.Text, System.Globalization.CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedValue)
            cmd.Parameters.AddWithValue("@CargaMaxPeriodo", Decimal.Parse(CCargaMaxPeriodo.Text, System.Globalization.CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@TipoPeriodo", CTipoPeriodo.SelectedValue)
            cmd.Parameters.AddWithValue("@SecDespacho", CSecDespacho.SelectedValue)
            cmd.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Text)
            cmd.Parameters.AddWithValue("@UnidadDeSaldo", CUnidadDeSaldo.SelectedValue)
            cmd.Parameters.AddWithValue("@TipoSaldo", CTipoSaldo.SelectedValue)
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=242&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try 'Productos Autorizados: quedan los elegidos
            ' Delete then reinsert, so the vehicle ends with exactly the checked products, or none
            ' if nothing is checked.
            Sql = "Delete TProductosAut Where TipoRegistro = 'v' and NumRegistro = @NumVehiculo"
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
            For Each Producto As ListItem In ProductosAut.Items
                If Producto.Selected Then
                    ' Each product gets a distinct name, such as @Producto3 for value 3, because
                    ' the shared command keeps every parameter added earlier.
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
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumVehiculo, @DescripcionBitacora)"
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The company number comes from the label filled on the first load, not from the query
            ' string.
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ' Only the first 42 characters of the description follow the fixed prefix.
            cmd.Parameters.AddWithValue("@DescripcionBitacora", "Modif de Vehiculo: " & Left(CDescripcion.Text, 42))
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificar Vehiculo: " + CDescripcion.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Nothing is saved until this commit; a failed commit is rolled back and reported as
            ' error 147.
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=147&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' Returns to the list the user came from, rebuilt by Regresar from the same tipo, which is
        ' still in the query string on the postback.
        Response.Redirect(Regresar())
    End Sub

    ''' <summary>
    ''' Replaces the identifier box with the value ObtenerIdentificador returns in mode 2, using the
    ''' posted idenvalidar rather than the session one. The change is stored only when Accept is
    ''' pressed.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub
End Class
