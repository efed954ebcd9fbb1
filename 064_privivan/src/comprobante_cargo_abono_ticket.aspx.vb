Imports System.Data.SqlClient
Partial Public Class comprobante_cargo_abono_ticket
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
    ''' Builds a printable receipt for one charge or credit movement, picked by the NumMov request
    ''' value. It opens a connection from the connection string in application state and runs a
    ''' single joined query over the movement, company and station tables. The first row fills the
    ''' page labels. If connecting or querying fails, the page redirects to the application's error
    ''' page, passing the error description, and the connection is closed in either case.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conexion As SqlConnection = Nothing
        Dim Comando As New SqlCommand
        Dim Sql As String
        Dim NumMov As Integer
        Dim Registro As SqlDataReader = Nothing

        Sql = ""


        Dim Conex As String
        Conex = CType(Application("Conexion"), String)

        ' CInt takes the raw request value, so a missing parameter becomes 0 and non-numeric text
        ' throws here, before either Try block.
        NumMov = CInt(Request("NumMov"))

        Conexion = New SqlConnection(Conex)
        Try
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            ' On a failed open, the redirect sends back=-1 and err=0 plus the database and server
            ' names from application state, so the query block below is never reached.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                        Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + _
                        Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The movement joins its company through NumEmpresa and its station through NumEs.
            ' State and movement-type descriptions come from scalar subqueries. NumMov is an
            ' Integer, so only digits such as "12" are appended.
            Sql = "Select " + _
                    "	TEstaciones.RazonSocial As RazonSocialES, " + _
                    "TEstaciones.Siglas As SiglasES, " + _
                    "TEstaciones.Direccion As DireccionES, " + _
                    "TEstaciones.Colonia As ColoniaES, " + _
                    "TEstaciones.Ciudad As CiudadES, " + _
                    "EstadoES=(Select Descripcion From TEstados Where Estado = TEstaciones.Estado), " + _
                    "TEstaciones.CodigoPostal As CodigoPostalES, " + _
                    "TEstaciones.RFC As RFCES, " + _
                    "TEstaciones.Telefono As TelefonoES, " + _
                    "TEstaciones.Fax As FaxES, " + _
                    "TEmpresas.RazonSocial As RazonSocial, " + _
                    "TEmpresas.Siglas As Siglas, " + _
                    "TEmpresas.Direccion As Direccion, " + _
                    "TEmpresas.Colonia As Colonia, " + _
                    "TEmpresas.Ciudad As Ciudad, " + _
                    "Estado=(Select Descripcion From TEstados Where Estado = TEmpresas.Estado), " + _
                    "TEmpresas.CodigoPostal As CodigoPostal, " + _
                    "TEmpresas.RFC As RFC, " + _
                    "TEmpresas.Telefono As Telefono, " + _
                    "TEmpresas.Fax As Fax, " + _
                    "TipoMov=(Select Descripcion From TTipoMov Where TipoMov = TMovs.TipoMov), " + _
                    "Descripcion, " + _
                    "Monto, " + _
                    "Fecha, " + _
                    "SaldoAnt, " + _
                    "TMovs.Saldo As Saldo " + _
                    "From " + _
                    "TMovs, " + _
                    "TEmpresas, " + _
                    "TEstaciones " + _
                    "Where " + _
                    "	TMovs.NumEmpresa = TEmpresas.NumEmpresa and " + _
                    "TMovs.NumEs = TEstaciones.NumEs and " + _
                    "NumMov = " + NumMov.ToString

            ' The timeout is a shared setting rather than the ADO.NET default, so long queries
            ' follow one application-wide limit.
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Registro = Comando.ExecuteReader()

            ' The result of Read is not checked. When no movement matches, the first field access
            ' below throws and the Catch redirects to the error page.
            Registro.Read()

            ' Station name and initials are shown as "Name (INI)". Trim removes padding from
            ' fixed-width columns.
            LRazonSocialES.Text = Trim(CType(Registro("RazonSociales"), String)) + _
                " (" + Trim(CType(Registro("SiglasES"), String)) + ")"

            LRFCES.Text = "RFC " + Trim(CType(Registro("RFCES"), String))

            LRazonSocial.Text = Trim(CType(Registro("RazonSocial"), String)) + _
                " (" + Trim(CType(Registro("Siglas"), String)) + ")"

            LRFC.Text = "RFC " + Trim(CType(Registro("RFC"), String))

            LTipoMov.Text = CType(Registro("TipoMov"), String)
            LDescripcion.Text = CType(Registro("Descripcion"), String)

            ' FormatCurrency applies the server's current culture to the amount.
            LMonto.Text = FormatCurrency(Registro("Monto"))

            ' The date is converted to text before Fechas.FechaHora formats it for display.
            LFecha.Text = Fechas.FechaHora(CType(Registro("Fecha"), String))

            LNumMov.Text = NumMov.ToString

            Registro.Close()
        Catch
            ' Here the error page gets err=-1 and an empty ref. The built SQL text is passed with
            ' the description to QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + _
                    Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Finally runs after success, after a failure and after the redirect from the Catch,
            ' so the connection is always closed.
            Conexion.Close()
            Conexion = Nothing
        End Try
    End Sub

End Class
