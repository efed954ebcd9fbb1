Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Produces report DataSets in two steps on one connection: a first stored procedure receives the
''' filters, then a second stored procedure is read into the DataSet that is returned.
''' </summary>
Public Class ClassReporteEspecial
    ''' <summary>
    ''' Both report methods share this one connection; each opens it only when closed and closes it
    ''' in Finally, so the two commands of a call run in sequence on the same open connection.
    ''' </summary>
    Dim objConn As IDbConnection
    Public Sub New()
        ' Server and database names come from Variables; Connect Timeout allows 120 seconds to
        ' open the connection.
        objConn = New System.Data.SqlClient.SqlConnection("data source=" & Variables.ServidorSQL & ";initial catalog=" & Variables.NombreBD & ";persist security info=True;password=YOUR_DB_PASSWORD;user id=SQLAdmin;packet size=4096; Connect Timeout=120")
    End Sub
    ''' <summary>
    ''' Returns a DataSet whose result table is named "TMovs"; the six arguments are sent only to
    ''' the first procedure.
    ''' </summary>
    Function REP_VentasDesglosadoEXCEL(FechaInicial As Date, FechaFinal As Date, TipoPoliza As String, NumPoliza As Integer, ConceptoPoliza As String, FechaPoliza As Date) As DataSet
        Dim objDS As New DataSet
        Dim objCmd As New SqlCommand("RPVentasDesglosadoEXCEL", objConn)
        objCmd.CommandType = CommandType.StoredProcedure

        Dim objParam As New SqlParameter("@FechaInicial", SqlDbType.DateTime)
        objParam.Value = FechaInicial
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@FechaFinal", SqlDbType.DateTime)
        objParam.Value = FechaFinal
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@TipoPoliza ", SqlDbType.VarChar)
        objParam.Value = TipoPoliza
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@NumPoliza", SqlDbType.Int)
        objParam.Value = NumPoliza
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@ConceptoPoliza", SqlDbType.VarChar)
        objParam.Value = ConceptoPoliza
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@FechaPoliza", SqlDbType.DateTime)
        objParam.Value = FechaPoliza
        objCmd.Parameters.Add(objParam)

        Try
            ' Opening only when closed lets the method run whether or not the connection was left
            ' open.
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()

            End If
            ' Runs the first procedure; any rows it returns are discarded, and only the following
            ' procedure's result reaches the caller.
            objCmd.ExecuteNonQuery()

            ' objCmd is replaced here, so none of the parameters added above are sent to this
            ' second procedure.
            objCmd = New SqlClient.SqlCommand("RPVentasDesglosadoEXCELExcel", objConn)
            With New SqlClient.SqlDataAdapter(objCmd)
                .SelectCommand.CommandType = CommandType.StoredProcedure
                ' Fill opens nothing itself here because the connection is already open; the first
                ' result set becomes table "TMovs".
                .Fill(objDS, "TMovs")
            End With

        Catch ex As Exception
            ' Passes the failure to the caller; the Finally block still closes the connection
            ' before it propagates.
            Throw ex
        Finally
            ' Runs on success and on failure, so the shared connection is closed whenever the
            ' method returns.
            objConn.Close()
        End Try
        Return objDS
    End Function
    ''' <summary>
    ''' Follows the same two-step flow as REP_VentasDesglosadoEXCEL, with one extra filter sent to
    ''' the first procedure.
    ''' </summary>
    Function REP_VentasDesglosadoEmpresasEXCEL(FechaInicial As Date, FechaFinal As Date, TipoEmpresa As Integer, TipoPoliza As String, NumPoliza As Integer, ConceptoPoliza As String, FechaPoliza As Date) As DataSet
        Dim objDS As New DataSet
        Dim objCmd As New SqlCommand("RPVentasDesglosadoEmpresasEXCEL", objConn)
        objCmd.CommandType = CommandType.StoredProcedure

        Dim objParam As New SqlParameter("@FechaInicial", SqlDbType.DateTime)
        objParam.Value = FechaInicial
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@FechaFinal", SqlDbType.DateTime)
        objParam.Value = FechaFinal
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@TipoVenta", SqlDbType.Int)
        ' The value is shifted by one before sending, e.g. TipoEmpresa 0 is passed as @TipoVenta
        ' 1.
        objParam.Value = TipoEmpresa + 1
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@TipoPoliza ", SqlDbType.VarChar)
        objParam.Value = TipoPoliza
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@NumPoliza", SqlDbType.Int)
        objParam.Value = NumPoliza
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@ConceptoPoliza", SqlDbType.VarChar)
        objParam.Value = ConceptoPoliza
        objCmd.Parameters.Add(objParam)

        objParam = New SqlParameter("@FechaPoliza", SqlDbType.DateTime)
        objParam.Value = FechaPoliza
        objCmd.Parameters.Add(objParam)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()

            End If
            objCmd.ExecuteNonQuery()

            ' The second command is again created with no parameters.
            objCmd = New SqlClient.SqlCommand("RPVentasDesglosadoEmpresasEXCELExcel", objConn)
            With New SqlClient.SqlDataAdapter(objCmd)
                .SelectCommand.CommandType = CommandType.Text
                .Fill(objDS, "TMovs")
            End With

        Catch ex As Exception
            Throw ex
        Finally
            objConn.Close()
        End Try
        Return objDS
    End Function

End Class
