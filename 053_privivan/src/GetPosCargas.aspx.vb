' Answers a request with a bracket-tagged text listing of dispensing positions, written into the
' Respuesta label. Page_Load reads the optional NumPosCarga and Top request values and opens a
' connection from the Application connection string. It then runs one of two queries and appends
' one block per row. Any connection or query error redirects to the Application error page.
Imports System.Data.SqlClient
Public Class GetPosCargas
    Inherits System.Web.UI.Page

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
        ' Square brackets stand where XML would use angle brackets, and the root block opened here
        ' is closed after the loop.
        Respuesta.Text = "[?xml version='1.0' encoding='utf-8' ?] " & ControlChars.Lf & " [Dispensarios]"
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Cn As SqlConnection = Nothing
        Dim StrSQL As String
        Dim NumPosCarga As Integer
        Dim Top As Integer

        StrSQL = ""
        NumPosCarga = 0
        ' Top defaults to 1, so a position query without Top returns only its latest movement.
        Top = 1

        ' A numeric value is converted implicitly to Integer, so a numeric value outside the
        ' Integer range raises an error here, outside either Try.
        If IsNumeric(Request("NumPosCarga")) Then
            NumPosCarga = Request("NumPosCarga")
        End If

        If IsNumeric(Request("Top")) Then
            Top = Request("Top")
        End If

        Try
            Cn = New SqlConnection(Application("Conexion"))
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            ' The error page receives the database and server names, plus the error text passed
            ' through QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + _
                              Application("BD") + ", Servidor: " + _
                              Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' NumPosCarga 0, meaning absent or non-numeric, lists every position with NumEs > 0;
            ' any other value lists that position's newest movements, up to Top.
            If NumPosCarga = 0 Then
                StrSQL = "Select " & ControlChars.Tab & "NumPosCarga, Monto, Volumen, Producto=TProductos.Descripcion, " & _
                         "SobreNombre=(Select SobreNombre From TDespachadores Where NumDesp = TPosCarga.NumDespachador) From TPosCarga, TProductos " & _
                         "Where TPosCarga.Producto = TProductos.Producto and NumEs > 0 "
            Else
                StrSQL = "Select Top " & Top.ToString & "TMovs.NumMov, TMovs.NumPosCarga, TMovs.Monto, " & _
                         "TMovs.Volumen, Producto = TProductos.Descripcion From TMovs, TProductos " & _
                         "Where" & ControlChars.Tab & "TMovs.Producto = TProductos.Producto " & _
                         "and NumPosCarga = " & NumPosCarga.ToString & " Order By NumMov Desc"
            End If

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = StrSQL
            Dr = Cmd.ExecuteReader

            ' Both queries return NumPosCarga, Monto, Volumen and Producto, so one block format
            ' serves either branch.
            Do While Dr.Read
                Respuesta.Text &= "[NumPosCargas] " & ControlChars.Lf & _
                                  "[NumPoscarga]" & Dr("NumPosCarga").ToString & _
                                  "[/NumPoscarga] " & ControlChars.Lf & _
                                  "[Monto]" & Dr("Monto").ToString & _
                                  "[/Monto] " & ControlChars.Lf & _
                                  "[Volumen]" & Dr("Volumen").ToString & _
                                  "[/Volumen] " & ControlChars.Lf & _
                                  "[Producto]" & Dr("Producto").ToString & _
                                  "[/Producto] " & ControlChars.Lf & _
                                  "[/NumPosCargas] " & ControlChars.Lf

            Loop

        Catch
            ' The failing SQL text goes to QuitarCambioDeLinea along with the error description.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSQL))
        Finally
            Cn.Close()
            Cn = Nothing
        End Try
        Respuesta.Text &= ControlChars.Lf & "[/Dispensarios]"
    End Sub

End Class
