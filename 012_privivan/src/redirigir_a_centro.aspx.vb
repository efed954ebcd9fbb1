' Handles a request naming a centre (NumCentro). It refreshes the session's validation
' identifiers, reads that centre's client IP from the database to build a remote page address,
' stores a station number, and derives a return address on this same host. Everything is kept in
' session keys (al, ad, na, re) rather than written to the response. The steps run in order
' because ad copies the identifier obtained first, and both queries share one command and
' connection. Any failure redirects to the configured error page with a code and the cleaned error
' text.
Imports System.Data.SqlClient

Partial Public Class redirigir_a_centro
    Inherits System.Web.UI.Page

    Protected WithEvents ad As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents al As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents re As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: Se requiere la llamada del Diseñador de Web Forms.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlCommand
        Dim conn As SqlConnection = Nothing
        Dim consulta As String
        Dim PosicionHttp As Integer
        Dim dr As SqlDataReader = Nothing


        ' When NumCentro is missing, Nothing compares equal to "" in Visual Basic, so the page
        ' sets nothing.
        If Request.Item("NumCentro") <> "" Then
            Try
                Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
                Session("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            Catch ex As Exception
                ' Response.Redirect ends the response here, so no later step runs after a failure.
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            cmd = New SqlCommand
            Dim strCon As String
            strCon = CStr(Application.Item("Conexion"))
            consulta = ""
            Try
                conn = New SqlConnection(strCon)
                conn.Open()
                cmd.Connection = conn
            Catch ex As Exception
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + _
                                  "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                consulta = "Select * From TCentrosSelvoto Where NumCentro = @NumCentro"
                cmd.Parameters.AddWithValue("@NumCentro", Request.Item("NumCentro").ToString())
                cmd.CommandTimeout = Variables.TimeOutCommand
                cmd.CommandText = consulta
                dr = cmd.ExecuteReader()
                ' The Read result is not checked, so with no matching centre the Item access
                ' throws and the Catch redirects.
                dr.Read()
                Session("al") = "http://" + dr.Item("IPClientes").ToString.Trim() + "/centro/remotogas/movil_remotogas.aspx"
                Session("ad") = Session.Item("idenvalidar")
            Catch
                If dr IsNot Nothing Then dr.Close()
                conn.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, consulta))
            Finally
                If dr IsNot Nothing Then dr.Close()
            End Try

            ' This query reuses the same command and open connection. The NumCentro parameter
            ' stays attached, but this query does not reference it.
            Try
                consulta = "Select NumEs From TEstaciones Where NumEs > 0"
                cmd.CommandTimeout = Variables.TimeOutCommand
                cmd.CommandText = consulta
                dr = cmd.ExecuteReader()
                dr.Read()
                ' Only the first returned row's NumEs is kept.
                Session("na") = dr.Item("NumEs")
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, consulta))
            Finally
                If dr IsNot Nothing Then dr.Close()
                ' Unless the centre lookup failed, the connection is closed only here, after both
                ' queries that share it.
                conn.Close()
                conn = Nothing
            End Try

            '---establece el valor del "re"
            PosicionHttp = InStr(UCase(Request.Url.ToString()), "://")
            Session("re") = Left(Request.Url.ToString(), PosicionHttp + 2) + Mid(Request.Url.ToString(), PosicionHttp + 3, InStr(UCase(Mid(Request.Url.ToString(), PosicionHttp + 3)), "/") - 1) + "/privivan/selvoto_operacion.aspx"
        End If
    End Sub
End Class
