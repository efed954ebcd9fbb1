Imports System.Data.OleDb
Imports System.Web
Imports AccesoBD
Imports System.Web.HttpUtility

Partial Class comprobante_presupuesto
    Inherits System.Web.UI.Page

    ' Comprobante del cambio de presupuesto de un conductor (Tipo=1, NumConductor) o de un vehículo (Tipo=2,
    ' NumVehiculo) de la empresa NumEmpresa: PresupuestoAnt y Presupuesto vienen de la página que lo cambió.
    ' Se imprime y vuelve a Session("URL") (lo hace la página).
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Conexion starts as Nothing and is closed in the Finally of the second Try. The single
        ' Comando object is reused for all three queries, so parameters added to it stay in place
        ' from one query to the next.
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim Registro As SqlClient.SqlDataReader = Nothing
        Dim Sql As String = ""

        Try
            ' The connection string comes from Application("Conexion"). If opening fails, the user
            ' is redirected to Application("PaginaError") with the database and server names and
            ' the error text, which is passed through Codificar.QuitarCambioDeLinea.
            Conexion = New SqlClient.SqlConnection(CType(Application("Conexion"), String))
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(CStr(Application("PaginaError")) + "?back=-1&err=0&ref=Base Datos: " + CStr(Application("BD")) + ", Servidor: " + CStr(Application("Servidor")) + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Top 1 reads a single TEstaciones row to fill the ES header labels. RazonSocial and
            ' Siglas are trimmed and joined as "RazonSocial (Siglas)".
            Sql = "Select Top 1 RazonSocial, Siglas, Direccion, Ciudad, Telefono, RFC, Fax From TEstaciones"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Registro = Comando.ExecuteReader()
            Registro.Read()
            LRazonSocialES.Text = Trim(CStr(Registro("RazonSocial"))) + " (" + Trim(CStr(Registro("Siglas"))) + ")"
            LDireccionES.Text = CStr(Registro("Direccion"))
            LCiudadES.Text = CStr(Registro("Ciudad"))
            LTelefonoES.Text = "Tel. " + CStr(Registro("Telefono"))
            LRFCES.Text = "RFC " + Trim(CStr(Registro("RFC")))
            LFaxES.Text = "Fax " + CStr(Registro("Fax"))
            Registro.Close()

            Sql = "Select RazonSocial, Siglas, Direccion, Ciudad, Telefono, RFC, Fax From TEmpresas Where NumEmpresa = @NumEmpresa"
            ' @NumEmpresa is added once and is still in Comando.Parameters when the third query
            ' runs, which is why that query can filter by company too. Val turns a missing or
            ' non-numeric value into 0, while "12abc" gives 12.
            Comando.Parameters.AddWithValue("@NumEmpresa", CInt(Val(Request("NumEmpresa"))))
            Comando.CommandText = Sql
            Registro = Comando.ExecuteReader()
            Registro.Read()
            LRazonSocial.Text = Trim(CStr(Registro("RazonSocial"))) + " (" + Trim(CStr(Registro("Siglas"))) + ")"
            LDireccion.Text = CStr(Registro("Direccion"))
            LCiudad.Text = CStr(Registro("Ciudad"))
            LTelefono.Text = "Tel. " + CStr(Registro("Telefono"))
            LRFC.Text = "RFC " + Trim(CStr(Registro("RFC")))
            LFax.Text = "Fax " + CStr(Registro("Fax"))
            Registro.Close()

            ' Any Tipo other than "1", including a missing Tipo, takes the vehicle branch. Both
            ' queries alias their columns to Folio, Nombre and Placas so the same reader code
            ' fills the labels. For a conductor, SobreNombre ends up in the Placas label.
            If Request("Tipo") = "1" Then
                Sql = "Select NumConductor As Folio, Nombre, SobreNombre As Placas From TConductores Where NumConductor = @Num and NumEmpresa = @NumEmpresa"
                Comando.Parameters.AddWithValue("@Num", CInt(Val(Request("NumConductor"))))
                LDatos.Text = "Datos del Conductor"
                LDescripcion.Text = "Presupuesto del Conductor"
            Else
                Sql = "Select NumVehiculo As Folio, Descripcion As Nombre, Placas From TVehiculos Where NumVehiculo = @Num and NumEmpresa = @NumEmpresa"
                Comando.Parameters.AddWithValue("@Num", CInt(Val(Request("NumVehiculo"))))
                LDatos.Text = "Datos del Vehiculo"
                LDescripcion.Text = "Presupuesto del Vehiculo"
            End If
            Comando.CommandText = Sql
            Registro = Comando.ExecuteReader()
            Registro.Read()
            LFolio.Text = CStr(Registro("Folio"))
            LNombre.Text = CStr(Registro("Nombre"))
            LPlacas.Text = CStr(Registro("Placas"))
            Registro.Close()
        Catch
            ' Any query failure redirects with err=-1, and the SQL text last assigned to Sql goes
            ' to QuitarCambioDeLinea along with the error description.
            Response.Redirect(CStr(Application("PaginaError")) + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' The connection is closed here whether the queries succeed or fail.
            Conexion.Close()
            Conexion = Nothing
        End Try

        LTipoMov.Text = "CAMBIO DE PRESUPUESTO"
        ' The date is formatted as day/month/year with a 24-hour clock.
        LFecha.Text = Now.ToString("dd/MM/yyyy HH:mm")
        ' The user label comes from Session("RazonSocial"), not from the database.
        LUsuario.Text = CStr(Session("RazonSocial"))
        ' Both amounts come straight from the request. Val("1500.5") gives 1500.5, which
        ' FormatCurrency renders in the current culture's currency format. A missing value shows
        ' as zero.
        LPresupuestoAnt.Text = FormatCurrency(Val(Request("PresupuestoAnt")))
        LPresupuesto.Text = FormatCurrency(Val(Request("Presupuesto")))
    End Sub

End Class
