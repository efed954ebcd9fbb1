' Scripting.FileSystemObject (a Windows COM object) as transferir_a_centro2, transferir_a_centro and importar_deptos2
' use it, late-bound: CreateTextFile gives a text file to write lines to (WriteLine, Close), OpenTextFile(Ruta, 8, True)
' one to append to (8 = ForAppending, created when missing). COM is not there under Mono: the reports that made it with
' Server.CreateObject (frmRepEmpresa, reporte_gasolinera, reporte_personalizado, coves) get this class from VB's
' CreateObject by its ProgId.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function CreateTextFile(ByVal Ruta As String) As System.IO.StreamWriter
        Return New System.IO.StreamWriter(Ruta)
    End Function

    Public Function OpenTextFile(ByVal Ruta As String, ByVal Modo As Integer, ByVal Crear As Boolean) As System.IO.StreamWriter
        Return New System.IO.StreamWriter(Ruta, Modo = 8)
    End Function
End Class
