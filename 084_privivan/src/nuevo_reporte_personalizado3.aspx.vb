' Edits one step of a custom report format. On the first request it checks the user's access to
' option 63, shows the format's description and detail flag, and lists the format's reported
' columns in the DatosColumnas grid with their summarize and order boxes preset from the stored
' values. On confirm, each grid row's box states are written back to TFormatosReportesColumnas,
' and the user moves on to nuevo_reporte_personalizado5.aspx with the same format number. The
' format number arrives in the query string and is kept in CNumFormatoReporte. The grid is bound
' only on the first request, so the save step relies on the rows the page restores on postback.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class nuevo_reporte_personalizado3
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

    ''' <summary>
    ''' Runs on every request, including postbacks. Only the database loading further down is
    ''' limited to the first request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The identifier is rebuilt on each request from the caller's address and the previous
            ' session value, then copied into the hidden idenvalidar field so the page carries it.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        CNumFormatoReporte.Text = Request("NumFormatoReporte")

        Dim CurrentUser As New ClassSelvoto

        ' Response.Redirect ends the request, so for codes 0, -1 and 2 nothing below runs. Only
        ' code 1 fills the user labels, and any other code falls through without them.
        Select Case CurrentUser.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Formatos Archivo Texto"
                Session("mensaje3") = "Opcion: Reportes Texto"
                Response.Redirect("/privivan/selvoto_operacion.aspx" & "?mensaje=1")
            Case 1
                LUsuario.Text = CurrentUser.SobreNombre
                CNumUsuario.Text = CurrentUser.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx" & "?mensaje=1")
        End Select

        ' Skipped on postback so the user's box changes are not overwritten, and skipped when no
        ' format number was given.
        If Not Page.IsPostBack And CNumFormatoReporte.Text <> "" Then
            Dim DataComm As SqlCommand = New SqlCommand
            Dim DataConn As SqlConnection = Nothing
            Dim DataReader As SqlDataReader = Nothing
            Dim Sql As String = "", MyConn As String
            Dim intX As Integer

            MyConn = Application("Conexion")

            Try
                DataConn = New SqlConnection(MyConn)
                DataConn.Open()
                DataComm.Connection = DataConn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                Sql = "Select	NumFormatoReporte, Descripcion, Detallado From TFormatosReportes Where NumFormatoReporte = @NumFormatoReporte"
                DataComm.CommandTimeout = Variables.TimeOutCommand
                DataComm.CommandText = Sql
                DataComm.Parameters.Clear()
                DataComm.Parameters.AddWithValue("@NumFormatoReporte", CNumFormatoReporte.Text)
                DataReader = DataComm.ExecuteReader
                ' The result of Read is not checked. If no format row matches, reading Descripcion
                ' throws and the catch redirects with error 164.
                DataReader.Read()
                CDescripcion.Text = Trim(DataReader.Item("Descripcion"))
                ' This only clears the box: any stored value other than "1" unchecks it, and "1"
                ' leaves the state set in the page markup.
                If DataReader.Item("Detallado") <> "1" Then
                    ChkDetallado.Checked = False
                End If
                DataReader.Close()
            Catch
                If DataReader IsNot Nothing Then DataReader.Close()
                DataConn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=164&ref=" + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            Try
                Sql = "SELECT NumColumnaReporte, " & _
                "Campo = LTRIM(RTRIM(Tabla)) + '.' + LTRIM(RTRIM(Columna)), " & _
                "Reporteada, Sumarizada, Ordenado, Condicion " & _
                "FROM TFormatosReportesColumnas " & _
                "Where NumFormatoReporte = @NumFormatoReporte and Reporteada = 1  " & _
                "Order By OrdenColumna"
                DataComm.CommandTimeout = Variables.TimeOutCommand
                DataComm.CommandText = Sql
                DataComm.Parameters.Clear()
                DataComm.Parameters.AddWithValue("@NumFormatoReporte", CNumFormatoReporte.Text)
                DataReader = DataComm.ExecuteReader
                ' The grid reads straight from the open reader during DataBind, so the reader can
                ' only be closed afterwards, in Finally.
                DatosColumnas.DataSource = DataReader
                DatosColumnas.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Opciones Autorizadas del Usuario Modificado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                DataReader.Close()
                DataConn.Close()
                DataConn = Nothing
            End Try

            ' Rows follow OrdenColumna order. A third cell of "1" checks the summarize box. The
            ' fourth cell is parsed as an integer, and any positive value checks the order box, so
            ' a stored 3 shows as checked.
            For intX = 0 To DatosColumnas.Items.Count - 1
                If DatosColumnas.Items(intX).Cells(2).Text = "1" Then
                    CType(DatosColumnas.Items(intX).FindControl("chkSumarizada"), CheckBox).Checked = True
                End If
                If CInt(DatosColumnas.Items(intX).Cells(3).Text) > 0 Then
                    CType(DatosColumnas.Items(intX).FindControl("chkOrdenado"), CheckBox).Checked = True
                End If
            Next intX

        End If
    End Sub

    ''' <summary>
    ''' Saves the box states for every grid row, then goes to the next step. It uses the rows
    ''' restored on postback, with the first cell holding each column's key.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim DataComm As SqlCommand = New SqlCommand
        Dim DataConn As SqlConnection = Nothing
        Dim DataReader As SqlDataReader = Nothing
        Dim Sql As String = "", MyConn As String
        Dim intX, sumariza, ordena As Integer

        MyConn = Application("Conexion")
        sumariza = 0
        ordena = 0

        Try
            DataConn = New SqlConnection(MyConn)
            DataConn.Open()
            DataComm.Connection = DataConn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' One UPDATE runs per row on a single connection with no transaction. If row 3 fails, rows
        ' 1 and 2 keep their new values before the error redirect.
        For intX = 0 To DatosColumnas.Items.Count - 1
            If CType(DatosColumnas.Items(intX).FindControl("chkSumarizada"), CheckBox).Checked Then
                sumariza = 1
            Else
                sumariza = 0
            End If
            If CType(DatosColumnas.Items(intX).FindControl("chkOrdenado"), CheckBox).Checked Then
                ordena = 1
            Else
                ordena = 0
            End If

            Try
                ' The flags are integers set just above, so they are joined into the text, while
                ' the column key goes in as a parameter. A checked order box always writes 1, so a
                ' stored order value of 3 becomes 1 after saving.
                Sql = "Update TFormatosReportesColumnas " & _
                "Set Sumarizada = " + sumariza.ToString + ", Ordenado = " + ordena.ToString + " " & _
                "Where NumColumnaReporte = @NumColumnaReporte"
                DataComm.CommandTimeout = Variables.TimeOutCommand
                DataComm.CommandText = Sql
                DataComm.Parameters.Clear()
                DataComm.Parameters.AddWithValue("@NumColumnaReporte", DatosColumnas.Items(intX).Cells(0).Text)
                DataComm.ExecuteNonQuery()
            Catch
                DataConn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        Next intX

        DataConn.Close()
        ' Passes the same format number forward so the next step works on this format.
        Response.Redirect("/privivan" + "/reportes/reportespersonalizados/nuevo_reporte_personalizado5.aspx" & "?NumFormatoReporte=" & CNumFormatoReporte.Text)

    End Sub

End Class
