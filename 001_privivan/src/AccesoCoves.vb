''' <summary>
''' Validates a nickname and key against TUsuariosCoves and keeps the matched user's number,
''' nickname and type in fields exposed by the three properties. Call ValidarUsuarioCOVES first; a
''' lookup that finds no row leaves them at -1 and "-1".
''' </summary>
Public Class AccesoCoves

    Private NumUsu As Integer
    Private SobreN As String
    Private TipoUsu As Integer
    Property NumUsuarioCOVES() As Integer
        Get
            Return NumUsu
        End Get
        Set(ByVal value As Integer)
            NumUsu = value
        End Set
    End Property
    Property SobreNombre() As String
        Get
            Return SobreN
        End Get
        Set(ByVal value As String)
            SobreN = value
        End Set
    End Property
    Property TipoUsuarioCOVES() As Integer
        Get
            Return TipoUsu
        End Get
        Set(ByVal value As Integer)
            TipoUsu = value
        End Set
    End Property

    ''' <summary>
    ''' SQL errors propagate after closing the connection; any other failure is recorded as the -1
    ''' values rather than thrown.
    ''' </summary>
    Sub ValidarUsuarioCOVES(ByVal SQLserver As String, ByVal SobreNombre As String, ByVal Clave As String, ByVal NumEs As Integer)

        Dim conn As SqlClient.SqlConnection = Nothing 'Declaro la conexión
        Dim cmd As New SqlClient.SqlCommand 'Declaro El comando
        Dim respuesta As SqlClient.SqlDataReader = Nothing
        Dim SSQL As String = ""

        conn = New SqlClient.SqlConnection(SQLserver) 'Instancio la conexoón

        Try 'Abro la conexión
            conn.Open()
            cmd.Connection = conn
        Catch
            Throw
        End Try

        Try
            SSQL = "Select NumUsuarioCOVES, SobreNombre, TipoUsuarioCoves From TUsuariosCoves Where SobreNombre = @SobreNombre and Clave = @Clave"
            cmd.Parameters.AddWithValue("@SobreNombre", If(SobreNombre, ""))
            ' The key is compared in the form returned by encripta.encriptar, not as typed; a
            ' Nothing result becomes an empty string.
            cmd.Parameters.AddWithValue("@Clave", If(encripta.encriptar(Clave), ""))
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = SSQL

            respuesta = cmd.ExecuteReader
            ' Read's result is unchecked: with no matching row the column reads below throw
            ' InvalidOperationException, which the second Catch turns into the -1 values.
            respuesta.Read()

            NumUsu = respuesta("NumUsuarioCOVES")
            SobreN = respuesta("SobreNombre")
            TipoUsu = respuesta("TipoUsuarioCoves")

        Catch ex As SqlClient.SqlException
            conn.Close()
            Throw
        Catch
            NumUsu = -1
            SobreN = "-1"
            TipoUsu = -1
        End Try

        conn.Close()
        conn = Nothing

    End Sub
End Class
