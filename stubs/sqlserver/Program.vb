' Stand-in for SQL Server: command line. Listens for TDS clients and/or runs T-SQL script files.
Imports System.IO
Imports System.Text.RegularExpressions

Module Program
    Function Main(args As String()) As Integer
        Text.Encoding.RegisterProvider(Text.CodePagesEncodingProvider.Instance)
        ' Non-Unicode text always uses this one code page, whereas SQL Server takes the code page
        ' from the collation.
        Values.Ansi = Text.Encoding.GetEncoding(1252)
        Dim port = 0
        Dim data = "data"
        Dim database = "master"
        Dim scripts As New List(Of String)
        Dim i = 0
        While i < args.Length
            Select Case args(i).ToLowerInvariant()
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--data" : i += 1 : data = args(i)
                Case "--database" : i += 1 : database = args(i)
                Case "--run-script" : i += 1 : scripts.Add(args(i))
                Case Else
                    Console.Error.WriteLine("usage: sqlserver [--data DIR] [--database NAME --run-script FILE ...] [--port N]")
                    Return 2
            End Select
            i += 1
        End While
        If port = 0 AndAlso scripts.Count = 0 Then
            Dim env = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_PORT")
            port = If(String.IsNullOrEmpty(env), 14330, CInt(env))
        End If
        Dim engine As New Engine(Path.GetFullPath(data))
        Dim failed = False
        For Each file In scripts
            If Not RunScriptFile(engine, database, file) Then failed = True
        Next
        If port = 0 Then Return If(failed, 1, 0)
        Call New TdsServer(engine, port).Run()
        Return 0
    End Function

    ''' <summary>Runs a script file batch by batch (split on GO lines); prints each failing batch's error.</summary>
    Function RunScriptFile(engine As Engine, database As String, file As String) As Boolean
        Dim session = engine.OpenSession(database)
        Dim text = IO.File.ReadAllText(file)
        ' A GO line with a repeat count, such as GO 5, does not split batches here, unlike sqlcmd,
        ' which reruns the batch that many times.
        Dim batches = Regex.Split(text, "^\s*GO\s*(?:--.*)?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
        Dim ok = True
        Dim line = 1
        For Each b In batches
            If b.Trim() <> "" Then
                session.Output = New TokenWriter()
                session.RunBatch(b)
                If session.LastError IsNot Nothing Then
                    Console.Error.WriteLine(file & " (batch at line " & line & "): " & session.LastError)
                    ok = False
                End If
            End If
            line += b.Split(ChrW(10)).Length
        Next
        session.Close()
        Return ok
    End Function
End Module
