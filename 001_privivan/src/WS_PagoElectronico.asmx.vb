Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports privivan.Codificar
Imports System.Web.UI
Imports System.Configuration

''' <summary>
''' Each web method runs one stored procedure on objConn and reports failures in the returned object
''' (NumError = 1 plus the exception message) instead of throwing. ASMX creates a fresh instance per
''' request, so objConn, objCmd and objDA are shared only between a method and the helpers it calls.
''' </summary>
<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class WS_PagoElectronico
    Inherits System.Web.Services.WebService
    ''' <summary>
    ''' Opened lazily: each method opens it only when Closed, and it then stays open for later calls
    ''' on this instance until Dispose closes it.
    ''' </summary>
    Public objConn As IDbConnection 'Declaro la conexión
    Private objParam As SqlParameter
    ''' <summary>
    ''' agregarParametroCOM adds to whatever command this field holds, so every method must assign
    ''' its new SqlCommand here before adding parameters.
    ''' </summary>
    Private objCmd As New SqlCommand
    Private objDA As SqlDataAdapter

    Public Sub New()
        ' The configured connection string holds the placeholders @USUARIO, @PASSWORD,
        ' @SERVIDORSQL and @BASEDATOS, replaced from Variables; the connection is not opened here.
        objConn = New SqlConnection(ConfigurationManager.ConnectionStrings("SelvotoSqlServer").ConnectionString.Replace("@USUARIO", Variables.UserBD).Replace("@PASSWORD", Variables.PassBD).Replace("@SERVIDORSQL", Variables.ServidorSQL).Replace("@BASEDATOS", Variables.NombreBD))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso objConn IsNot Nothing Then
            objConn.Close()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Runs TPE_IniciarSesion with NumSerie, DireccionIP and Descripcion and maps the first row
    ''' into a WS_Terminal; a non-zero TipoTransaccionPagoElectronico column triggers a nested load
    ''' of that type on the same connection.
    ''' </summary>
    <WebMethod()> _
    Public Function IniciarSesion(ByVal NumSerie As String, ByVal DireccionIP As String, ByVal Descripcion As String) As WS_Terminal
        Dim dr As SqlDataReader
        Dim r As New WS_Terminal
        objCmd = New SqlCommand("TPE_IniciarSesion", objConn)
        objCmd.CommandType = CommandType.StoredProcedure

        agregarParametroCOM("NumSerie", NumSerie, SqlDbType.VarChar)
        agregarParametroCOM("DireccionIP", DireccionIP, SqlDbType.VarChar)
        agregarParametroCOM("Descripcion", Descripcion, SqlDbType.VarChar)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            dr = objCmd.ExecuteReader()
        Catch ex As Exception
            r.NumError = 1
            r.DescripcionError = ex.Message
            Return r
        End Try
        If dr.Read Then
            With r
                .NumTerminal = dr("NumTerminal")
                .DescripcionTerminal = dr("DescripcionTerminal")
                .DireccionIP = dr("DireccionIP")
                .NumSerie = dr("NumSerie")
                .EstadoConexion = dr("EstadoConexion")
                .TipoTerminal = dr("TipoTerminal")
                .Autorizacion = dr("Autorizacion")
                .DescripcionTipoTerminal = dr("DescripcionTipoTerminal")
                Dim aux As Integer = dr("TipoTransaccionPagoElectronico")
                ' The reader must be closed before the nested call: a SqlConnection cannot execute
                ' another command while a reader is open on it unless the connection string
                ' enables multiple active result sets.
                dr.Close()
                ' Zero means no transaction type, leaving the field Nothing; a failure in the
                ' nested call shows in that object's own NumError, not in r.NumError.
                If aux <> 0 Then
                    .TipoTransaccionPagoElectronico = TipoTransaccionPagoElectronico(aux)
                End If
            End With
        Else
            ' A missing row is reported as NumError = 1 even though the procedure ran without
            ' error.
            dr.Close()
            r.NumError = 1
            r.DescripcionError = "NO SE ENCONTRO EL TIPO DE TRANSACCION"
        End If
        Return r
    End Function

    ''' <summary>
    ''' Loads one transaction type's description and company number, then its Variable/Valor pairs
    ''' through CargarConfiguracion.
    ''' </summary>
    <WebMethod()> _
    Public Function TipoTransaccionPagoElectronico(ByVal TipoTransaccion As Integer) As WS_TipoTransaccionPagoElectronico
        Dim dr As SqlDataReader
        Dim r As New WS_TipoTransaccionPagoElectronico
        objCmd = New SqlCommand("TPE_TipoTransaccionPagoElectronico", objConn)
        objCmd.CommandType = CommandType.StoredProcedure

        ' The Integer travels as text and is converted back by SqlClient to the declared Int type
        ' when the command executes.
        agregarParametroCOM("TipoTransaccion", TipoTransaccion.ToString, SqlDbType.Int)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            dr = objCmd.ExecuteReader()
        Catch ex As Exception
            r.NumError = 1
            r.DescripcionError = ex.Message
            Return r
        End Try
        If dr.Read Then
            With r
                .TipoTransaccion = TipoTransaccion
                .Descripcion = dr("Descripcion")
                .NumEmpresa = dr("NumEmpresa")
            End With
            ' Closed before CargarConfiguracion, which replaces objCmd and runs a new reader on
            ' the same connection.
            dr.Close()
            r.Config = CargarConfiguracion(TipoTransaccion)
        Else
            dr.Close()
            r.NumError = 1
            r.DescripcionError = "NO SE ENCONTRO EL TIPO DE TRANSACCION"
        End If
        Return r
    End Function

    <WebMethod()> _
    Public Function TipoTransaccionesPagoElectronico() As WS_DataSet
        objCmd = New SqlCommand("TPE_TipoTransaccionesPagoElectronico", objConn)
        objDA = New SqlDataAdapter(objCmd)
        objDA.SelectCommand.CommandType = CommandType.StoredProcedure
        Dim r As New WS_DataSet
        r.DS = New DataSet
        Try
            ' Opening before Fill matters: a SqlDataAdapter given an open connection leaves it
            ' open, whereas one given a closed connection opens and closes it itself.
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            objDA.Fill(r.DS)
        Catch ex As Exception
            r.NumError = 1
            r.DescripcionError = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Delegates to a new WS_PosCarga instance; nothing here opens objConn.
    ''' </summary>
    <WebMethod()> _
    Public Function Estado_PC(ByVal NumPosCarga As Integer) As WS_PosCarga.WS_PC
        Dim PosCarga As New WS_PosCarga
        Return PosCarga.Estado_PC(NumPosCarga)
    End Function

    ''' <summary>
    ''' Sends all ten arguments to TPE_AplicarPrepago_PC and returns the first column of its first
    ''' row as NumTransaccionPE.
    ''' </summary>
    <WebMethod()> _
    Public Function AplicarPrepago_PC(ByVal TipoTransaccion As Integer, ByVal NumPosCarga As Integer, ByVal ID As String, ByVal Producto As Integer, ByVal Monto As Decimal, ByVal Usuario As String, ByVal Clave As String, ByVal NumSerie As String, ByVal Kilometraje As Integer, ByVal Dependencia As String) As WS_RespuestaAplicarPrepago
        Dim r As New WS_RespuestaAplicarPrepago
        objCmd = New SqlCommand("TPE_AplicarPrepago_PC", objConn)
        objCmd.CommandType = CommandType.StoredProcedure

        ' agregarParametroCOM takes its value as String, so Integer and Decimal arguments are
        ' converted to text here and back to Int or Money by SqlClient when the command runs,
        ' inside the Try.
        agregarParametroCOM("TipoTransaccion", TipoTransaccion, SqlDbType.Int)

        agregarParametroCOM("NumPosCarga", NumPosCarga, SqlDbType.Int)
        agregarParametroCOM("ID", ID, SqlDbType.VarChar)
        agregarParametroCOM("Producto", Producto, SqlDbType.Int)
        agregarParametroCOM("Monto", Monto, SqlDbType.Money)
        agregarParametroCOM("Usuario", Usuario, SqlDbType.VarChar)
        agregarParametroCOM("Clave", Clave, SqlDbType.VarChar)
        agregarParametroCOM("NumSerie", NumSerie, SqlDbType.VarChar)
        agregarParametroCOM("Kilometraje", Kilometraje, SqlDbType.Int)
        agregarParametroCOM("Dependencia", Dependencia, SqlDbType.VarChar)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            ' ExecuteScalar yields Nothing when the procedure returns no rows, which converts to
            ' 0; a DBNull or non-numeric value fails the conversion and is reported through
            ' NumError and Respuesta.
            r.NumTransaccionPE = objCmd.ExecuteScalar()
        Catch ex As Exception
            r.NumError = 1
            r.Respuesta = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Same pattern as AplicarPrepago_PC with TPE_CancelarAutorizacion_PC; the scalar result, not
    ''' the NumTransaccionPE argument, fills the reply.
    ''' </summary>
    <WebMethod()> _
    Public Function CancelarAutorizacion_PC(ByVal NumTransaccionPE As Integer, ByVal NumPosCarga As Integer) As WS_RespuestaAplicarPrepago
        Dim r As New WS_RespuestaAplicarPrepago
        objCmd = New SqlCommand("TPE_CancelarAutorizacion_PC", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumTransaccionPE", NumTransaccionPE, SqlDbType.Int)
        agregarParametroCOM("NumPosCarga", NumPosCarga, SqlDbType.Int)
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            r.NumTransaccionPE = objCmd.ExecuteScalar()
        Catch ex As Exception
            r.NumError = 1
            r.Respuesta = ex.Message
        End Try
        Return r
    End Function


    ''' <summary>
    ''' Identical to CancelarAutorizacion_PC except that it runs TPE_CancelarAutorizacion_PCFin.
    ''' </summary>
    <WebMethod()> _
    Public Function CancelarAutorizacion_PCFin(ByVal NumTransaccionPE As Integer, ByVal NumPosCarga As Integer) As WS_RespuestaAplicarPrepago
        Dim r As New WS_RespuestaAplicarPrepago
        objCmd = New SqlCommand("TPE_CancelarAutorizacion_PCFin", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumTransaccionPE", NumTransaccionPE, SqlDbType.Int)
        agregarParametroCOM("NumPosCarga", NumPosCarga, SqlDbType.Int)
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            r.NumTransaccionPE = objCmd.ExecuteScalar()
        Catch ex As Exception
            r.NumError = 1
            r.Respuesta = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Fills a DataSet from TPE_VentasPorFinalizar_PC filtered by NumSerie.
    ''' </summary>
    <WebMethod()> _
    Public Function VentasPorFinalizar_PC(ByVal NumSerie As String) As WS_DataSet
        objCmd = New SqlCommand("TPE_VentasPorFinalizar_PC", objConn)
        objDA = New SqlDataAdapter(objCmd)
        objDA.SelectCommand.CommandType = CommandType.StoredProcedure
        Dim r As New WS_DataSet
        r.DS = New DataSet

        ' objDA.SelectCommand is the objCmd just created, so the parameter goes onto the same
        ' command agregarParametroCOM would use.
        agregarParametroDA("NumSerie", NumSerie, SqlDbType.VarChar)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            objDA.Fill(r.DS)
        Catch ex As Exception
            r.NumError = 1
            r.DescripcionError = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Runs TPE_FinalizarVenta_PCFin with the transaction, position and transaccionId, returning
    ''' the scalar result in NumTransaccionPE.
    ''' </summary>
    <WebMethod()> _
    Public Function FinalizarVenta_PCFin(ByVal NumTransaccionPE As Integer, ByVal NumPosCarga As Integer, ByVal transaccionId As Integer, ByVal Impreso As Boolean) As WS_RespuestaAplicarPrepago
        Dim r As New WS_RespuestaAplicarPrepago
        objCmd = New SqlCommand("TPE_FinalizarVenta_PCFin", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumTransaccionPE", NumTransaccionPE, SqlDbType.Int)
        agregarParametroCOM("NumPosCarga", NumPosCarga, SqlDbType.Int)
        agregarParametroCOM("transaccionId", transaccionId, SqlDbType.Int)
        ' The print outcome is sent as a code: Impreso True sends EstadoImp 1, False sends 2.
        If Impreso = True Then
            agregarParametroCOM("EstadoImp", 1, SqlDbType.Int)
        Else
            agregarParametroCOM("EstadoImp", 2, SqlDbType.Int)
        End If
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            r.NumTransaccionPE = objCmd.ExecuteScalar()
        Catch ex As Exception
            r.NumError = 1
            r.Respuesta = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Passes RespuestaError to TPE_FinalizarVenta_PCErr; if this call itself fails, the exception
    ''' text goes to the reply's Respuesta, not to the procedure.
    ''' </summary>
    <WebMethod()> _
    Public Function FinalizarVenta_PCErr(ByVal NumTransaccionPE As Integer, ByVal NumPosCarga As Integer, ByVal RespuestaError As String) As WS_RespuestaAplicarPrepago
        Dim r As New WS_RespuestaAplicarPrepago
        objCmd = New SqlCommand("TPE_FinalizarVenta_PCErr", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumTransaccionPE", NumTransaccionPE, SqlDbType.Int)
        agregarParametroCOM("NumPosCarga", NumPosCarga, SqlDbType.Int)
        agregarParametroCOM("Respuesta", RespuestaError, SqlDbType.VarChar)
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            r.NumTransaccionPE = objCmd.ExecuteScalar()
        Catch ex As Exception
            r.NumError = 1
            r.Respuesta = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Sends EstadoImp unchanged, so the caller supplies the code that FinalizarVenta_PCFin derives
    ''' from Impreso (1 or 2).
    ''' </summary>
    <WebMethod()> _
    Public Function FinalizarVenta_PCPrint(ByVal NumTransaccionPE As Integer, ByVal NumPosCarga As Integer, ByVal EstadoImp As Integer) As WS_RespuestaAplicarPrepago
        Dim r As New WS_RespuestaAplicarPrepago
        objCmd = New SqlCommand("TPE_FinalizarVenta_PCPrint", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumTransaccionPE", NumTransaccionPE, SqlDbType.Int)
        agregarParametroCOM("NumPosCarga", NumPosCarga, SqlDbType.Int)
        agregarParametroCOM("EstadoImp", EstadoImp, SqlDbType.Int)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            r.NumTransaccionPE = objCmd.ExecuteScalar()
        Catch ex As Exception
            r.NumError = 1
            r.Respuesta = ex.Message
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Each call builds a new SqlParameter with the given SqlDbType; the String value is converted
    ''' by SqlClient only at execution, so a bad value surfaces there.
    ''' </summary>
    Protected Sub agregarParametroDA(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType)
        objParam = New SqlParameter(param, tipo)
        objParam.Value = valor
        objDA.SelectCommand.Parameters.Add(objParam)
    End Sub

    ''' <summary>
    ''' Same as agregarParametroDA but targets objCmd; it is always called after objCmd is replaced,
    ''' otherwise parameters would pile onto the previous command.
    ''' </summary>
    Protected Sub agregarParametroCOM(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType)
        objParam = New SqlParameter(param, tipo)
        objParam.Value = valor
        objCmd.Parameters.Add(objParam)
    End Sub

    ''' <summary>
    ''' Returns Nothing, not an empty array, when the procedure yields no rows or cannot be opened
    ''' or executed; callers get no error number from this path.
    ''' </summary>
    Function CargarConfiguracion(ByVal TipoTransaccion As Integer) As WS_TipoTransaccionPagoElectronicoConfig()
        objCmd = New SqlCommand("TPE_CargarConfiguracion", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("TipoTransaccion", TipoTransaccion.ToString, SqlDbType.Int)
        Dim cls() As WS_TipoTransaccionPagoElectronicoConfig
        Dim dr As SqlDataReader
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.Open()
            End If
            dr = objCmd.ExecuteReader()
        Catch ex As Exception
            Return cls
        End Try

        ' The array grows by one slot per row: ReDim Preserve cls(cls.Length) raises the upper
        ' bound to the old length, e.g. length 2 becomes bounds 0..2 and row three lands in
        ' cls(2).
        Do While dr.Read
            If cls Is Nothing Then
                ReDim cls(0)
            Else
                ReDim Preserve cls(cls.Length)
            End If
            cls(cls.Length - 1) = New WS_TipoTransaccionPagoElectronicoConfig
            With cls(cls.Length - 1)
                .Variable = dr("Variable")
                .Valor = dr("Valor")
            End With
        Loop
        dr.Close()
        Return cls
    End Function

    ''' <summary>
    ''' Reply of IniciarSesion; NumError stays 0 on success, and TipoTransaccionPagoElectronico is
    ''' Nothing when the terminal's type is 0 or the terminal lookup failed.
    ''' </summary>
    Public Class WS_Terminal
        Public NumTerminal As Integer
        Public DescripcionTerminal As String
        Public DireccionIP, NumSerie As String
        Public EstadoConexion, TipoTerminal As Integer
        Public Autorizacion, DescripcionTipoTerminal As String

        Public TipoTransaccionPagoElectronico As WS_TipoTransaccionPagoElectronico

        Public NumError As Integer
        Public DescripcionError As String
    End Class

    Public Class WS_TipoTransaccionPagoElectronico
        Public TipoTransaccion As Integer
        Public Descripcion As String
        Public NumEmpresa As Integer

        Public NumError As Integer
        Public DescripcionError As String

        ''' <summary>
        ''' Nothing when CargarConfiguracion found no rows or failed.
        ''' </summary>
        Public Config() As WS_TipoTransaccionPagoElectronicoConfig
    End Class

    Public Class WS_TipoTransaccionPagoElectronicoConfig
        Public Variable, Valor As String
    End Class

    ''' <summary>
    ''' Respuesta carries only an exception message; it is left Nothing on success.
    ''' </summary>
    Public Class WS_RespuestaAplicarPrepago
        Public NumTransaccionPE As Integer
        Public NumError As Integer
        Public Respuesta As String
    End Class

    ''' <summary>
    ''' DS is assigned before the query runs, so a failed call still returns a DataSet object.
    ''' </summary>
    Public Class WS_DataSet
        Public NumError As Integer
        Public DescripcionError As String
        Public DS As DataSet
    End Class

End Class
