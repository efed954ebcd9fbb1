' Page load resolves the caller's identifier for this session, then reads that user's SobreNombre
' from TUsuarios. It stores a string derived from the client address, gets the identifier from the
' session, the posted idenvalidar2 and the current value, and copies it into the idenvalidar
' control. A failed lookup, a "0" identifier, a failed connection or a failed query each redirect
' to the error page with their own err code.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Class selvoto_configuracion
  Inherits System.Web.UI.Page

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

  End Sub

  Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
    'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
    'No la modifique con el editor de código.
    InitializeComponent()
  End Sub

  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Try
      Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
      Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
      Me.idenvalidar.Value = Session("idenvalidar")
    Catch
      Response.Redirect(Application("PaginaError") + "?back=0&err=1100&error=" + (Codificar.QuitarCambioDeLinea(Err.Description, "")))
    End Try
    ' A "0" identifier is treated as no valid user.
    If (Session("idenvalidar") = "0") Then
      Response.Redirect(Application("PaginaError") + "?back=0&err=1200&error=" + (Codificar.QuitarCambioDeLinea(Err.Description, "")))
    End If


    Dim cmd As SqlCommand = New SqlCommand
    Dim conn As SqlConnection = Nothing
    Dim rdr As SqlDataReader = Nothing
    Dim Connection As String = Application("Conexion")
    Dim Sentencia As String = ""

    Try
      conn = New SqlConnection(Connection)
      conn.Open()
      cmd.Connection = conn
    Catch
      Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + (Codificar.QuitarCambioDeLinea(Err.Description, "")))
    End Try

    Try
      Sentencia = "Select SobreNombre From TUsuarios Where Identificador=@Identificador"

      cmd.CommandTimeout = Variables.TimeOutCommand
      cmd.CommandText = Sentencia
      ' A Nothing session value is sent as an empty string, so the parameter always has a value.
      cmd.Parameters.AddWithValue("@Identificador", If(CStr(Session("idenvalidar")), ""))
      rdr = cmd.ExecuteReader
      ' Read's result is not checked; with no matching row, reading SobreNombre throws and the
      ' Catch redirects with err 1200.
      rdr.Read()
      Sentencia = rdr("SobreNombre")
      rdr.Close()
    Catch
      Response.Redirect(Application("PaginaError") + "?back=0&err=1200&error=" + (Codificar.QuitarCambioDeLinea(Err.Description, "")))
    Finally
      conn.Close()
      conn = Nothing
    End Try

  End Sub

End Class
