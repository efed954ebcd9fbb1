Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.DataSet
Imports System.Data.SqlClient


''' <summary>
''' Web service that runs any stored procedure named by the caller, using caller-supplied
''' parameters. It returns the filled DataSet together with a status string.
''' </summary>
<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
Public Class WS_ReportesPersonalizados
	Inherits System.Web.Services.WebService

	''' <summary>
	''' Describes one stored-procedure argument. Valor reaches agregarParametroDA as a String, so
	''' the provider converts that text to Tipo when the command runs.
	''' </summary>
	Public Class Parametros
		Public Nombre As String
		Public Valor As Object
		Public Tipo As SqlDbType
	End Class

	Public Class RespuestaWS
		Public DS As DataSet
		Public Respuesta As String
	End Class


	<WebMethod()> _
	Public Function ReportePersonalizado(ByVal Procedimiento As String, ByVal Parametros() As WS_ReportesPersonalizados.Parametros, ByVal Clave As String) As WS_ReportesPersonalizados.RespuestaWS
		Dim objConn As SqlConnection = Nothing
		Dim objComm As New SqlCommand

		Dim objReader As SqlDataReader = Nothing
		Dim i As Integer
		Dim strSQL As String = ""
		Dim strConexion As String = "data source=" & Variables.ServidorSQL _
										   & ";initial catalog=selvoto;persist security info=True;" & _
										   "password=" & Variables.PassBD & ";user id=" & _
										   Variables.UserBD & ";packet size=4096; Connect Timeout=120"
		Dim Ds As New DataSet

		Dim objParam As SqlClient.SqlParameter = Nothing
		Dim objDa As SqlClient.SqlDataAdapter
		Dim obj As SqlClient.SqlCommand


		Dim RespuestaWS As New WS_ReportesPersonalizados.RespuestaWS

		' The key is checked before any connection is opened, so a wrong key never touches the
		' database.
		If Clave <> Variables.ClaveReportes Then
			RespuestaWS.DS = Ds
			RespuestaWS.Respuesta = "CLAVE INCORRECTA"
			Return RespuestaWS
		End If

		Try
			objConn = New SqlConnection(strConexion)
			objConn.Open()
			objComm.Connection = objConn
		Catch ex As Exception
			RespuestaWS.DS = Ds
			RespuestaWS.Respuesta = "NO SE CONECTO A LA BD " & " ex:" & ex.Message
			Return RespuestaWS
		End Try
		' Procedimiento is run as a stored procedure name, not as SQL text.
		obj = New SqlClient.SqlCommand(Procedimiento, objConn)

		objDa = New SqlClient.SqlDataAdapter(obj)
		objDa.SelectCommand.CommandType = CommandType.StoredProcedure


		' A Nothing array runs the procedure with no parameters.
		If Parametros IsNot Nothing Then
			For i = 0 To Parametros.Length - 1
				Me.agregarParametroDA(Parametros(i).Nombre, Parametros(i).Valor, Parametros(i).Tipo, objParam, objDa)
			Next
		End If

		Try
			' The connection is already open, so Fill leaves it open; the Finally block disposes
			' it after both success and failure.
			objDa.Fill(Ds)
		Catch exSQL As Exception
			RespuestaWS.DS = Ds
			RespuestaWS.Respuesta = exSQL.Message
			Return RespuestaWS
		Finally
			objConn.Dispose()
		End Try

		RespuestaWS.DS = Ds
		RespuestaWS.Respuesta = "OK"
		Return RespuestaWS


	End Function


	''' <summary>
	''' Creates a parameter with the given name and type, sets its value, and adds it to the
	''' adapter's select command. objParam is passed ByRef, so afterwards it refers to the last
	''' parameter added.
	''' </summary>
	Protected Sub agregarParametroDA(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType, ByRef objParam As SqlClient.SqlParameter, ByRef objDA As SqlClient.SqlDataAdapter)
		objParam = New SqlClient.SqlParameter(param, tipo)
		objParam.Value = valor
		objDA.SelectCommand.Parameters.Add(objParam)
	End Sub

End Class
