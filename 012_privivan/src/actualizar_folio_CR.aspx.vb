Imports System.Data.SqlClient
Public Class actualizar_folio_CR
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
        Dim ImprimirFolioCR, FolioCR, NumMov As Integer
        Dim DBExistente As SqlConnection = Nothing
        ImprimirFolioCR = Request.Item("Imprimir")

        FolioCR = Request.Item("FolioCR")
        NumMov = Request.Item("NumMov")
        Dim cmd As New SqlCommand
        Dim Conexion, SQL As String


        Conexion = Application.Item("Conexion")
        SQL = ""

        Try
            DBExistente = New SqlConnection(Conexion)
            DBExistente.Open()
            cmd.Connection = DBExistente
        Catch
            Response.Write("1" & Err.Description)
            GoTo Fin
        End Try

        Try
            SQL = "Update TMovs Set FolioCR = " & FolioCR.ToString & "Where NumMovFact = " & NumMov.ToString
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = SQL
            cmd.ExecuteNonQuery()
        Catch
            Response.Write(Err.Description & "<br />" & SQL & "<br />")
            GoTo Fin
        End Try

        Response.Write("OK")

Fin:
        DBExistente.Close()
        DBExistente = Nothing
    End Sub


End Class
