Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

' Modificacion masiva de los vehiculos de una empresa (/privivan/vehiculos/modifica_vehiculos.aspx?opcion=32&NumEmpresa=&idenvalidar=,
' desde listar_empresas_vehiculo con M=1): a los vehiculos marcados se les pone el departamento, el estado y los
' limites que se capturen; lo que se deja en blanco no cambia.
Partial Class modifica_vehiculos
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included. It refreshes the session identifiers and checks
    ''' the permission first. Only the first request goes on to load the company, the dropdown lists
    ''' and the vehicle grid.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing, da As SqlDataAdapter, ds As New DataSet, Sql As String = ""

        Try
            ' The identifier is recomputed from the session, its current value and the posted
            ' idenvalidar2 field. It is then copied into the hidden idenvalidar field so the next
            ' postback carries it. Any failure sends the user to the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' The permission is checked against the option number taken from the query string. Result
        ' 1 grants access and fills the user labels. Result 0 is treated as a database error, -1
        ' as no privilege and 2 as a suspended user, and each of these redirects away.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Request("opcion")))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Vehiculo"
                Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' CNumUsuario keeps the user number that BtnAceptar_Click writes into every
                ' TBitacora row.
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' On a postback, rebinding here would replace the grid rows and the dropdown selections
        ' before BtnAceptar_Click gets to read them.
        If Page.IsPostBack Then Exit Sub
        Titulo.Text = "Modificacion Masiva de Vehiculos"
        ' The button navigates in the browser, without a postback, back to the company list in
        ' mass-modify mode.
        BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1';"
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Select NumEmpresa, Siglas, RazonSocial From TEmpresas Where NumEmpresa = @NumEmpresa"
            da = New SqlDataAdapter(Sql, cn)
            ' Val turns a missing or non-numeric NumEmpresa into 0, which matches no company;
            ' Rows(0) then throws and the Catch redirects with code 160. This single parameter is
            ' also used by the TDeptos query below, because only CommandText changes on the
            ' adapter.
            da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
            da.Fill(ds, "TEmpresas")
            CNumEmpresa.Text = ds.Tables("TEmpresas").Rows(0)("NumEmpresa")
            CSiglas.Text = ds.Tables("TEmpresas").Rows(0)("Siglas")
            CRazonSocial.Text = ds.Tables("TEmpresas").Rows(0)("RazonSocial")
            Sql = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa Order by Descripcion"
            da.SelectCommand.CommandText = Sql
            da.Fill(ds, "TDeptos")
            CNumDepto.DataSource = ds.Tables("TDeptos").DefaultView
            CNumDepto.DataBind()
            ' A blank first item is added after binding. In BtnAceptar_Click an empty
            ' SelectedValue means the department is left unchanged.
            CNumDepto.Items.Insert(0, New ListItem("", ""))
            Sql = "Select EstadoOper, Descripcion From TTEstadoOper"
            da.SelectCommand.CommandText = Sql
            ' This query takes no parameter, so the leftover @NumEmpresa on the adapter's command
            ' is simply not used.
            da.Fill(ds, "TTEstadoOper")
            CEstadoOper.DataSource = ds.Tables("TTEstadoOper").DefaultView
            CEstadoOper.DataBind()
            ' Same blank item as the department list: leaving the state empty keeps each vehicle's
            ' EstadoOper as it is.
            CEstadoOper.Items.Insert(0, New ListItem("", ""))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Request("NumEmpresa") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' The grid is bound last because DoDataBind reads the company number from CNumEmpresa,
        ' which is only set above.
        DoDataBind()
    End Sub

    ''' <summary>
    ''' Fills the vehicle grid for the company shown in CNumEmpresa. It is called after the first
    ''' load and again after a committed update, so the grid shows the current values.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim cn As SqlConnection = Nothing, ds As New DataSet, Sql As String = ""
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Rows whose description is exactly 'BORRADO.' are left out. Depto comes from a
            ' correlated subquery, so a vehicle without a matching department gets a NULL Depto.
            Sql = "Select NumVehiculo, EstadoOper, Placas, Descripcion, CargaMax, CargaMaxPeriodo, CreditoMax, Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto) " & _
                  "From TVehiculos Where NumEmpresa = @NumEmpresa and Descripcion <> 'BORRADO.' Order by Descripcion"
            Dim da As New SqlDataAdapter(Sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(CNumEmpresa.Text))
            da.Fill(ds, "TVehiculos")
            DatosVehiculo.DataSource = ds.Tables("TVehiculos").DefaultView
            DatosVehiculo.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=33&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds one UPDATE from the fields the user filled in and applies it to each checked grid
    ''' row. All of it runs inside a single transaction, which also writes one TBitacora row per
    ''' vehicle.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, tr As SqlTransaction = Nothing
        Dim Sql As String = "", Campos As String = "", Cuantos As Integer = 0

        ' Each non-blank input appends ", Column = @Param" to Campos and adds its parameter to the
        ' shared command. For example, choosing a department and typing 500 in CCargaMax gives ",
        ' NumDepto = @NumDepto, CargaMax = @CargaMax"; Mid(Campos, 3) later drops the leading ",
        ' ".
        If CNumDepto.SelectedValue <> "" Then Campos = Campos & ", NumDepto = @NumDepto" : cmd.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedValue)
        If CEstadoOper.SelectedValue <> "" Then Campos = Campos & ", EstadoOper = @EstadoOper" : cmd.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedValue)
        ' The limits are parsed with the invariant culture, so "." is the decimal separator:
        ' "1500.5" becomes 1500.5.
        If CCargaMax.Text <> "" Then Campos = Campos & ", CargaMax = @CargaMax" : cmd.Parameters.AddWithValue("@CargaMax", Decimal.Parse(CCargaMax.Text, System.Globalization.CultureInfo.InvariantCulture))
        If CCargaMaxPeriodo.Text <> "" Then Campos = Campos & ", CargaMaxPeriodo = @CargaMaxPeriodo" : cmd.Parameters.AddWithValue("@CargaMaxPeriodo", Decimal.Parse(CCargaMaxPeriodo.Text, System.Globalization.CultureInfo.InvariantCulture))
        If CCreditoMax.Text <> "" Then Campos = Campos & ", CreditoMax = @CreditoMax" : cmd.Parameters.AddWithValue("@CreditoMax", Decimal.Parse(CCreditoMax.Text, System.Globalization.CultureInfo.InvariantCulture))
        ' The checked rows are counted before any connection is opened, so an empty selection
        ' costs no database work.
        For Each Fila As DataGridItem In DatosVehiculo.Items
            If CType(Fila.FindControl("ChkVehiculo"), CheckBox).Checked Then Cuantos += 1
        Next
        ' Both conditions must hold: at least one checked vehicle and at least one field to
        ' change. Otherwise the user only gets an alert and nothing is written.
        If Cuantos = 0 Or Campos = "" Then
            Mensaje.alert("Marque los Vehiculos y Capture lo que se va a Cambiar")
            Exit Sub
        End If

        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
            cmd.CommandTimeout = Variables.TimeOutCommand
            ' These parameters live on the same command as the SET parameters. @NumVehiculo and
            ' @Descripcion are placeholders whose values are overwritten for each checked row.
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@NumVehiculo", 0)
            cmd.Parameters.AddWithValue("@Descripcion", "")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        For Each Fila As DataGridItem In DatosVehiculo.Items
            If CType(Fila.FindControl("ChkVehiculo"), CheckBox).Checked Then
                ' The vehicle number and description are read from grid cells 1 and 3, so the
                ' grid's column order must stay in step with this code.
                cmd.Parameters("@NumVehiculo").Value = Fila.Cells(1).Text
                ' The description cell text is HTML-decoded and cut to 42 characters. With the
                ' 26-character prefix, the log text is at most 68 characters.
                cmd.Parameters("@Descripcion").Value = "Modif Masiva de Vehiculo: " & Left(Server.HtmlDecode(Fila.Cells(3).Text), 42)
                Try
                    ' The WHERE clause also requires the company, so only vehicles of the company
                    ' shown can be updated.
                    Sql = "Update TVehiculos Set " & Mid(Campos, 3) & " Where NumVehiculo = @NumVehiculo and NumEmpresa = @NumEmpresa"
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                Catch
                    ' A failure on any vehicle rolls back every update and log row already written
                    ' in this transaction, so the change is all-or-nothing.
                    tr.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=242&ref=" + Fila.Cells(1).Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
                Try
                    Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumVehiculo, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumVehiculo, @Descripcion)"
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                Catch
                    tr.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modif Masiva de Vehiculo&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
        Next
        Try
            ' Committing makes all the updates and their log rows visible together.
            tr.Commit()
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=147&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' Rebinding recreates the grid rows, so the new values appear and the checkboxes start
        ' cleared.
        DoDataBind()
    End Sub
End Class
