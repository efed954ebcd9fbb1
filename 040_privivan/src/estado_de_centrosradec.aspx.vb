' Lists the configured centers and shows whether each one can be reached, after first checking the
' visitor's identifier against a user row. Page_Load works out the identifier and keeps it in
' session and in a hidden field. It then reads the matching user number and calls DoDataBind.
' DoDataBind fills the grid from the database, then rewrites the status cells row by row and makes
' one web request per center, one after another, so page time grows with the center count. Any
' failed step redirects away: database errors go to the application's error page, and an unknown
' user goes to the voting page with messages left in session.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.SessionState
Public Class estado_de_centrosradec
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Given the identifier held in session on every load, so the rendered form carries it back on
    ''' the next request.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumCentro As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' DoDataBind reads cells 0, 7 and 8 and overwrites cells 3 and 5 by position, so the grid's
    ''' column order in markup must match those indexes.
    ''' </summary>
    Protected WithEvents DatosEmpresa As System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Cuerpo As System.Web.UI.HtmlControls.HtmlGenericControl

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session value and the posted idenvalidar2 both go in, and the result
            ' replaces the session value; the TUsuarios lookup below searches by this new value.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch

            ' A failure anywhere in the identifier step ends the request at the error page with
            ' code 1100, before any database work.
            Response.Redirect(CStr(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "")))

        End Try

        Dim cmd As SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim drDatos As SqlDataReader = Nothing
        Dim sql As String = ""
        Dim con As String
        cmd = New SqlCommand
        con = CStr(Application("Conexion"))
        Try
            cn = New SqlConnection(con)
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(CStr(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "")))
        End Try
        Try ' Lectura de Tabla TUsuarios
            sql = "Select NumUsuario, SobreNombre From TUsuarios Where Identificador=@Identificador"
            ' Passed as a parameter, so the session value is never spliced into the SQL text.
            cmd.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("idenvalidar")))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            drDatos = cmd.ExecuteReader
            ' The result of Read is not checked: when no user matches, reading the column throws,
            ' and that exception is what leads to the "user not found" redirect.
            drDatos.Read()
            CNumUsuario.Text = CStr(drDatos("NumUsuario"))
            drDatos.Close()
        Catch
            Session("mensaje1") = "Usuario no Encontrado"
            Session("mensaje2") = "Conecte su Identificador"
            Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        Finally
            ' Runs on success and on the redirect path alike, so this connection is closed before
            ' DoDataBind opens its own.
            cn.Close()
            cn = Nothing

        End Try
        DoDataBind()

    End Sub
    Protected Sub DoDataBind()
        Dim cmd As SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim drDatos As SqlDataReader = Nothing
        Dim daCentros As SqlDataAdapter = Nothing
        Dim dsCentros As DataSet
        Dim sql As String = ""
        Dim i As Integer
        Dim con As String
        cmd = New SqlCommand
        con = CStr(Application("Conexion"))
        Try
            cn = New SqlConnection(con)
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(CStr(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "")))
        End Try
        Try
            ' Only the first returned row is read, and the query has no ORDER BY, so the query
            ' does not fix which NumEs value fills CNumEs.
            sql = "Select NumEs From TEstaciones Where NumEs > 0  "
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = sql
            drDatos = cmd.ExecuteReader
            drDatos.Read()
            CNumEs.Text = CStr(drDatos("NumEs"))
            drDatos.Close()
        Catch
            Response.Redirect(CStr(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql)))
        End Try
        Try
            sql = "Select * From TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.' Order By Prioridad"

            ' The adapter reuses the connection that is already open, so Fill leaves it open and
            ' the Finally below closes it.
            daCentros = New SqlDataAdapter(sql, cn)
            dsCentros = New DataSet
            ' The table name TEmpresas is only a label inside the DataSet; the DataSource line
            ' looks it up by that same name.
            daCentros.Fill(dsCentros, "TEmpresas")

            DatosEmpresa.DataSource = (dsCentros.Tables("TEmpresas").DefaultView)
            DatosEmpresa.DataBind()

        Catch
            Response.Redirect(CStr(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql)))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' The title is changed only when the filter leaves no rows; otherwise it keeps its markup
        ' text.
        If DatosEmpresa.Items.Count = 0 Then
            Titulo.Text = "Ningun Centro Selvoto Configurado"
        End If
        For i = 0 To DatosEmpresa.Items.Count - 1
            ' Maps the status code in column 7 to a mark in column 3, e.g. "1" becomes a green
            ' "Ok". Any code other than 0, 1 or 2 leaves the bound text as it was.
            Select Case DatosEmpresa.Items(i).Cells(7).Text
                Case "0"
                    DatosEmpresa.Items(i).Cells(3).Text = "D"
                    DatosEmpresa.Items(i).Cells(3).ForeColor = Drawing.Color.Gray
                Case "1"
                    DatosEmpresa.Items(i).Cells(3).Text = "Ok"
                    DatosEmpresa.Items(i).Cells(3).ForeColor = Drawing.Color.Green
                Case "2"
                    DatosEmpresa.Items(i).Cells(3).Text = "X"
                    DatosEmpresa.Items(i).Cells(3).ForeColor = Drawing.Color.Red
            End Select

            Dim resultado As String = Codificar.StringGetWebPage("http://" & Trim(DatosEmpresa.Items(i).Cells(8).Text) & "/centro/verificar_centro.aspx?NumCentro=" & Trim(DatosEmpresa.Items(i).Cells(0).Text), 3000)
            ' Only the exact reply "OK" counts as reachable. Any reply containing "404" gets a
            ' yellow X, and everything else gets a red X.
            If resultado = "OK" Then
                DatosEmpresa.Items(i).Cells(5).Text = "Ok"
                DatosEmpresa.Items(i).Cells(5).ForeColor = Drawing.Color.Green
            Else
                If InStr(resultado, "404") <> 0 Then
                    DatosEmpresa.Items(i).Cells(5).Text = "X"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = Drawing.Color.Yellow
                Else
                    DatosEmpresa.Items(i).Cells(5).Text = "X"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = Drawing.Color.Red
                End If
            End If
        Next

    End Sub

End Class
