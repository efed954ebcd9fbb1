Imports Microsoft.Win32

Public Class Example

    Public Shared Sub Main()
        Dim rk As RegistryKey = Registry.CurrentUser
        ' OpenSubKey returns Nothing when the subkey is missing, so the Close is guarded.
        Dim rkTest As RegistryKey = rk.OpenSubKey("RegistryOpenSubKeyExample")
        Console.WriteLine("Test key: {0}", rkTest)
        If rkTest IsNot Nothing Then rkTest.Close()
        rk.Close()

        ' Repeats the lookup directly on Registry.CurrentUser after rk was closed.
        rkTest = Registry.CurrentUser.OpenSubKey("RegistryOpenSubKeyExample")
        Console.WriteLine("Test key: {0}", rkTest)
        If rkTest IsNot Nothing Then rkTest.Close()
    End Sub

End Class
