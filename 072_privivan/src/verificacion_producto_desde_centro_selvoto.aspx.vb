Imports System.Data.SqlClient

Partial Class verificacion_producto_desde_centro_selvoto
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Dim Codigo As String
        Dim CodigoOK As Integer

        Codigo = Request("Codigo")
        ' CType turns a missing CodigoOK into 0, but a non-numeric value raises
        ' InvalidCastException here, before the empty check below.
        CodigoOK = CType(Request("CodigoOK"), Integer)

        ' When CodigoOK is missing or empty, no database work happens and LMensaje keeps the text
        ' it was given in the markup.
        If Request("CodigoOK") <> "" Then
            Dim Cmd As New SqlCommand
            Dim CnGnl As SqlConnection = Nothing
            Dim cons As String = CStr(Application("Conexion"))
            Dim sTsql As String = ""

            Try
                CnGnl = New SqlConnection(cons)
                CnGnl.Open()
                Cmd.Connection = CnGnl
            Catch
                ' Response.Redirect ends the response by default, so the code below never runs
                ' with an unopened connection.
                Response.Redirect(CStr(Application("PaginaError")) & "?back=-1&err=0&ref=Base Datos: " & CStr(Application("BD")) & ", Servidor: " & CStr(Application("Servidor")) & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Only the value 1 counts as found. Any other value, for example 0 or 2, shows the red
            ' bold "not registered" message.
            If CodigoOK = 1 Then
                LMensaje.Text = "El Producto si se Encuentra en el Centro Selvoto"
                LMensaje.ForeColor = Drawing.Color.Black
                LMensaje.Font.Bold = False
            Else
                LMensaje.Text = "El Producto NO se Encuentra dado de alta en el Centro Selvoto"
                LMensaje.ForeColor = Drawing.Color.Red
                LMensaje.Font.Bold = True
            End If


            Try
                ' The integer is written into the SQL text, while the product code goes in as a
                ' parameter. For example, CodigoOK=1 gives "Update TProductos Set FolioVales = 1
                ' Where Codigo = @Codigo", and a missing Codigo becomes an empty string.
                sTsql = "Update TProductos Set FolioVales = " & CodigoOK.ToString() & " Where Codigo = @Codigo"
                Cmd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = sTsql
                Cmd.ExecuteNonQuery()
            Catch
                ' A failed update replaces the status message with the error text and the SQL that
                ' was attempted.
                LMensaje.Text = Err.Description + "<br />" + sTsql
            Finally
                ' Finally closes the connection whether the update succeeds or fails.
                CnGnl.Close()
                CnGnl = Nothing
            End Try

        End If

    End Sub

End Class
