Imports System.Data.SqlClient
Partial Public Class reporte_productos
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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Dim numes As Integer 'Numero de estacion

        'Creamos la cadena del LID necesaria para realizar Requests seguras
        Try
            ' The LID string is stored in Session, not on the page, so later requests in the same
            ' session can use it. Any failure here sends the user to the error page with err=1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR")) 'Regresa la cadena LID
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            ' The workstation identifier comes from IDSession. It is copied to a hidden field so
            ' the page carries it, and it is the key for the station lookup below.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CType(Session("adaptador"), String)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim cmd As New SqlCommand
        Dim cnn As SqlConnection = Nothing
        Dim dr As SqlDataReader = Nothing

        Dim query As String = ""

        Dim strConn As String = Application("Conexion")

        '------ ABRIR LA CONEXION ------
        Try
            cnn = New SqlConnection(strConn)
            cnn.Open()
            cmd.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '------ ABRIR LA CONEXION ------

        Try
            ' The subquery must return at most one row, or SQL Server raises an error. If no
            ' workstation matches, no station row comes back, Read returns False, and reading
            ' NumEs throws into the err=19 branch.
            query = "Select NumEs, RazonSocial, Siglas, RFC From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = query
            cmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
            dr = cmd.ExecuteReader
            dr.Read()
            ' numes is the only result used after this block. The final redirect passes it with
            ' TipoReporte=29 and a FechaHasta one minute after the current server time.
            numes = CType(dr("NumEs"), Integer)
        Catch
            ' The query text is passed along with the error description for the error page.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, query))
        Finally
            If dr IsNot Nothing Then dr.Close()
            cnn.Close()
            cnn = Nothing
        End Try
        '--------------------------------------------------------------

        Response.Redirect("/privivan/reportes/repgasolinera/reporte_gasolinera.aspx?FechaHasta=" & Fechas.FechaHora(CStr(Now.AddMinutes(1))) & "&NumEs=" & numes.ToString & "&TipoReporte=29")

    End Sub

End Class
