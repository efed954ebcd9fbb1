' Runs SELECT text against SQL Server and returns the rows as a DataSet. The constructor builds
' one connection by filling placeholder tokens in the "SelvotoSqlServer" connection string with
' values from Variables. Buscar creates a new command and adapter on each call, binds an optional
' @Busqueda value, and opens the connection only when it is closed. The connection is not closed
' here, so later calls on the same instance reuse it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration

Public Class ClassBusquedas

    Public objConn As IDbConnection
    Private objParam As SqlParameter
    Private objCmd As SqlCommand
    Private objDA As SqlDataAdapter

    Public Sub New()

        ' Replace swaps each token literally, and a token missing from the configured string
        ' leaves it unchanged.
        objConn = New SqlConnection(ConfigurationManager.ConnectionStrings("SelvotoSqlServer").ConnectionString.Replace("@USUARIO", Variables.UserBD).Replace("@PASSWORD", Variables.PassBD).Replace("@SERVIDORSQL", Variables.ServidorSQL).Replace("@BASEDATOS", Variables.NombreBD))
        objCmd = New SqlCommand()

    End Sub


    Public Function Buscar(SQL As String, Busqueda As String) As DataSet

        objCmd = New SqlCommand(SQL, objConn)
        objDA = New SqlDataAdapter(objCmd)
        objDA.SelectCommand.CommandType = CommandType.Text

        ' When Busqueda is Nothing no parameter is bound, so the SQL text must then not use
        ' @Busqueda, while an empty string is still bound.
        If Busqueda IsNot Nothing Then
            agregarParametroDA("@Busqueda", Busqueda, SqlDbType.VarChar)
        End If

        Dim objDs As New DataSet


        Try

            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If

            ' Fill adds one table per result set, and callers read Tables(0).
            objDA.Fill(objDs)

        Catch ex As Exception
            Throw ex
        End Try

        Return objDs

    End Function

    ''' <summary>
    ''' Adds to the adapter of the latest Buscar call, so it must run after objDA is assigned for
    ''' the current query.
    ''' </summary>
    Protected Sub agregarParametroDA(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType)
        objParam = New SqlParameter(param, tipo)
        objParam.Value = valor
        objDA.SelectCommand.Parameters.Add(objParam)
    End Sub

    Protected Sub agregarParametroCOM(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType)
        objParam = New SqlParameter(param, tipo)
        objParam.Value = valor
        objCmd.Parameters.Add(objParam)
    End Sub

End Class
