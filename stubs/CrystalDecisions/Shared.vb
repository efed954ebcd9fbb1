' Stand-in for CrystalDecisions.Shared (Crystal Reports runtime): report parameters and export formats.
Namespace CrystalDecisions.Shared

    ''' <summary>What ReportDocument.ExportToDisk writes: a PDF of text lines, or CSV, or plain text.</summary>
    Public Enum ExportFormatType
        PortableDocFormat
        Excel
        CharacterSeparatedValues
        Text
    End Enum

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits System.Collections.ObjectModel.Collection(Of ParameterDiscreteValue)
    End Class

    ''' <summary>A named report parameter and its current values.</summary>
    Public Class ParameterField
        Public Property Name As String = ""

        Public Property ParameterFieldName As String
            Get
                Return Name
            End Get
            Set(ByVal value As String)
                Name = value
            End Set
        End Property

        Public Property CurrentValues As New ParameterValues

        ''' <summary>The current values as text, comma separated.</summary>
        Public Function ValueText() As String
            Dim Textos As New List(Of String)
            For Each Valor As ParameterDiscreteValue In CurrentValues
                Textos.Add(FormatValue(Valor.Value))
            Next
            Return String.Join(", ", Textos)
        End Function

        Friend Shared Function FormatValue(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If TypeOf value Is Date Then
                Dim Fecha As Date = CDate(value)
                Return If(Fecha.TimeOfDay = TimeSpan.Zero, Fecha.ToString("dd/MM/yyyy"), Fecha.ToString("dd/MM/yyyy HH:mm:ss"))
            End If
            Return Convert.ToString(value, Globalization.CultureInfo.CurrentCulture)
        End Function
    End Class

    ''' <summary>
    ''' Parameter fields, found by name without regard to case. A report's own collection (ReportDocument.ParameterFields)
    ''' is open: as the .rpt layout is not read, every name asked of it is taken to be one of its parameters.
    ''' </summary>
    Public Class ParameterFields
        Inherits System.Collections.ObjectModel.Collection(Of ParameterField)

        Private ReadOnly AddsUnknown As Boolean

        Public Sub New()
        End Sub

        Friend Sub New(ByVal addsUnknown As Boolean)
            Me.AddsUnknown = addsUnknown
        End Sub

        Public Overloads Default ReadOnly Property Item(ByVal name As String) As ParameterField
            Get
                Dim Campo As ParameterField = Find(name, "")
                If Campo Is Nothing Then Throw New ArgumentException("Parameter '" & name & "' not found.", "name")
                Return Campo
            End Get
        End Property

        ''' <summary>The field of that name (reportName, for a subreport, is not used), or Nothing.</summary>
        Public Function Find(ByVal name As String, ByVal reportName As String) As ParameterField
            For Each Campo As ParameterField In Me
                If String.Equals(Campo.Name, name, StringComparison.OrdinalIgnoreCase) Then Return Campo
            Next
            If Not AddsUnknown Then Return Nothing
            Dim Nuevo As New ParameterField With {.Name = name}
            Add(Nuevo)
            Return Nuevo
        End Function
    End Class

End Namespace
