Imports System.Security.Cryptography
''' <summary>
''' Each function returns a SHA-1 digest of the UTF-8 bytes of its input. They differ only in output
''' format and in encriptarARCHIVO taking an untyped parameter.
''' </summary>
Public Module encripta
    ''' <summary>
    ''' rectifica la password 
    ''' </summary>
    ''' <param name="vsValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function encriptar(ByVal vsValue As String) As String

        Dim SHA1HashSrv As New System.Security.Cryptography.SHA1CryptoServiceProvider()
        ' GetBytes throws ArgumentNullException if vsValue is Nothing.
        Dim bteBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(vsValue)
        Dim arrbteHash As Byte() = SHA1HashSrv.ComputeHash(bteBuffer)

        SHA1HashSrv.Clear()

        ' The 20-byte digest becomes a 28-character Base64 string ending in one "=".
        encriptar = Convert.ToBase64String(arrbteHash)

        Return encriptar

    End Function

    Public Function encriptarHEX(ByVal vsValue As String) As String

        Dim SHA1HashSrv As New System.Security.Cryptography.SHA1CryptoServiceProvider()
        Dim bteBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(vsValue)
        Dim arrbteHash As Byte() = SHA1HashSrv.ComputeHash(bteBuffer)

        SHA1HashSrv.Clear()

        Dim i As Integer
        Dim strCadena As String = ""
        For i = 0 To arrbteHash.Length - 1
            ' Hex drops leading zeros, so PadLeft restores two digits per byte: 10 gives "A",
            ' which becomes "0A". The result is 40 uppercase hex characters.
            strCadena = strCadena & Hex(arrbteHash(i)).ToString.PadLeft(2, "0")
        Next


        encriptarHEX = strCadena

        Return encriptarHEX

    End Function

    ''' <summary>
    ''' Texto has no declared type, so it is Object, and the GetBytes overload is chosen at run time
    ''' from the value passed.
    ''' </summary>
    Public Function encriptarARCHIVO(ByVal Texto) As String

        Dim SHA1HashSrv As New System.Security.Cryptography.SHA1CryptoServiceProvider()
        Dim bteBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(Texto)
        Dim arrbteHash As Byte() = SHA1HashSrv.ComputeHash(bteBuffer)

        SHA1HashSrv.Clear()

        encriptarARCHIVO = Convert.ToBase64String(arrbteHash)

        Return encriptarARCHIVO

    End Function
End Module
