Imports System.Data.SqlClient
Public Class consultar_mov
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conexion, SQL As String, Cmd As SqlCommand, Dr As SqlDataReader
        Dim Db As SqlConnection = Nothing
        Cmd = New SqlCommand
        Dim NumMov As String
        SQL = ""
        Conexion = Application.Item("Conexion")
        Try
            Db = New SqlConnection(Conexion)
            Db.Open()
            Cmd.Connection = Db
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumMov From TMovs Where FolioCR = @FolioCR And NumCentro = @NumCentro"
            Cmd.Parameters.AddWithValue("@FolioCR", Request.Item("FolioCR").ToString)
            Cmd.Parameters.AddWithValue("@NumCentro", Request.Item("NumCentro").ToString)

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()


            If Dr.Read() Then
                NumMov = Dr.Item("NumMov")
            Else
                NumMov = "MOV NO ENCONTRADO"
            End If

        Catch
            NumMov = Err.Description
        End Try

        Db.Close()
        Db = Nothing

        Response.Write(NumMov)
    End Sub

End Class
