Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Xml.Serialization
Imports System.Web

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class WS_SistemasExternos
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Result envelope returned by every web method here; its public fields are what a caller
    ''' receives, with DS carrying the stored procedure's result tables.
    ''' </summary>
    Public Class RespuestaWS
        Public DS As System.Data.DataSet
        Public Respuesta As String
        ''' <summary>
        ''' Codigo stays 0 except in ConsultarEmpresa, which sets -100 when the database connection
        ''' cannot be opened.
        ''' </summary>
        Public Codigo As Integer
        ''' <summary>
        ''' HuboError becomes True only in the catch blocks; callers check it before trusting DS,
        ''' and on success Respuesta is "OK".
        ''' </summary>
        Public HuboError As Boolean = False
    End Class
   
    ''' <summary>
    ''' Runs stored procedure ws_ConsultarVenta with the sale number and returns its result sets;
    ''' errors are reported in the RespuestaWS rather than thrown.
    ''' </summary>
    <WebMethod()> _
    Public Function ConsultarVenta(ByVal Folio As Integer) As RespuestaWS
        Dim con As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter
        Dim DS As DataSet
        Dim param As SqlParameter = Nothing
        Dim sqlResultado As SqlDataReader = Nothing
        Dim res As New RespuestaWS
        Dim err As String = ""
        Dim cnstr As String

        ' Catalog, packet size and a 120-second connect timeout are fixed, while server, user and
        ' password are read from Variables on every call.
        cnstr = "data source=" + Variables.ServidorSQL + ";initial catalog=selvoto;persist security info=True;password=" + Variables.PassBD + ";user id=" + Variables.UserBD + ";packet size=4096; Connect Timeout=120"

        ' DS is created before the connection is tried, so even the failure paths return an empty
        ' DataSet instead of Nothing.
        DS = New DataSet
        Try
            con = New SqlConnection(cnstr)
            con.Open()
            cmd.Connection = con
        Catch ex As Exception
            ' The connection never opened here, so there is nothing to close before returning the
            ' server name and exception message.
            res.DS = DS
            res.HuboError = True
            res.Respuesta = "NO SE CONECTO A LA BD " + Variables.ServidorSQL + " ex:" + ex.Message
            Return res
        End Try
        cmd = New SqlCommand("ws_ConsultarVenta", con)

        da = New SqlDataAdapter(cmd)
        da.SelectCommand.CommandType = CommandType.StoredProcedure

        ' The folio travels as text and is typed back by SqlDbType.Int, so Folio 1501 becomes
        ' "1501" and reaches the procedure as the integer 1501.
        agregarParametroDA("NumMov", Folio.ToString(), SqlDbType.Int, param, da)
        Try
            ' The connection is already open, so Fill leaves it open; that is why both the error
            ' and success paths close and dispose it themselves.
            da.Fill(DS)
        Catch ex As Exception
            res.DS = DS
            res.HuboError = True
            res.Respuesta = ex.Message
            con.Close()
            con.Dispose()
            Return res
        End Try
        res.DS = DS
        res.Respuesta = "OK"
        con.Close()
        con.Dispose()
        Return res
    End Function


    ''' <summary>
    ''' Same flow as ConsultarVenta but runs ws_ConsultarEmpresa with company initials.
    ''' </summary>
    <WebMethod()> _
    Public Function ConsultarEmpresa(ByVal Siglas As String) As RespuestaWS
        Dim con As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter
        Dim DS As DataSet
        Dim param As SqlParameter = Nothing
        Dim sqlResultado As SqlDataReader = Nothing
        Dim res As New RespuestaWS
        Dim err As String = ""
        Dim cnstr As String
        cnstr = "data source=" + Variables.ServidorSQL + ";initial catalog=selvoto;persist security info=True;password=" + Variables.PassBD + ";user id=" + Variables.UserBD + ";packet size=4096; Connect Timeout=120"

        DS = New DataSet
        Try
            con = New SqlConnection(cnstr)
            con.Open()
            cmd.Connection = con
        Catch ex As Exception
            res.DS = DS
            res.HuboError = True
            ' -100 marks a connection failure; procedure errors in the later catch leave Codigo at
            ' 0.
            res.Codigo = -100
            res.Respuesta = "NO SE CONECTO A LA BD " + Variables.ServidorSQL + " ex:" + ex.Message
            Return res
        End Try
        cmd = New SqlCommand("ws_ConsultarEmpresa", con)

        da = New SqlDataAdapter(cmd)
        da.SelectCommand.CommandType = CommandType.StoredProcedure

        ' Siglas must not be Nothing, because Trim runs outside any Try; surrounding spaces are
        ' removed, so " ABC " is sent as "ABC".
        agregarParametroDA("Siglas", Siglas.Trim, SqlDbType.VarChar, param, da)

        Try
            da.Fill(DS)
        Catch ex As Exception
            res.HuboError = True
            res.DS = DS
            res.Respuesta = ex.Message
            con.Close()
            con.Dispose()
            Return res
        End Try
        res.DS = DS
        res.Respuesta = "OK"
        con.Close()
        con.Dispose()
        Return res
    End Function
    ''' <summary>
    ''' Runs stored procedure DepositoJapay with the deposit details; its reply rows come back in
    ''' DS.
    ''' </summary>
    <WebMethod()> _
    Public Function DepositoJapay(ByVal TipoDispositivo As String,
                             ByVal NombreDispositivo As String,
                             ByVal FechaDispositivo As DateTime,
                             ByVal UsuarioJapay As String,
                             ByVal ClaveJapay As String,
                             ByVal CodigoOperacion As String,
                             ByVal Despachador As String,
                             ByVal MontoDeposito As Double) As RespuestaWS
        Dim con As SqlConnection = Nothing
        Dim cmd As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter
        Dim DS As DataSet
        Dim param As SqlParameter = Nothing
        Dim sqlResultado As SqlDataReader = Nothing
        Dim res As New RespuestaWS
        Dim err As String = ""
        Dim cnstr As String

        cnstr = "data source=" + Variables.ServidorSQL + ";initial catalog=selvoto;persist security info=True;password=" + Variables.PassBD + ";user id=" + Variables.UserBD + ";packet size=4096; Connect Timeout=120"

        DS = New DataSet
        Try
            con = New SqlConnection(cnstr)
            con.Open()
            cmd.Connection = con
        Catch ex As Exception
            res.DS = DS
            res.HuboError = True
            res.Respuesta = "NO SE CONECTO A LA BD " + Variables.ServidorSQL + " ex:" + ex.Message
            Return res
        End Try
        cmd = New SqlCommand("DepositoJapay", con)

        da = New SqlDataAdapter(cmd)
        da.SelectCommand.CommandType = CommandType.StoredProcedure

        ' Each string argument is trimmed before sending, so none of them may be Nothing.
        agregarParametroDA("TipoDispositivo", TipoDispositivo.Trim(), SqlDbType.VarChar, param, da)
        agregarParametroDA("NombreDispositivo", NombreDispositivo.Trim(), SqlDbType.VarChar, param, da)
        ' The DateTime and Double arguments are converted to text to fit the String parameter of
        ' agregarParametroDA, then the DateTime and Money types govern the conversion to SQL
        ' values.
        agregarParametroDA("FechaDispositivo", FechaDispositivo, SqlDbType.DateTime, param, da)
        agregarParametroDA("UsuarioJapay", UsuarioJapay.Trim(), SqlDbType.VarChar, param, da)
        agregarParametroDA("ClaveJapay", ClaveJapay.Trim(), SqlDbType.VarChar, param, da)
        agregarParametroDA("CodigoOperacion", CodigoOperacion.Trim(), SqlDbType.VarChar, param, da)
        agregarParametroDA("Despachador", Despachador.Trim(), SqlDbType.VarChar, param, da)
        agregarParametroDA("MontoDeposito", MontoDeposito, SqlDbType.Money, param, da)

        Try
            ' Any error raised by the procedure lands in Respuesta, with HuboError set.
            da.Fill(DS)
        Catch ex As Exception
            res.DS = DS
            res.HuboError = True
            res.Respuesta = ex.Message
            con.Close()
            con.Dispose()
            Return res
        End Try
        res.DS = DS
        res.Respuesta = "OK"
        con.Close()
        con.Dispose()
        Return res
    End Function
    ''' <summary>
    ''' Creates a typed parameter and appends it to the adapter's select command, so parameters
    ''' reach the procedure in call order; objParam is ByRef and ends up referring to the last
    ''' parameter added.
    ''' </summary>
    Protected Sub agregarParametroDA(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType, ByRef objParam As SqlParameter, ByRef objDA As SqlDataAdapter)
        objParam = New SqlParameter(param, tipo)
        ' The value is kept as a string; the SqlDbType given to the constructor decides how it is
        ' converted when the command runs.
        objParam.Value = valor
        objDA.SelectCommand.Parameters.Add(objParam)
    End Sub
End Class
