' Stand-in for the workstation terminal program: for an adapter id, the user's identifiers and the PC name
' it stamps FechaTC, signs it with the product's own encripta as Identificador.ObtenerIdentificador checks,
' and prints the URL of the sign-in entry /privivan/selvoto.aspx that signs a browser in.
' Use: mono terminal.exe IDAdaptador Identificador1 Identificador2 NombrePC [http://127.0.0.1:8080]
Module Terminal
    Function Main(ByVal args As String()) As Integer
        If args.Length < 4 Then
            Console.Error.WriteLine("uso: terminal IDAdaptador Identificador1 Identificador2 NombrePC [URL base]")
            Return 2
        End If
        Dim Base As String = If(args.Length > 4, args(4), "http://127.0.0.1:8080")
        Dim FechaTC As String = Now.ToString("yyyyMMddHHmmss")
        Dim Firma As String = privivan.encripta.encriptarHEX("CADISATC" & args(0) & args(1) & args(2) & FechaTC)
        Console.WriteLine(Base & "/privivan/selvoto.aspx?IDAdaptador=" & Uri.EscapeDataString(args(0)) & _
                          "&Identificador1=" & Uri.EscapeDataString(args(1)) & "&Identificador2=" & Uri.EscapeDataString(args(2)) & _
                          "&NombrePC=" & Uri.EscapeDataString(args(3)) & "&FechaTC=" & FechaTC & "&Firma=" & Firma)
        Return 0
    End Function
End Module
