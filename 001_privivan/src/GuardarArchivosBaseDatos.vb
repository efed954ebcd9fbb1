Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Public Class GuardarArchivosBaseDatos

    ''' <summary>
    ''' Stores the whole upload as one new row in solicitantes.identificacion. Returns "0" when the
    ''' connection fails.
    ''' </summary>
    Function GuardarArchivoBaseDatos(SQLServer As String, txtUpload As FileUpload) As String
        Dim SQLconnection As SqlConnection = Nothing
        Dim Command As SqlCommand
        'Abrimos la conexión
        Try
            SQLconnection = New SqlClient.SqlConnection(SQLServer)
            SQLconnection.Open()
            Command = New SqlClient.SqlCommand("INSERT INTO [solicitantes] ([identificacion]) VALUES (@ImageData)", SQLconnection)
        Catch
            GuardarArchivoBaseDatos = "0"
            Exit Function
        End Try
        Try
            'Almacenamos los bytes del Archivo
            Dim imgByteData(txtUpload.PostedFile.InputStream.Length - 1) As Byte
            txtUpload.PostedFile.InputStream.Read(imgByteData, 0, imgByteData.Length)
            'Asignamos los parámetros a la consulta
            Command.Parameters.AddWithValue("@ImageData", imgByteData)
            'ejecutamos el comando
            Command.ExecuteNonQuery()
            'Archivo Guardado En la base de Datos
        Finally
            SQLconnection.Close()
        End Try
        SQLconnection = Nothing
        GuardarArchivoBaseDatos = "Archivo guardado en la base de datos"
    End Function

End Class
