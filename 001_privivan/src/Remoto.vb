' Looks up a company and a department in SQL Server by their remote access codes. ValidarEmpresa
' stores its result in the three fields behind the public properties, which callers read after the
' call. On failure it sets NumEmpresa to -1 and RazonSocial to "-1". ValidarDepto does not touch
' that state and returns its result directly, and each call opens and closes its own connection
' from the given connection string.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Public Class Remoto
    Private NumEmp As Integer
    Private RazonS As String
    ''' <summary>
    ''' Only ValidarEmpresa sets this, to 1 or 0, and a failed lookup leaves the previous value in
    ''' place.
    ''' </summary>
    Private SuperCod As Integer

    Public Sub New()

    End Sub

    Public Property NumEmpresa() As Integer
        Get

            Return NumEmp

        End Get
        Set(value As Integer)

            NumEmp = value

        End Set
    End Property

    Public Property RazonSocial() As String
        Get

            Return RazonS

        End Get
        Set(value As String)

            RazonS = value

        End Set
    End Property

    Public Property SuperCodigo() As Integer
        Get

            Return SuperCod

        End Get
        Set(value As Integer)

            SuperCod = value

        End Set
    End Property

    Public Sub ValidarEmpresa(SQLserver As String, RFC As String, CodAccesoRem As String)
        Dim Conn As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim Res As SqlDataReader = Nothing
        Dim Sql As String = ""

        'new conection
        Conn = New SqlConnection(SQLserver)
        ' A failed open is swallowed here, but the query below then throws, so the call ends with
        ' the same -1 result as a missing row.
        Try
            Conn.Open()
            Comm.Connection = Conn
        Catch
        End Try

        'sql statement for open client table
        Sql = "Select NumEmpresa, RazonSocial, Opciones From TEmpresas Where RFC = @RFC and CodAccesoRem = @CodAccesoRem"

        Try
            'create querys
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Sql
            Comm.Parameters.AddWithValue("@RFC", RFC)
            Comm.Parameters.AddWithValue("@CodAccesoRem", CodAccesoRem)
            Res = Comm.ExecuteReader

            'read table data
            Res.Read()
            ' The result of Read is not checked, so with no matching row reading a column throws
            ' and the catch sets the -1 values.
            NumEmp = Res("NumEmpresa")
            RazonS = Res("RazonSocial")

            ' Only the first character of Opciones counts. For example "10" gives 1 and "01" gives
            ' 0, and a null column becomes an empty string and gives 0.
            If Left(Res("Opciones").ToString, 1) = "1" Then
                SuperCod = 1
            Else
                SuperCod = 0
            End If
        Catch ex As Exception
            NumEmp = -1
            RazonS = "-1"
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the connection cannot be opened and -1 when the query fails or no department
    ''' matches both values. Otherwise it returns the NumDepto read back.
    ''' </summary>
    Public Function ValidarDepto(SQLserver As String, NumDepto As String, CodAccesoRemDepto As String) As Integer
        Dim Conn As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim Res As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim VNumDepto As Integer

        'new conection
        Try
            Conn = New SqlConnection(SQLserver)
            Conn.Open()
            Comm.Connection = Conn
        Catch ex As Exception
            Return 0
        End Try

        'sql statement for open client table
        Sql = "Select NumDepto From TDeptos Where NumDepto = @NumDepto and CodAccesoRem = @CodAccesoRem"

        Try
            'create querys
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Sql
            Comm.Parameters.AddWithValue("@NumDepto", NumDepto)
            Comm.Parameters.AddWithValue("@CodAccesoRem", CodAccesoRemDepto)
            Res = Comm.ExecuteReader

            'read table data
            Res.Read()
            VNumDepto = Res("NumDepto")

        Catch ex As Exception
            Return -1
        Finally
            ' This also runs when the catch returns -1, so the connection is closed on that path
            ' too.
            Conn.Close()
            Conn = Nothing
        End Try

        Return VNumDepto

    End Function

End Class
