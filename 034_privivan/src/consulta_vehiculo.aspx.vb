Imports System.Web.UI
Imports System.Data.SqlClient

' Consulta de un vehiculo (/privivan/vehiculos/consulta_vehiculo.aspx?tipo=&NumEmpresa=&NumVehiculo=&idenvalidar=):
' tipo 1 desde listar_vehiculos, 2 desde listar_solo_vehiculos.
Partial Class consulta_vehiculo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Read-only page that runs in full on every request with no postback check. It reads the
    ''' vehicle row and then its authorized products over one connection.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing, Sql As String = ""

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Selvoto As New ClassSelvoto
        ' 0 sends the user to the error page, -1 and 2 set session messages for selvoto.asp, and
        ' only 1 shows the nickname.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 34)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Consulta Vehiculo"
                Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        Titulo.Text = "Consulta de Vehiculo"
        ' Only tipo "2" returns to listar_solo_vehiculos. Any other value, including a missing
        ' one, returns to listar_vehiculos for the NumEmpresa given.
        If Request("tipo") = "2" Then
            BtnRegresar.Attributes("onclick") = "location='/privivan/vehiculos/listar_solo_vehiculos.aspx?opcion=34&idenvalidar=" & idenvalidar.Value & "';"
        Else
            BtnRegresar.Attributes("onclick") = "location='/privivan/vehiculos/listar_vehiculos.aspx?opcion=34&NumEmpresa=" & Val(Request("NumEmpresa")) & "&idenvalidar=" & idenvalidar.Value & "';"
        End If
        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' A subquery turns each code column into its description. A code with no catalog row
            ' gives NULL, which is why those fields are read with ToString below.
            Sql = "Select Identificador, Descripcion, Placas, CargaMax, CargaMaxPeriodo, CreditoMax, FechaCaducidad, UnidadDeSaldo, " & _
                  "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa), RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa), " & _
                  "Depto=(Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto), " & _
                  "EstadoOper=(Select Descripcion From TTEstadoOper Where EstadoOper = TVehiculos.EstadoOper), " & _
                  "TipoPeriodo=(Select Descripcion From TTipoPeriodo Where TipoPeriodo = TVehiculos.TipoPeriodo), " & _
                  "Unidad=(Select Descripcion From TTUnidadDeSaldo Where UnidadDeSaldo = TVehiculos.UnidadDeSaldo), " & _
                  "TipoSaldo=(Select Descripcion From TTipoSaldo Where TipoSaldo = TVehiculos.TipoSaldo), " & _
                  "SecDespacho=(Select Descripcion From TTSecDespacho Where SecDespacho = TVehiculos.SecDespacho) " & _
                  "From TVehiculos Where NumVehiculo = @NumVehiculo"
            ' Val makes a missing or non-numeric NumVehiculo 0. The parameter stays on cmd for the
            ' products query.
            cmd.Parameters.AddWithValue("@NumVehiculo", Val(Request("NumVehiculo")))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            ' If no vehicle matches, the first field access after Read throws and ends at error
            ' 162 with NumVehiculo as ref.
            dr.Read()
            CSiglas.Text = dr("Siglas")
            CRazonSocial.Text = dr("RazonSocial")
            LIdentificador.Text = dr("Identificador")
            LDescripcion.Text = dr("Descripcion")
            LPlacas.Text = dr("Placas")
            LDepto.Text = dr("Depto").ToString
            LEstadoOper.Text = dr("EstadoOper").ToString
            LCargaMax.Text = FormatNumber(dr("CargaMax"), 2)
            ' The amount and the period description are joined with one space.
            LPresupuesto.Text = FormatNumber(dr("CargaMaxPeriodo"), 2) & " " & dr("TipoPeriodo").ToString
            ' Unit 0 formats the credit as currency. Any other unit shows the number with two
            ' decimals followed by the unit's description.
            If dr("UnidadDeSaldo") = 0 Then LCreditoMax.Text = FormatCurrency(dr("CreditoMax"), 2) Else LCreditoMax.Text = FormatNumber(dr("CreditoMax"), 2) & " " & dr("Unidad").ToString
            LTipoSaldo.Text = dr("TipoSaldo").ToString
            LSecDespacho.Text = dr("SecDespacho").ToString
            ' With no expiry date, the label keeps whatever text it already has.
            If Not IsDBNull(dr("FechaCaducidad")) Then LFechaCaducidad.Text = FormatDateTime(dr("FechaCaducidad"), DateFormat.ShortDate)
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=162&ref=" + Request("NumVehiculo") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Selects the descriptions of products linked to this vehicle by 'v' rows in
            ' TProductosAut, reusing @NumVehiculo from the first query.
            Sql = "Select Descripcion From TProductos Where Producto in (Select Producto From TProductosAut Where NumRegistro = @NumVehiculo and TipoRegistro = 'v')"
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' The separator is added only before the second and later names, so two products A
                ' and B show as "A, B".
                If LProductos.Text <> "" Then LProductos.Text = LProductos.Text & ", "
                LProductos.Text = LProductos.Text & dr("Descripcion")
            End While
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=168&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' The connection is closed on every path, including after a redirect from either
            ' Catch.
            cn.Close()
            cn = Nothing
        End Try
    End Sub
End Class
