Imports System.Data.SqlClient
''' <summary>
''' Records a manual sale for a center inside one transaction, then stamps the new movement with the
''' center and folio. It answers with plain text: "00 " plus the movement number on success,
''' otherwise a two-digit code and a message.
''' </summary>
Public Class actualizar_folio_CR3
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

    ''' <summary>
    ''' Every step shares the same Cmd, connection and transaction. A failing step sets Exito to
    ''' False and overwrites Resultado, so the reply carries the code of the last step that failed.
    ''' Nothing is committed unless every step succeeded.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NumDepto, NumEmpresa, NumEs, NumMov As Integer
        Dim Cmd As SqlCommand
        Dim Db As SqlConnection
        Dim Descripcion, Fecha As String
        ' Request values convert implicitly on assignment. A missing value becomes 0 or Nothing,
        ' and a non-numeric one throws before any Try block runs.
        Dim FolioCR As Integer = Request.Item("FolioCR")
        Dim Monto As Double
        Dim NumCentro As Integer = Request.Item("NumCentro")
        Monto = Request.Item("Monto")
        Fecha = Request.Item("Fecha")
        Descripcion = Request.Item("Descripcion")
        Dim NumUsuario As Integer
        Dim Producto As Integer = Request.Item("Producto")
        Dim Dr As SqlDataReader
        Dim Resultado, SQL, Conexion As String
        Dim Exito As Boolean
        Dim Tipo As Integer = Request.Item("Tipo")
        NumUsuario = Request.Item("NumUsuario")
        Db = Nothing
        Dim Trans As SqlTransaction = Nothing
        Dr = Nothing
        Cmd = New SqlCommand
        SQL = ""
        Conexion = Application.Item("Conexion")
        Resultado = ""
        Exito = True

        Try
            Db = New SqlConnection(Conexion)
            Db.Open()
            ' Every later command goes through Cmd, which carries this transaction, so all of the
            ' writes commit or roll back together.
            Trans = Db.BeginTransaction()
            Cmd.Connection = Db
            Cmd.Transaction = Trans
        Catch
            Exito = False
            Resultado = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
        End Try

        Try
            ' Reads the center's company and the first department row found for that company.
            ' There is no ORDER BY, so which department comes back depends on what the server
            ' returns first.
            SQL = "Select NumEmpresa, NumDepto = (Select Top 1 NumDepto From TDeptos Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto Where NumCentro = " & NumCentro.ToString
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            ' The result of Read is not checked, so for an unknown center the Item access throws
            ' and the request ends in code 02.
            Dr.Read()
            NumEmpresa = Dr.Item("NumEmpresa")
            NumDepto = Dr.Item("NumDepto")
        Catch
            Exito = False
            Resultado = "02 NO SE ENCONTRO EL NUMERO DE EMPRESA DEL CENTRO SELVOTO"
        Finally
            If Dr IsNot Nothing Then Dr.Close()
        End Try

        Try
            ' Takes the first station row with a positive number as the station for the sale.
            SQL = "Select NumEs From TEstaciones Where NumEs > 0 "
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            Dr.Read()
            NumEs = Dr.Item("NumEs")
        Catch
            Exito = False
            Resultado = "03 NO SE ENCONTRO EL NUMERO ESTACION"
        Finally
            If Dr IsNot Nothing Then Dr.Close()
        End Try

        ' The sale is written only when both lookups succeeded. The three steps inside still run
        ' in order even if an earlier one fails.
        If Exito Then
            Try
                ' Fecha and Descripcion go as parameters, while the numbers are concatenated.
                ' DateFormat dmy makes the server read the date text day first.
                SQL = "Set DateFormat dmy Exec VentaManual " & NumEs.ToString & ", " & NumEmpresa.ToString & ", " & NumDepto.ToString & ", 0, 0, " & NumUsuario.ToString & ", @Fecha, " & Monto.ToString & ", @Descripcion, " & Producto.ToString & ", " & Tipo.ToString
                Cmd.Parameters.AddWithValue("@Fecha", If(Fecha, ""))
                Cmd.Parameters.AddWithValue("@Descripcion", If(Descripcion, ""))
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.ExecuteNonQuery()
            Catch
                Exito = False
                Resultado = "04 ERROR AL INSERTAR LA VENTA MANUAL"
            End Try

            Try
                Cmd.CommandTimeout = Variables.TimeOutCommand
                ' Takes the last identity value generated on this connection as the movement
                ' number created by VentaManual. A failure here reports the same code 04 as the
                ' insert.
                Cmd.CommandText = "Select @@IDENTITY as ident"
                Dr = Cmd.ExecuteReader()
                Dr.Read()
                NumMov = Dr.Item("ident")
            Catch
                Exito = False
                Resultado = "04 ERROR AL INSERTAR LA VENTA MANUAL"
            Finally
                If Dr IsNot Nothing Then Dr.Close()
            End Try

            Try
                ' Tags the movement just created with the requesting center and its folio.
                SQL = "Update TMovs Set NumCentro = " & NumCentro.ToString & ",  FolioCR = " & FolioCR.ToString & " Where NumMov = " & NumMov.ToString
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.ExecuteNonQuery()
            Catch
                Exito = False
                Resultado = "05 ERROR AL ACTUALIZAR EL FOLIOCR"
            End Try
        End If

        If Exito Then
            Try
                ' On commit the reply becomes "00 " followed by the movement number, for example
                ' "00 1234".
                Trans.Commit()
                Resultado = "00 " & NumMov.ToString
            Catch
                Trans.Rollback()
                Resultado = "09 ERROR AL MOMENTO DE FINALIZAR LA TRANSACCION"
            Finally
                Db.Close()
                Db = Nothing
            End Try
        Else
            Try
                ' Trans stays Nothing when the connection or the transaction could not be opened,
                ' so the rollback is skipped in that case.
                If Trans IsNot Nothing Then Trans.Rollback()
            Catch
                Resultado = "10 ERROR AL MOMENTO DE HECHAR ATRAS LA TRANSACCION"
            Finally
                Db.Close()
                Db = Nothing
            End Try
        End If

        ' The reply is a single line of text with no page markup, for the calling program to parse
        ' by its first two characters.
        Response.Write(Resultado)
    End Sub

End Class
