Imports System.IO
Imports System.Data.SqlClient
Imports System.Net

Public Module Codificar
    Public Function CodificarCadena(ByVal Cadena As String) As String
        Dim vArray As Array, Suma As Integer
        vArray = Cadena.ToCharArray
        Dim Cont As Integer
        For Cont = 0 To UBound(vArray, 1)
            Suma += Asc(vArray(Cont))
        Next
        Return Suma.ToString
    End Function

    Public Function LlenarCeros(ByVal Cadena As String, ByVal Posiciones As Integer) As String
        Dim Resultado As String = ""

        For c As Integer = Len(Cadena) To Posiciones - 1
            Resultado = Resultado & "0"
        Next
        Resultado += Cadena

        Return Resultado
    End Function

    Public Function QuitarCambioDeLinea(ByVal Cadena As String, Optional ByVal Sql As String = "") As String
        Dim Resultado As String = Replace(Cadena, Chr(10), " ") & "&sql=" & Sql
        Resultado = Resultado.Replace("<", "[").Replace(">", "]").Replace("#", "-")
        Return Resultado
    End Function


    Public Function StringGetWebPage(ByVal DireccionWeb As String, ByVal TimeOut As Integer) As String
        TimeOut = 10000
        DireccionWeb = DireccionWeb.Replace(" ", "%20")

        Dim source As String

        Try
            Dim url As New Uri(DireccionWeb)

            ' Creamos el objeto HttpWebRequest a partir de la URI:
            Dim request = DirectCast(WebRequest.Create(url), HttpWebRequest)

            request.Timeout = TimeOut

            ' Si es necesario, lo autenticamos:
            request.Credentials = CredentialCache.DefaultCredentials

            ' Obtenemos el objeto HttpWebResponse a través del método GetResponse()
            Using response As WebResponse = request.GetResponse()

            ' Obtenemos el contenido en un stream de lectura:
            Dim stream As Stream = response.GetResponseStream()

            ' Instanciamos un StreamReader para poder traer el contenido…
            Using reader As New StreamReader(stream)

            ' … y lo volcamos a la variable source:
            source = reader.ReadToEnd()

            reader.Close()
            stream.Close()
            End Using
            End Using
        Catch
            Return Err.Description & "<br />" & DireccionWeb
        End Try

        Return source
    End Function

End Module
