' Scripting.FileSystemObject (a Windows COM object) as transferir_a_centro2 uses it, late-bound: CreateTextFile
' gives a text file to write lines to (WriteLine, Close). COM is not there under Mono.
Public Class FileSystemObject
    Public Function CreateTextFile(ByVal Ruta As String) As System.IO.StreamWriter
        Return New System.IO.StreamWriter(Ruta)
    End Function
End Class
