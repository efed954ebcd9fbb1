' Searches companies through the stored procedure sp_BuscarEmpresas and returns the DataSet it
' fills. The connection is built the same way as in ClassBusquedas, by substituting tokens in the
' "SelvotoSqlServer" string with values from Variables. BuscarEmpresas creates a fresh command and
' adapter, binds the search text, four payment filters that start at -1 and a detail flag, and
' then switches on the filters named in a comma-separated list. The procedure receives every
' parameter on every call, so the -1 defaults are what mark a filter as not chosen.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration

Public Class ClassEmpresas


    Public objConn As IDbConnection
    Private objParam As SqlParameter
    Private objCmd As SqlCommand
    Private objDA As SqlDataAdapter

    Public Sub New()

        objConn = New SqlConnection(ConfigurationManager.ConnectionStrings("SelvotoSqlServer").ConnectionString.Replace("@USUARIO", Variables.UserBD).Replace("@PASSWORD", Variables.PassBD).Replace("@SERVIDORSQL", Variables.ServidorSQL).Replace("@BASEDATOS", Variables.NombreBD))
        objCmd = New SqlCommand()

    End Sub


    Public Function BuscarEmpresas(Busqueda As String, MEsporadicos As String, BusquedaDetallada As Boolean) As DataSet

        objCmd = New SqlCommand("sp_BuscarEmpresas", objConn)
        objDA = New SqlDataAdapter(objCmd)
        objDA.SelectCommand.CommandType = CommandType.StoredProcedure

        ' A trailing space is always appended, so a Busqueda of Nothing reaches the procedure as a
        ' single space.
        agregarParametroDA("Busqueda", Busqueda & " ", SqlDbType.VarChar)
        ' valor is declared As String, so -1 travels as the string "-1" into an Int parameter.
        agregarParametroDA("Efectivo", -1, SqlDbType.Int)
        agregarParametroDA("Debito", -1, SqlDbType.Int)
        agregarParametroDA("Credito", -1, SqlDbType.Int)
        agregarParametroDA("Esporadica", -1, SqlDbType.Int)

        ' The Boolean is sent as 1 or 0.
        If BusquedaDetallada Then
            agregarParametroDA("BusquedaDetallada", 1, SqlDbType.Int)
        Else
            agregarParametroDA("BusquedaDetallada", 0, SqlDbType.Int)
        End If

        ' MEsporadicos must not be Nothing, because Split is called on it directly. For example,
        ' "0, 3" splits into "0" and " 3", and trimming matches both, which sets Efectivo to 0 and
        ' Esporadica to 3 while Debito and Credito stay -1. Unknown codes are ignored, and
        ' repeating a code sets the same value again.
        For Each i In MEsporadicos.Split(",")

            Select Case i.ToString.Trim

                Case "0"
                    ' Parameters are looked up by the same names they were bound under, without an
                    ' @ prefix.
                    objDA.SelectCommand.Parameters("Efectivo").Value = 0

                Case "1"
                    objDA.SelectCommand.Parameters("Debito").Value = 1

                Case "2"
                    objDA.SelectCommand.Parameters("Credito").Value = 2

                Case "3"
                    objDA.SelectCommand.Parameters("Esporadica").Value = 3

            End Select

        Next

        Dim objDs As New DataSet


        Try

            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If

            objDA.Fill(objDs)

        Catch ex As Exception
            Throw ex
        End Try

        Return objDs

    End Function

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
