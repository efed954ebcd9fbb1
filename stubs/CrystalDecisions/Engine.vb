' Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports runtime): ReportDocument.
' The .rpt layouts are not read: a report is its file name, its parameters and the data given with
' SetDataSource, and it is rendered as plain rows (HTML table, PDF text lines, CSV or plain text).
Imports System.IO
Imports System.Linq
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Private Tablas As New List(Of DataTable)
        Private Ruta As String = ""

        ''' <summary>The report's parameters; any name asked of it is taken to be one (the layout is not read).</summary>
        Public ReadOnly Property ParameterFields As New ParameterFields(True)

        Public ReadOnly Property FileName As String
            Get
                Return Ruta
            End Get
        End Property

        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return Ruta <> ""
            End Get
        End Property

        Public Sub Load(ByVal fileName As String)
            If String.IsNullOrEmpty(fileName) Then Throw New ArgumentException("No report file name was given.", "fileName")
            ' Load only keeps the name and never opens or checks the file, so a missing or
            ' unreadable .rpt goes unnoticed, unlike the Crystal Reports runtime, which reads the
            ' report here and fails on a file it cannot load.
            Ruta = fileName
        End Sub

        ''' <summary>The rows the report shows: a DataSet (all its tables), a DataTable or a DataView.</summary>
        Public Sub SetDataSource(ByVal dataSource As Object)
            Tablas = New List(Of DataTable)
            If TypeOf dataSource Is DataSet Then
                For Each Tabla As DataTable In CType(dataSource, DataSet).Tables
                    Tablas.Add(Tabla)
                Next
            ElseIf TypeOf dataSource Is DataTable Then
                Tablas.Add(CType(dataSource, DataTable))
            ElseIf TypeOf dataSource Is DataView Then
                Tablas.Add(CType(dataSource, DataView).ToTable())
            Else
                ' Any other source, such as a list of objects or a data reader, is refused here,
                ' while the Crystal Reports runtime's SetDataSource also accepts an IEnumerable or
                ' an IDataReader.
                Throw New ArgumentException("The report data source must be a DataSet, DataTable or DataView.", "dataSource")
            End If
        End Sub

        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            File.WriteAllBytes(fileName, Export(formatType))
        End Sub

        Public Sub Close()
            Tablas = New List(Of DataTable)
            ParameterFields.Clear()
            Ruta = ""
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ' ---- Rendering (used by the exports and by CrystalReportViewer) ----

        Friend ReadOnly Property Title As String
            Get
                Return Path.GetFileName(Ruta.Replace("\"c, "/"c))
            End Get
        End Property

        Friend ReadOnly Property DataTables As List(Of DataTable)
            Get
                Return Tablas
            End Get
        End Property

        Friend Shared Function CellText(ByVal value As Object) As String
            Return ParameterField.FormatValue(value).Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        Private Function Export(ByVal formatType As ExportFormatType) As Byte()
            If Not IsLoaded Then Throw New InvalidOperationException("Load report failed: no report file was loaded.")
            For Each Campo As ParameterField In ParameterFields
                If Campo.CurrentValues.Count = 0 Then Throw New InvalidOperationException("Missing parameter values: " & Campo.Name)
            Next
            Select Case formatType
                Case ExportFormatType.PortableDocFormat
                    Return Pdf.Write(TextLines())
                Case ExportFormatType.Text
                    Return Encoding.UTF8.GetBytes(String.Join(vbCrLf, TextLines()) & vbCrLf)
                Case Else ' Excel and CharacterSeparatedValues: CSV
                    Return Encoding.UTF8.GetPreamble().Concat(Encoding.UTF8.GetBytes(Csv())).ToArray()
            End Select
        End Function

        ''' <summary>Title, parameters, then each table with its columns padded to line up.</summary>
        Private Function TextLines() As List(Of String)
            Dim Lineas As New List(Of String) From {Title}
            For Each Campo As ParameterField In ParameterFields
                Lineas.Add(Campo.Name & ": " & Campo.ValueText())
            Next
            For Each Tabla As DataTable In Tablas
                Lineas.Add("")
                If Tablas.Count > 1 Then Lineas.Add(Tabla.TableName)
                Dim Anchos(Tabla.Columns.Count - 1) As Integer
                For c As Integer = 0 To Tabla.Columns.Count - 1
                    Anchos(c) = Tabla.Columns(c).ColumnName.Length
                    For Each Fila As DataRow In Tabla.Rows
                        Anchos(c) = Math.Max(Anchos(c), CellText(Fila(c)).Length)
                    Next
                    Anchos(c) = Math.Min(Anchos(c), 40)
                Next
                Dim Renglon = Function(Celdas As IEnumerable(Of String)) String.Join("  ", Celdas.Select(
                    Function(Texto, c) If(Texto.Length > Anchos(c), Texto.Substring(0, Anchos(c)), Texto.PadRight(Anchos(c))))).TrimEnd()
                Lineas.Add(Renglon(Tabla.Columns.Cast(Of DataColumn).Select(Function(Col) Col.ColumnName)))
                For Each Fila As DataRow In Tabla.Rows
                    Lineas.Add(Renglon(Fila.ItemArray.Select(Function(v) CellText(v))))
                Next
            Next
            Return Lineas
        End Function

        Private Function Csv() As String
            Dim Campo = Function(Texto As String) If(Texto.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0, """" & Texto.Replace("""", """""") & """", Texto)
            Dim Sb As New StringBuilder
            For Each Tabla As DataTable In Tablas
                If Sb.Length > 0 Then Sb.Append(vbCrLf)
                Sb.Append(String.Join(",", Tabla.Columns.Cast(Of DataColumn).Select(Function(Col) Campo(Col.ColumnName)))).Append(vbCrLf)
                For Each Fila As DataRow In Tabla.Rows
                    Sb.Append(String.Join(",", Fila.ItemArray.Select(Function(v) Campo(CellText(v))))).Append(vbCrLf)
                Next
            Next
            If Tablas.Count = 0 Then ' No data was given: the report's name and parameters only.
                Sb.Append(Campo(Title)).Append(vbCrLf)
                For Each Parametro As ParameterField In ParameterFields
                    Sb.Append(Campo(Parametro.Name)).Append(",").Append(Campo(Parametro.ValueText())).Append(vbCrLf)
                Next
            End If
            Return Sb.ToString()
        End Function
    End Class

    ''' <summary>Writes text lines as a minimal PDF: landscape letter pages in Courier, 54 lines a page.</summary>
    Friend Module Pdf
        Private Const LineasPorPagina As Integer = 54
        Private Const MaxCaracteres As Integer = 150

        Public Function Write(ByVal lineas As List(Of String)) As Byte()
            Dim Paginas As New List(Of List(Of String))
            For i As Integer = 0 To Math.Max(lineas.Count - 1, 0) Step LineasPorPagina
                Paginas.Add(lineas.Skip(i).Take(LineasPorPagina).ToList())
            Next
            ' Objects: 1 catalog, 2 pages, 3 font, then for each page its page object and its content stream.
            Dim Objetos As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"}
            Dim Hijos As New List(Of String)
            For Each Pagina As List(Of String) In Paginas
                Dim Contenido As New StringBuilder("BT /F1 8 Tf 10 TL 36 576 Td" & vbLf)
                For Each Linea As String In Pagina
                    If Linea.Length > MaxCaracteres Then Linea = Linea.Substring(0, MaxCaracteres)
                    Contenido.Append("(").Append(Linea.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") Tj T*" & vbLf)
                Next
                Contenido.Append("ET")
                Dim NumPagina As Integer = Objetos.Count + 1
                Hijos.Add(NumPagina & " 0 R")
                Objetos.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 792 612] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (NumPagina + 1) & " 0 R >>")
                Objetos.Add("<< /Length " & Latin(Contenido.ToString()).Length & " >>" & vbLf & "stream" & vbLf & Contenido.ToString() & vbLf & "endstream")
            Next
            Objetos(1) = "<< /Type /Pages /Kids [" & String.Join(" ", Hijos) & "] /Count " & Hijos.Count & " >>"

            Using Salida As New MemoryStream
                Dim Escribir = Sub(Texto As String)
                                   Dim Bytes As Byte() = Latin(Texto)
                                   Salida.Write(Bytes, 0, Bytes.Length)
                               End Sub
                Escribir("%PDF-1.4" & vbLf)
                Dim Posiciones As New List(Of Long)
                For i As Integer = 0 To Objetos.Count - 1
                    Posiciones.Add(Salida.Position)
                    Escribir((i + 1) & " 0 obj" & vbLf & Objetos(i) & vbLf & "endobj" & vbLf)
                Next
                Dim InicioXref As Long = Salida.Position
                Dim Xref As New StringBuilder("xref" & vbLf & "0 " & (Objetos.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each Posicion As Long In Posiciones
                    Xref.Append(Posicion.ToString("0000000000")).Append(" 00000 n " & vbLf)
                Next
                Xref.Append("trailer" & vbLf & "<< /Size " & (Objetos.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & InicioXref & vbLf & "%%EOF" & vbLf)
                Escribir(Xref.ToString())
                Return Salida.ToArray()
            End Using
        End Function

        ' Windows-1252, as the font's WinAnsiEncoding; characters outside it become '?'.
        Private Function Latin(ByVal texto As String) As Byte()
            Return Encoding.GetEncoding(1252, EncoderFallback.ReplacementFallback, DecoderFallback.ReplacementFallback).GetBytes(texto)
        End Function
    End Module

End Namespace

Namespace CrystalDecisions.ReportSource
    ' The pages import this namespace (nothing in it is called); it holds this marker only so that it exists.
    Public Interface IReportSource
    End Interface
End Namespace
