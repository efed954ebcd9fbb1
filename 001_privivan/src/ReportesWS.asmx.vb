Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class ReportesWS
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Checks the caller's RFC and access code against TEmpresas, then runs the named stored
    ''' procedure with the supplied parameters; failures are not thrown but reported in Respuesta,
    ''' with DS always set.
    ''' </summary>
    <WebMethod()> _
    Public Function ReportePersonalizado(ByVal Procedimiento As String, ByVal Parametros() As Parametros, ByVal RFC As String, ByVal Contra As String) As RespuestaWS
        Dim objConexion As SqlClient.SqlConnection = Nothing
        Dim objCmd As New SqlClient.SqlCommand
        Dim datos As New SqlClient.SqlDataAdapter()
        Dim dr As SqlDataReader = Nothing
        Dim consulta As String = ""
        ' Server, user and password come from Variables; only the catalog is fixed in the string.
        Dim strconexion As String = "data source=" & Variables.ServidorSQL & ";initial catalog=selvoto;persist security info=True;password=" & Variables.PassBD & ";user id=" & Variables.UserBD & ";packet size=4096; Connect Timeout=120"
        Dim ds As New DataSet
        Dim param As SqlParameter = Nothing
        Dim r As New RespuestaWS

        Try
            objConexion = New SqlClient.SqlConnection(strconexion)
            ' If opening fails the method returns here, before the outer Try, so its Finally never
            ' calls Close on a connection that was not opened.
            objConexion.Open()
            objCmd.Connection = objConexion
        Catch ex As Exception
            r.DS = ds
            r.Respuesta = "NO SE CONECTO A LA BD ex:" + ex.Message
            Return r
        End Try

        Try

        Try
            consulta = "Select Count(*) as Cuantos From TEmpresas Where RFC = @RFC and CodAccesoRem = @Contra"
            objCmd.CommandTimeout = Variables.TimeOutCommand
            objCmd.CommandText = consulta
            ' Both values are trimmed, so surrounding spaces in the request do not affect the
            ' match.
            objCmd.Parameters.AddWithValue("@RFC", RFC.Trim())
            objCmd.Parameters.AddWithValue("@Contra", Contra.Trim())
            dr = objCmd.ExecuteReader()
            dr.Read()
            ' A count of zero means no company row matches both RFC and access code.
            If dr("Cuantos") = 0 Then
                r.DS = ds
                r.Respuesta = "CONTRASEÑA INCORRECTA"
                Return r
            Else
                ' The reader must be closed before the same connection runs the report procedure.
                dr.Close()
            End If
        Catch ex As Exception
            r.DS = ds
            r.Respuesta = "Verificando Empresa: " + ex.Message
            Return r
        End Try

        ' A fresh command replaces the check command, so @RFC and @Contra are not carried into the
        ' report call.
        objCmd = New SqlClient.SqlCommand(Procedimiento, objConexion)
        datos = New SqlClient.SqlDataAdapter(objCmd)
        datos.SelectCommand.CommandType = CommandType.StoredProcedure
        ' A Nothing array calls the procedure with no parameters.
        If Parametros IsNot Nothing Then
        For i As Integer = 0 To Parametros.Length - 1
            agregarParametroDA(Parametros(i).Nombre, Parametros(i).Valor, Parametros(i).Tipo, param, datos)
        Next
        End If
        Try
            ' With no table name given, result sets are named "Table", "Table1" and so on.
            datos.Fill(ds)
        Catch ex As Exception
            r.DS = ds
            r.Respuesta = ex.Message
            Return r
        End Try
        r.DS = ds
        r.Respuesta = "OK"
        Return r
        Finally
            objConexion.Close()
        End Try
    End Function

    ''' <summary>
    ''' Each call creates a parameter of the requested SqlDbType and appends it to the adapter's
    ''' select command; objParam is left holding the last one created.
    ''' </summary>
    Protected Sub agregarParametroDA(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType, ByRef objParam As SqlParameter, ByRef objDA As SqlDataAdapter)
        objParam = New SqlParameter(param, tipo)
        objParam.Value = valor
        objDA.SelectCommand.Parameters.Add(objParam)
    End Sub

    ''' <summary>
    ''' One caller-supplied parameter: its name, value and SQL type.
    ''' </summary>
    Public Class Parametros
        Public Nombre As String
        Public Valor As Object
        Public Tipo As SqlDbType
    End Class

    ''' <summary>
    ''' Reply of ReportePersonalizado: the filled DataSet and "OK", or an error message.
    ''' </summary>
    Public Class RespuestaWS
        Public DS As DataSet
        Public Respuesta As String
    End Class
End Class
