Imports System.Web.UI
Imports System.Data.SqlClient

' Presupuesto disponible de un vehiculo (/privivan/vehiculos/presupuesto_vehiculo.aspx?tipo=&NumEmpresa=&NumVehiculo=&idenvalidar=):
' tipo 1 desde listar_vehiculos, 2 desde listar_solo_vehiculos. Lo mismo que presupuesto_vehiculo_remoto
' hace para un departamento: cambia TVehiculos.CreditoMax y su unidad y, con Imprimir, muestra el
' comprobante (comunes/comprobante_presupuesto.aspx, que vuelve a Session("URL")).
Partial Class presupuesto_vehiculo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' As on the mass-modify page, the identifiers and permission are checked on every request. The
    ''' unit list and the vehicle data are loaded only on the first request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing
        Dim da As SqlDataAdapter, ds As New DataSet, Sql As String = ""

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' The permission uses the fixed option 93 rather than a query-string value. Results 0, -1
        ' and 2 redirect away, and 1 fills the user labels.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 93)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Presupuesto Vehiculo"
                Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        If Page.IsPostBack Then Exit Sub
        Titulo.Text = "Presupuesto Disponible de Vehiculo"
        ' Cancel returns, without a postback, to whichever list Regresar picks from tipo.
        BtnCancelar.Attributes("onclick") = "location='" & Regresar() & "';"
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Select UnidadDeSaldo, Descripcion From TTUnidadDeSaldo Order by UnidadDeSaldo"
            da = New SqlDataAdapter(Sql, cn)
            ' The unit list is bound before the vehicle is read, so that the vehicle's stored
            ' UnidadDeSaldo can be selected in it further down.
            da.Fill(ds, "TTUnidadDeSaldo")
            CUnidadDeSaldo.DataTextField = "Descripcion"
            CUnidadDeSaldo.DataValueField = "UnidadDeSaldo"
            CUnidadDeSaldo.DataSource = ds.Tables("TTUnidadDeSaldo").DefaultView
            CUnidadDeSaldo.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=26&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            Sql = "Select NumVehiculo, NumEmpresa, Identificador, Descripcion, Placas, CreditoMax, UnidadDeSaldo, " & _
                  "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa), RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa), " & _
                  "Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto), " & _
                  "TipoSaldo=(Select Descripcion From TTipoSaldo Where TipoSaldo = TVehiculos.TipoSaldo) " & _
                  "From TVehiculos Where NumVehiculo = @NumVehiculo"
            ' Val yields 0 for a missing or non-numeric NumVehiculo. Read then finds no row, the
            ' first field access throws, and the Catch redirects with code 162.
            cmd.Parameters.AddWithValue("@NumVehiculo", Val(Request("NumVehiculo")))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            dr.Read()
            CNumVehiculo.Text = dr("NumVehiculo")
            CNumEmpresa.Text = dr("NumEmpresa")
            CSiglas.Text = dr("Siglas")
            CRazonSocial.Text = dr("RazonSocial")
            LIdentificador.Text = dr("Identificador")
            LDescripcion.Text = dr("Descripcion")
            LPlacas.Text = dr("Placas")
            ' Depto and TipoSaldo come from subqueries and may be NULL; ToString turns a NULL into
            ' an empty label.
            LDepto.Text = dr("Depto").ToString
            LTipoSaldo.Text = dr("TipoSaldo").ToString
            ' The same value is shown two ways. The label uses digit grouping, while the editable
            ' box has grouping turned off: 1500 shows as "1,500.00" and "1500.00" in an en-US
            ' style culture, so the box holds a plain number without thousands separators.
            LCreditoMax.Text = FormatNumber(dr("CreditoMax"), 2)
            CPresupuestoManual.Text = FormatNumber(dr("CreditoMax"), 2, , , TriState.False)
            CUnidadDeSaldo.SelectedValue = dr("UnidadDeSaldo").ToString
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=162&ref=" + Request("NumVehiculo") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
    End Sub

    ' La lista de la que vino el usuario (tipo del query string).
    Private Function Regresar() As String
        ' A tipo of "2" returns to listar_solo_vehiculos, which needs no company. Any other value,
        ' including a missing tipo, returns to listar_vehiculos with the company number, which
        ' becomes 0 when NumEmpresa is absent.
        If Request("tipo") = "2" Then Return "/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=93&idenvalidar=" & idenvalidar.Value
        Return "/privivan/vehiculos/listar_vehiculos.aspx?opcion=93&NumEmpresa=" & Val(Request("NumEmpresa")) & "&idenvalidar=" & idenvalidar.Value
    End Function

    ''' <summary>
    ''' Saves the new budget and unit and logs the old and new amounts in TBitacora, all in one
    ''' transaction. It then redirects either to the receipt or back to the list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, tr As SqlTransaction = Nothing
        Dim Sql As String = "", PresupuestoAnt As Decimal, Presupuesto As Decimal

        ' Parsed with the invariant culture, so "2500.75" becomes 2500.75 whatever the server's
        ' culture is.
        Presupuesto = Decimal.Parse(CPresupuestoManual.Text, System.Globalization.CultureInfo.InvariantCulture)
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            cmd.CommandTimeout = Variables.TimeOutCommand
            ' One command carries all the parameters. Each statement adds only the ones it still
            ' lacks and reuses @NumVehiculo.
            cmd.Parameters.AddWithValue("@NumVehiculo", CNumVehiculo.Text)
            Sql = "Select CreditoMax From TVehiculos Where NumVehiculo = @NumVehiculo"
            cmd.CommandText = Sql
            ' The current CreditoMax is read inside the transaction, before the update, so the old
            ' amount is kept for the log entry and the receipt.
            PresupuestoAnt = cmd.ExecuteScalar()
            ' The update filters by vehicle number only. It writes the selected unit even when
            ' only the amount changed.
            Sql = "Update TVehiculos Set CreditoMax = @Presupuesto, UnidadDeSaldo = @UnidadDeSaldo Where NumVehiculo = @NumVehiculo"
            cmd.Parameters.AddWithValue("@Presupuesto", Presupuesto)
            cmd.Parameters.AddWithValue("@UnidadDeSaldo", CUnidadDeSaldo.SelectedValue)
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=242&ref=" + CNumVehiculo.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumVehiculo, @Descripcion)"
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            ' Example: going from 1000 to 1500 logs "Presupuesto Vehiculo: 1,000.00 a 1,500.00" in
            ' an en-US style culture, cut to 100 characters.
            cmd.Parameters.AddWithValue("@Descripcion", Left("Presupuesto Vehiculo: " & FormatNumber(PresupuestoAnt, 2) & " a " & FormatNumber(Presupuesto, 2), 100))
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            ' This rollback also undoes the CreditoMax update made in the previous block.
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Presupuesto Vehiculo: " + LDescripcion.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=147&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        If ChkImprimir.Checked Then
            ' Session("URL") is set before redirecting so the receipt page can send the user back
            ' to the same list.
            Session("URL") = Regresar()
            ' The amounts go into the query string in the invariant culture, so 1500.5 is sent as
            ' "1500.5" regardless of the server's culture.
            Response.Redirect("/privivan/comunes/comprobante_presupuesto.aspx?Tipo=2&NumEmpresa=" & CNumEmpresa.Text & "&NumVehiculo=" & CNumVehiculo.Text & _
                              "&PresupuestoAnt=" & PresupuestoAnt.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                              "&Presupuesto=" & Presupuesto.ToString(System.Globalization.CultureInfo.InvariantCulture))
        End If
        ' Reached only when printing is off, because the receipt redirect above ends the response.
        Response.Redirect(Regresar())
    End Sub
End Class
