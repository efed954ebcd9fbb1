' Stand-in for SQL Server: value conversions and the T-SQL built-in functions, registered on SQLite.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Public Module Values
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Ansi As Encoding = Encoding.Latin1
    Private ReadOnly Months As String() = {"jan", "feb", "mar", "apr", "may", "jun", "jul", "aug", "sep", "oct", "nov", "dec"}

    Public Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Public Function FormatDate(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function ToText(v As Object) As String
        If IsNull(v) Then Return Nothing
        If TypeOf v Is Double Then Return FormatFloat(CDbl(v))
        If TypeOf v Is Byte() Then Return Ansi.GetString(DirectCast(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    Public Function FormatFloat(d As Double) As String
        If d = Math.Floor(d) AndAlso Math.Abs(d) < 1.0E+15 Then Return d.ToString("0", Inv)
        Return d.ToString("R", Inv)
    End Function

    Public Function ToLong(v As Object) As Long
        If TypeOf v Is Long Then Return CLng(v)
        If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
        If TypeOf v Is Decimal Then Return CLng(Decimal.Truncate(CDec(v)))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        Dim s = ToText(v).Trim()
        Dim n As Long
        If Long.TryParse(s, NumberStyles.Integer, Inv, n) Then Return n
        Dim d As Decimal
        If s.Contains("."c) AndAlso Decimal.TryParse(s, NumberStyles.Float, Inv, d) Then Return CLng(Decimal.Truncate(d))
        ' ToLong also accepts 'true', 'false' and any decimal string (truncated, so '1.5' gives
        ' 1). SQL Server's conversion of such a varchar to int raises error 245 instead.
        If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
        If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
        If s = "" Then Return 0
        Throw New SqlError("Conversion failed when converting the varchar value '" & s & "' to data type int.", 245)
    End Function

    Public Function ToDecimal(v As Object) As Decimal
        If TypeOf v Is Long Then Return CDec(CLng(v))
        If TypeOf v Is Double Then Return CDec(CDbl(v))
        If TypeOf v Is Decimal Then Return CDec(v)
        Dim d As Decimal
        Dim s = ToText(v).Trim()
        If Decimal.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
        ' An empty or blank string gives 0 here. SQL Server raises error 8114 when it converts ''
        ' to numeric.
        If s = "" Then Return 0
        Throw New SqlError("Error converting data type varchar to numeric.", 8114)
    End Function

    Public Function ToDouble(v As Object) As Double
        If TypeOf v Is Long Then Return CLng(v)
        If TypeOf v Is Double Then Return CDbl(v)
        Dim d As Double
        Dim s = ToText(v).Trim()
        If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
        If s = "" Then Return 0
        Throw New SqlError("Error converting data type varchar to float.", 8114)
    End Function

    Public Function ToBytes(v As Object) As Byte()
        If TypeOf v Is Byte() Then Return DirectCast(v, Byte())
        Return Ansi.GetBytes(ToText(v))
    End Function

    Public Function ToDate(v As Object, Optional dateFormat As String = Nothing) As DateTime
        If TypeOf v Is DateTime Then Return CDate(v)
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return New DateTime(1900, 1, 1).AddDays(ToDouble(v))
        Dim d As DateTime
        If TryParseDate(ToText(v), If(dateFormat, CurrentDateFormat()), d) Then Return d
        Throw New SqlError("Conversion failed when converting date and/or time from character string.", 241)
    End Function

    Public Function CurrentDateFormat() As String
        Return If(Session.Current Is Nothing, "mdy", Session.Current.DateFormat)
    End Function

    Private ReadOnly DateRx As New Regex("^\s*(\d{1,4})([-/.])(\d{1,2})\2(\d{1,4})(?:[ T]+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:[.:](\d{1,7}))?)?\s*([AaPp][Mm])?)?\s*$")
    Private ReadOnly CompactRx As New Regex("^\s*(\d{4})(\d{2})(\d{2})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?\s*$")
    Private ReadOnly MonRx As New Regex("^\s*([A-Za-z]{3})[a-z]*\s+(\d{1,2}),?\s+(\d{4})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:[.:](\d{1,3}))?)?\s*([AaPp][Mm])?)?\s*$")
    Private ReadOnly TimeRx As New Regex("^\s*(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,3}))?)?\s*([AaPp][Mm])?\s*$")

    ''' <summary>Reads a date string the way SQL Server does under the given DATEFORMAT.</summary>
    Public Function TryParseDate(s As String, fmt As String, ByRef result As DateTime) As Boolean
        If s Is Nothing Then Return False
        Dim y, mo, d As Integer
        Dim m = DateRx.Match(s)
        Dim timeAt = 5
        If m.Success Then
            Dim a = m.Groups(1).Value, b = CInt(m.Groups(3).Value), c = m.Groups(4).Value
            If a.Length = 4 Then
                ' A four-digit first part is always read as year-month-day here. Under SET
                ' DATEFORMAT dmy, SQL Server reads such a string as year-day-month when converting
                ' to datetime.
                y = CInt(a) : mo = b : d = CInt(c)
            ElseIf fmt = "dmy" Then
                d = CInt(a) : mo = b : y = CInt(c)
            ElseIf fmt = "ymd" Then
                y = CInt(a) : mo = b : d = CInt(c)
            ElseIf fmt = "ydm" Then
                y = CInt(a) : d = b : mo = CInt(c)
            ElseIf fmt = "myd" Then
                mo = CInt(a) : y = b : d = CInt(c)
            Else
                mo = CInt(a) : d = b : y = CInt(c)
            End If
        Else
            m = CompactRx.Match(s)
            timeAt = 4
            If m.Success Then
                y = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : d = CInt(m.Groups(3).Value)
            Else
                m = MonRx.Match(s)
                If m.Success Then
                    mo = Array.IndexOf(Months, m.Groups(1).Value.ToLowerInvariant()) + 1
                    d = CInt(m.Groups(2).Value) : y = CInt(m.Groups(3).Value)
                Else
                    m = TimeRx.Match(s)
                    If Not m.Success Then Return False
                    y = 1900 : mo = 1 : d = 1 : timeAt = 1
                End If
            End If
        End If
        If y < 100 Then y += If(y < 50, 2000, 1900)
        If mo < 1 OrElse mo > 12 OrElse d < 1 OrElse y < 1 OrElse y > 9999 OrElse d > DateTime.DaysInMonth(y, mo) Then Return False
        Dim hh = 0, mi = 0, ss = 0, ms = 0
        If m.Groups(timeAt).Success Then
            hh = CInt(m.Groups(timeAt).Value) : mi = CInt(m.Groups(timeAt + 1).Value)
            If m.Groups(timeAt + 2).Success Then ss = CInt(m.Groups(timeAt + 2).Value)
            If m.Groups(timeAt + 3).Success Then ms = CInt(m.Groups(timeAt + 3).Value.PadRight(3, "0"c).Substring(0, 3))
            Dim ampm = If(m.Groups.Count > timeAt + 4, m.Groups(timeAt + 4).Value.ToLowerInvariant(), "")
            If ampm = "pm" AndAlso hh < 12 Then hh += 12
            If ampm = "am" AndAlso hh = 12 Then hh = 0
            If hh > 23 OrElse mi > 59 OrElse ss > 59 Then Return False
        End If
        ' Milliseconds are kept exactly as parsed. SQL Server's datetime rounds them to .000, .003
        ' or .007 of a second.
        result = New DateTime(y, mo, d, hh, mi, ss, ms)
        Return True
    End Function

    ''' <summary>A datetime in the canonical text form kept in SQLite.</summary>
    Public Function ToCanonicalDate(v As Object) As Object
        If IsNull(v) Then Return Nothing
        If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return "1900-01-01 00:00:00.000"
        Return FormatDate(ToDate(v))
    End Function

    ''' <summary>Converts a value to the SQLite representation of a SQL Server type (as on assignment).</summary>
    Public Function Coerce(v As Object, t As SqlType) As Object
        If IsNull(v) OrElse t Is Nothing Then Return If(IsNull(v), Nothing, v)
        If TypeOf v Is Boolean Then v = If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal Then v = CDbl(CDec(v))
        If TypeOf v Is DateTime Then v = FormatDate(CDate(v))
        Select Case t.Name
            Case "bit"
                If TypeOf v Is String Then
                    Dim s = CStr(v).Trim().ToLowerInvariant()
                    If s = "true" Then Return 1L
                    If s = "false" Then Return 0L
                End If
                Return If(ToDouble(v) <> 0, 1L, 0L)
            Case "int", "bigint", "smallint", "tinyint"
                If TypeOf v Is String AndAlso CStr(v).Contains("."c) Then
                    Throw New SqlError("Conversion failed when converting the varchar value '" & CStr(v) & "' to data type int.", 245)
                End If
                Return ToLong(v)
            Case "decimal"
                Dim d = Math.Round(ToDecimal(v), Math.Min(t.Scale, 28), MidpointRounding.AwayFromZero)
                If t.Scale = 0 Then Return CLng(d)
                ' Decimals are stored as Double, or as Long when the scale is 0. Values beyond
                ' Double precision lose digits, unlike SQL Server's exact decimal.
                Return CDbl(d)
            Case "money", "smallmoney" : Return CDbl(Math.Round(ToDecimal(v), 4, MidpointRounding.AwayFromZero))
            Case "float", "real" : Return ToDouble(v)
            Case "datetime", "smalldatetime", "date", "time"
                Dim d = ToDate(v)
                If t.Name = "date" Then d = d.Date
                If t.Name = "smalldatetime" Then d = New DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(If(d.Second >= 30, 1, 0))
                Return FormatDate(d)
            Case "varbinary", "binary", "image" : Return ToBytes(v)
            Case Else
                If Not t.IsText Then Return v
                Dim s = ToText(v)
                ' Text longer than the column is cut silently, and Store relies on this too. SQL
                ' Server's INSERT or UPDATE (with ANSI_WARNINGS on) raises a truncation error
                ' instead.
                If t.Length > 0 AndAlso Not t.IsMax AndAlso s.Length > t.Length Then s = s.Substring(0, t.Length)
                If (t.Name = "char" OrElse t.Name = "nchar") AndAlso t.Length > 0 AndAlso s.Length < t.Length Then s = s.PadRight(t.Length)
                Return s
        End Select
    End Function

    ''' <summary>A value stored into a column of type t by INSERT / UPDATE: text is converted as SQL Server converts it
    ''' ('' is 0 for int and money) or refused with SQL Server's error; char(n) is padded with blanks.</summary>
    Public Function Store(v As Object, t As SqlType) As Object
        If TypeOf v Is String AndAlso t IsNot Nothing Then
            Dim s = CStr(v).Trim()
            If t.Name.Contains("money") Then
                Dim d As Decimal
                If s <> "" AndAlso Not Decimal.TryParse(s.TrimStart("$"c), NumberStyles.Float Or NumberStyles.AllowThousands, Inv, d) Then
                    Throw New SqlError("Cannot convert a char value to money. The char value has incorrect syntax.", 293)
                End If
                v = d
            ElseIf t.IsInteger AndAlso Not (t.Name = "bit" AndAlso (s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("false", StringComparison.OrdinalIgnoreCase))) Then
                Dim n As Long
                If s <> "" AndAlso Not Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, n) Then
                    Throw New SqlError("Conversion failed when converting the varchar value '" & CStr(v) & "' to data type " & t.Name & ".", 245)
                End If
                v = n
            ElseIf t.Name = "decimal" AndAlso s = "" Then
                Throw New SqlError("Error converting data type varchar to numeric.", 8114)
            End If
        End If
        Return Coerce(v, t)
    End Function

    ''' <summary>CONVERT(type, value, style) / CAST.</summary>
    Public Function ConvertTo(target As SqlType, v As Object, style As Integer, srcType As String) As Object
        If IsNull(v) Then Return Nothing
        If target.IsText Then
            Dim src = If(srcType, "")
            Dim s As String
            If src.Contains("date") OrElse (src = "" AndAlso TypeOf v Is String AndAlso IsCanonicalDate(CStr(v))) Then
                s = FormatStyle(ToDate(v), style)
            ElseIf src = "money" OrElse src = "smallmoney" Then
                s = ToDecimal(v).ToString("0.00", Inv)
            ElseIf src = "float" OrElse src = "real" OrElse (src = "" AndAlso TypeOf v Is Double) Then
                s = ToDouble(v).ToString(If(src = "real", "G7", "G6"), Inv)
            ElseIf src.StartsWith("decimal") AndAlso TypeOf v IsNot String Then
                s = ToDecimal(v).ToString("F" & SqlType.Parse(src).Scale, Inv)
            Else
                s = ToText(v)
            End If
            Dim t = target
            If t.Length = 0 AndAlso Not t.IsMax Then t = t.Clone() : t.Length = 30
            Return Coerce(s, t)
        End If
        If target.IsDate AndAlso TypeOf v Is String Then
            Dim fmt = CurrentDateFormat()
            Select Case style
                Case 103, 3, 104, 4, 105, 5 : fmt = "dmy"
                Case 101, 1, 110, 10 : fmt = "mdy"
                Case 111, 11, 120, 20, 121, 21, 102, 2 : fmt = "ymd"
            End Select
            Return Coerce(FormatDate(ToDate(v, fmt)), target)
        End If
        If target.IsInteger AndAlso TypeOf v Is String Then
            Dim s = CStr(v).Trim()
            Dim n As Long
            If Not Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, n) Then
                Throw New SqlError("Conversion failed when converting the varchar value '" & CStr(v) & "' to data type " & target.Name & ".", 245)
            End If
        End If
        If target.IsInteger AndAlso TypeOf v Is String AndAlso IsCanonicalDate(CStr(v)) Then Return CLng((ToDate(v) - New DateTime(1900, 1, 1)).TotalDays)
        Return Coerce(v, target)
    End Function

    Public Function IsCanonicalDate(s As String) As Boolean
        Return s.Length = 23 AndAlso s(4) = "-"c AndAlso s(7) = "-"c AndAlso s(10) = " "c AndAlso s(13) = ":"c AndAlso s(19) = "."c
    End Function

    Public Function FormatStyle(d As DateTime, style As Integer) As String
        Dim mon = CultureInfo.InvariantCulture.DateTimeFormat.GetAbbreviatedMonthName(d.Month)
        Select Case style
            Case 1 : Return d.ToString("MM/dd/yy", Inv)
            Case 101 : Return d.ToString("MM/dd/yyyy", Inv)
            Case 2 : Return d.ToString("yy.MM.dd", Inv)
            Case 102 : Return d.ToString("yyyy.MM.dd", Inv)
            Case 3 : Return d.ToString("dd/MM/yy", Inv)
            Case 103 : Return d.ToString("dd/MM/yyyy", Inv)
            Case 4 : Return d.ToString("dd.MM.yy", Inv)
            Case 104 : Return d.ToString("dd.MM.yyyy", Inv)
            Case 5 : Return d.ToString("dd-MM-yy", Inv)
            Case 105 : Return d.ToString("dd-MM-yyyy", Inv)
            Case 6 : Return d.ToString("dd ", Inv) & mon & d.ToString(" yy", Inv)
            Case 106 : Return d.ToString("dd ", Inv) & mon & d.ToString(" yyyy", Inv)
            Case 7 : Return mon & d.ToString(" dd, yy", Inv)
            Case 107 : Return mon & d.ToString(" dd, yyyy", Inv)
            Case 8, 108 : Return d.ToString("HH:mm:ss", Inv)
            Case 10 : Return d.ToString("MM-dd-yy", Inv)
            Case 110 : Return d.ToString("MM-dd-yyyy", Inv)
            Case 11 : Return d.ToString("yy/MM/dd", Inv)
            Case 111 : Return d.ToString("yyyy/MM/dd", Inv)
            Case 12 : Return d.ToString("yyMMdd", Inv)
            Case 112 : Return d.ToString("yyyyMMdd", Inv)
            Case 13, 113 : Return d.ToString("dd ", Inv) & mon & d.ToString(" yyyy HH:mm:ss:fff", Inv)
            Case 14, 114 : Return d.ToString("HH:mm:ss:fff", Inv)
            Case 20, 120 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 21, 121, 25 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 126 : Return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
            Case 9, 109 : Return mon & " " & d.Day.ToString().PadLeft(2) & d.ToString(" yyyy h:mm:ss:fff", Inv) & d.ToString("tt", Inv)
            Case Else : Return mon & " " & d.Day.ToString().PadLeft(2) & " " & d.ToString("yyyy", Inv) & " " & d.ToString("h:mm", Inv).PadLeft(5) & d.ToString("tt", Inv)
        End Select
    End Function

    Public Function Compare(a As Object, b As Object) As Integer
        If TypeOf a Is String OrElse TypeOf b Is String Then Return CollationCompare(ToText(a), ToText(b))
        Return ToDouble(a).CompareTo(ToDouble(b))
    End Function

    Public Function CollationCompare(a As String, b As String) As Integer
        Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
    End Function
End Module

''' <summary>The T-SQL built-in functions, as SQLite user functions named tsql_*.</summary>
Public Module Functions
    Public Sub Register(c As SqliteConnection)
        c.CreateCollation("TSQL", Function(a As String, b As String) Values.CollationCompare(a, b))
        c.CreateFunction("tsql_dt", Function(v As Object) Values.ToCanonicalDate(v), True)
        c.CreateFunction("tsql_store", Function(t As String, v As Object) Values.Store(v, SqlType.Parse(t)), True)
        c.CreateFunction("tsql_getdate", Function() Values.FormatDate(DateTime.Now), False)
        c.CreateFunction("tsql_dateadd", Function(p As String, n As Object, d As Object) DateAdd(p, n, d), True)
        c.CreateFunction("tsql_datediff", Function(p As String, a As Object, b As Object) DateDiff(p, a, b), True)
        c.CreateFunction("tsql_datepart", Function(p As String, d As Object) DatePart(p, d), True)
        c.CreateFunction("tsql_datename", Function(p As String, d As Object) DateName(p, d), True)
        c.CreateFunction("tsql_convert", Function(t As String, v As Object, style As Object, src As String) _
            Values.ConvertTo(SqlType.Parse(t), v, If(IsNull(style), 0, CInt(Values.ToLong(style))), src), True)
        c.CreateFunction("tsql_str", Function(args As Object()) Str(args), True)
        c.CreateFunction("tsql_round", Function(args As Object()) Round(args), True)
        c.CreateFunction("tsql_right", Function(s As Object, n As Object) Right(s, n), True)
        ' A negative length gives '' here, while SQL Server's LEFT raises "Invalid length
        ' parameter passed to the left function."
        c.CreateFunction("tsql_left", Function(s As Object, n As Object) If(IsNull(s) OrElse IsNull(n), Nothing, CObj(Values.ToText(s).Substring(0, Math.Max(0, Math.Min(CInt(Values.ToLong(n)), Values.ToText(s).Length))))), True)
        c.CreateFunction("tsql_substring", Function(s As Object, st As Object, n As Object) Substring(s, st, n), True)
        c.CreateFunction("tsql_charindex", Function(args As Object()) CharIndex(args), True)
        c.CreateFunction("tsql_len", Function(s As Object) If(IsNull(s), Nothing, CObj(CLng(Values.ToText(s).TrimEnd(" "c).Length))), True)
        ' A negative count gives '' here, while SQL Server's SPACE returns NULL.
        c.CreateFunction("tsql_space", Function(n As Object) If(IsNull(n), Nothing, CObj(New String(" "c, CInt(Math.Max(0, Values.ToLong(n)))))), True)
        ' A negative count gives '' here, while SQL Server's REPLICATE returns NULL.
        c.CreateFunction("tsql_replicate", Function(s As Object, n As Object) If(IsNull(s) OrElse IsNull(n), Nothing, CObj(String.Concat(Enumerable.Repeat(Values.ToText(s), CInt(Math.Max(0, Values.ToLong(n))))))), True)
        c.CreateFunction("tsql_replace", Function(s As Object, a As Object, b As Object) If(IsNull(s) OrElse IsNull(a) OrElse IsNull(b), Nothing, CObj(Values.ToText(s).Replace(Values.ToText(a), Values.ToText(b), StringComparison.OrdinalIgnoreCase))), True)
        c.CreateFunction("tsql_isnumeric", Function(v As Object) IsNumeric(v), True)
        c.CreateFunction("tsql_isdate", Function(v As Object) As Long
                                           Dim d As DateTime
                                           Return If(Not IsNull(v) AndAlso Values.TryParseDate(Values.ToText(v), Values.CurrentDateFormat(), d), 1L, 0L)
                                       End Function, True)
        c.CreateFunction("tsql_add", Function(a As Object, b As Object) Add(a, b), True)
        c.CreateFunction("tsql_floor", Function(v As Object) If(IsNull(v), Nothing, If(TypeOf v Is Long, v, CObj(Math.Floor(Values.ToDouble(v))))), True)
        c.CreateFunction("tsql_ceiling", Function(v As Object) If(IsNull(v), Nothing, If(TypeOf v Is Long, v, CObj(Math.Ceiling(Values.ToDouble(v))))), True)
        c.CreateFunction("tsql_power", Function(a As Object, b As Object) If(IsNull(a) OrElse IsNull(b), Nothing, CObj(Math.Pow(Values.ToDouble(a), Values.ToDouble(b)))), True)
        c.CreateFunction("tsql_sqrt", Function(a As Object) If(IsNull(a), Nothing, CObj(Math.Sqrt(Values.ToDouble(a)))), True)
        c.CreateFunction("tsql_newid", Function() Guid.NewGuid().ToString().ToUpperInvariant(), False)
        c.CreateFunction("tsql_object_id", Function(n As Object) ObjectId(n), False)
        c.CreateFunction("tsql_objectproperty", Function(id As Object, p As Object) ObjectProperty(id, p), False)
        c.CreateFunction("tsql_udf", Function(args As Object()) Session.Current.CallFunction(CStr(args(0)), args.Skip(1).ToArray()), False)
        c.CreateFunction("tsql_tx", Function() If(Session.Current Is Nothing, Nothing, Session.Current.UndoTx), False)
        c.CreateFunction("tsql_like", Function(s As Object, p As Object) [Like](s, p), True)
    End Sub

    Private Function Part(p As String) As String
        Select Case p.ToLowerInvariant()
            Case "yy", "yyyy", "year" : Return "year"
            Case "qq", "q", "quarter" : Return "quarter"
            Case "mm", "m", "month" : Return "month"
            Case "dy", "y", "dayofyear" : Return "dayofyear"
            Case "dd", "d", "day" : Return "day"
            Case "wk", "ww", "week" : Return "week"
            Case "dw", "w", "weekday" : Return "weekday"
            Case "hh", "hour" : Return "hour"
            Case "mi", "n", "minute" : Return "minute"
            Case "ss", "s", "second" : Return "second"
            Case "ms", "millisecond" : Return "millisecond"
            Case Else : Throw New SqlError("'" & p & "' is not a recognized datepart option.", 155)
        End Select
    End Function

    Public Function DateAdd(p As String, n As Object, d As Object) As Object
        If IsNull(n) OrElse IsNull(d) Then Return Nothing
        Dim dt = Values.ToDate(d)
        Dim k = Values.ToLong(n)
        Select Case Part(p)
            Case "year" : dt = dt.AddYears(CInt(k))
            Case "quarter" : dt = dt.AddMonths(CInt(k * 3))
            Case "month" : dt = dt.AddMonths(CInt(k))
            Case "week" : dt = dt.AddDays(k * 7)
            Case "hour" : dt = dt.AddHours(k)
            Case "minute" : dt = dt.AddMinutes(k)
            Case "second" : dt = dt.AddSeconds(k)
            Case "millisecond" : dt = dt.AddMilliseconds(k)
            Case Else : dt = dt.AddDays(k)
        End Select
        Return Values.FormatDate(dt)
    End Function

    Public Function DateDiff(p As String, a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return Nothing
        Dim x = Values.ToDate(a), y = Values.ToDate(b)
        Select Case Part(p)
            Case "year" : Return CLng(y.Year - x.Year)
            Case "quarter" : Return CLng((y.Year * 4 + (y.Month - 1) \ 3) - (x.Year * 4 + (x.Month - 1) \ 3))
            Case "month" : Return CLng((y.Year * 12 + y.Month) - (x.Year * 12 + x.Month))
            Case "week" : Return CLng(Math.Floor((y.Date.AddDays(-CInt(y.DayOfWeek)) - x.Date.AddDays(-CInt(x.DayOfWeek))).TotalDays / 7))
            Case "hour" : Return CLng(Math.Floor((Trunc(y, 3) - Trunc(x, 3)).TotalHours))
            Case "minute" : Return CLng(Math.Floor((Trunc(y, 2) - Trunc(x, 2)).TotalMinutes))
            Case "second" : Return CLng(Math.Floor((Trunc(y, 1) - Trunc(x, 1)).TotalSeconds))
            Case "millisecond" : Return CLng((y - x).TotalMilliseconds)
            Case Else : Return CLng((y.Date - x.Date).TotalDays)
        End Select
    End Function

    Private Function Trunc(d As DateTime, level As Integer) As DateTime
        Select Case level
            Case 1 : Return New DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second)
            Case 2 : Return New DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0)
            Case Else : Return New DateTime(d.Year, d.Month, d.Day, d.Hour, 0, 0)
        End Select
    End Function

    Public Function DatePart(p As String, d As Object) As Object
        If IsNull(d) Then Return Nothing
        Dim dt = Values.ToDate(d)
        Select Case Part(p)
            Case "year" : Return CLng(dt.Year)
            Case "quarter" : Return CLng((dt.Month - 1) \ 3 + 1)
            Case "month" : Return CLng(dt.Month)
            Case "dayofyear" : Return CLng(dt.DayOfYear)
            ' Weeks are counted as starting on Sunday whatever the session sets. SQL Server's week
            ' and weekday parts follow SET DATEFIRST.
            Case "week" : Return CLng((dt.DayOfYear + CInt(New DateTime(dt.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            ' Sunday is always 1 here, as under SQL Server's DATEFIRST 7; other DATEFIRST settings
            ' are not followed.
            Case "weekday" : Return CLng(CInt(dt.DayOfWeek) + 1)
            Case "hour" : Return CLng(dt.Hour)
            Case "minute" : Return CLng(dt.Minute)
            Case "second" : Return CLng(dt.Second)
            Case "millisecond" : Return CLng(dt.Millisecond)
            Case Else : Return CLng(dt.Day)
        End Select
    End Function

    Public Function DateName(p As String, d As Object) As Object
        If IsNull(d) Then Return Nothing
        Dim dt = Values.ToDate(d)
        Select Case Part(p)
            ' Month and weekday names are always English from the invariant culture. SQL Server
            ' uses the session's SET LANGUAGE.
            Case "month" : Return dt.ToString("MMMM", Values.Inv)
            Case "weekday" : Return dt.ToString("dddd", Values.Inv)
            Case Else : Return Values.ToText(DatePart(p, d))
        End Select
    End Function

    Private Function Str(a As Object()) As Object
        If IsNull(a(0)) Then Return Nothing
        Dim len = If(a.Length > 1, CInt(Values.ToLong(a(1))), 10)
        Dim dec = If(a.Length > 2, CInt(Values.ToLong(a(2))), 0)
        Dim s = Math.Round(Values.ToDecimal(a(0)), Math.Min(dec, 16), MidpointRounding.AwayFromZero).ToString("F" & dec, Values.Inv)
        If s.Length > len Then
            Dim intLen = s.IndexOf("."c)
            If intLen > len OrElse (intLen < 0 AndAlso s.Length > len) Then Return New String("*"c, len)
            s = s.Substring(0, len).TrimEnd("."c)
        End If
        Return s.PadLeft(len)
    End Function

    Private Function Round(a As Object()) As Object
        If IsNull(a(0)) Then Return Nothing
        Dim n = CInt(Values.ToLong(a(1)))
        Dim trunc = a.Length > 2 AndAlso Not IsNull(a(2)) AndAlso Values.ToLong(a(2)) <> 0
        If TypeOf a(0) Is Long Then
            If n >= 0 Then Return a(0)
            Dim f = CLng(Math.Pow(10, -n))
            Dim v = CLng(a(0))
            Return If(trunc, v \ f * f, CLng(Math.Round(v / f, MidpointRounding.AwayFromZero)) * f)
        End If
        Dim d = Values.ToDecimal(a(0))
        If n >= 0 Then
            Return CDbl(If(trunc, Math.Truncate(d * CDec(Math.Pow(10, n))) / CDec(Math.Pow(10, n)), Math.Round(d, Math.Min(n, 28), MidpointRounding.AwayFromZero)))
        End If
        Dim p = CDec(Math.Pow(10, -n))
        Return CDbl(If(trunc, Math.Truncate(d / p), Math.Round(d / p, MidpointRounding.AwayFromZero)) * p)
    End Function

    Private Function Right(s As Object, n As Object) As Object
        If IsNull(s) OrElse IsNull(n) Then Return Nothing
        Dim t = Values.ToText(s)
        ' A negative length gives '' here, while SQL Server's RIGHT raises an invalid length
        ' error.
        Dim k = CInt(Math.Max(0, Math.Min(Values.ToLong(n), t.Length)))
        Return t.Substring(t.Length - k)
    End Function

    Private Function Substring(s As Object, st As Object, n As Object) As Object
        If IsNull(s) OrElse IsNull(st) OrElse IsNull(n) Then Return Nothing
        Dim t = Values.ToText(s)
        Dim start = Values.ToLong(st), len = Values.ToLong(n)
        Dim e = start + len
        If start < 1 Then start = 1
        ' A negative length gives '' here, while SQL Server's SUBSTRING raises "Invalid length
        ' parameter passed to the substring function."
        If e <= start OrElse start > t.Length Then Return ""
        Return t.Substring(CInt(start - 1), CInt(Math.Min(e - start, t.Length - start + 1)))
    End Function

    Private Function CharIndex(a As Object()) As Object
        If IsNull(a(0)) OrElse IsNull(a(1)) Then Return Nothing
        Dim start = If(a.Length > 2 AndAlso Not IsNull(a(2)), CInt(Math.Max(1, Values.ToLong(a(2)))), 1)
        Dim s = Values.ToText(a(1))
        If start > s.Length Then Return 0L
        Return CLng(s.IndexOf(Values.ToText(a(0)), start - 1, StringComparison.OrdinalIgnoreCase) + 1)
    End Function

    Private Function IsNumeric(v As Object) As Long
        If IsNull(v) Then Return 0
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return 1
        Dim d As Decimal
        Dim s = Values.ToText(v).Trim()
        ' The invariant culture's currency symbol is '¤', so '$12' gives 0 here. SQL Server's
        ' ISNUMERIC gives 1 for '$12', and also for a lone '$', '.' or '-'.
        Return If(s <> "" AndAlso Decimal.TryParse(s, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowCurrencySymbol Or Globalization.NumberStyles.AllowThousands, Values.Inv, d), 1L, 0L)
    End Function

    Private Function Add(a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return Nothing
        If TypeOf a Is String AndAlso TypeOf b Is String Then Return CStr(a) & CStr(b)
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
        If TypeOf a Is Byte() OrElse TypeOf b Is Byte() Then Return Values.ToText(a) & Values.ToText(b)
        Return Values.ToDouble(a) + Values.ToDouble(b)
    End Function

    Private Function ObjectId(n As Object) As Object
        If IsNull(n) Then Return Nothing
        Dim name = Values.ToText(n).Replace("[", "").Replace("]", "")
        Dim s = Session.Current
        Dim temp = name.ToLowerInvariant().StartsWith("tempdb.")
        Dim dot = name.LastIndexOf("."c)
        If dot >= 0 Then name = name.Substring(dot + 1)
        If name.StartsWith("#") AndAlso s IsNot Nothing Then name = s.TempName(name)
        If s Is Nothing OrElse s.Db.ObjectKind(name) Is Nothing Then Return Nothing
        ' The object's name is returned where SQL Server's OBJECT_ID returns an integer id.
        ' OBJECTPROPERTY and the sysobjects id column use the same name form, so they match each
        ' other.
        Return name
    End Function

    Private Function ObjectProperty(id As Object, p As Object) As Object
        If IsNull(id) OrElse IsNull(p) Then Return Nothing
        Dim kind = Session.Current.Db.ObjectKind(Values.ToText(id))
        If kind Is Nothing Then Return Nothing
        Select Case Values.ToText(p).ToLowerInvariant()
            Case "isusertable", "istable" : Return If(kind = "U", 1L, 0L)
            Case "isprocedure" : Return If(kind = "P", 1L, 0L)
            Case "isview" : Return If(kind = "V", 1L, 0L)
            Case "isscalarfunction" : Return If(kind = "FN", 1L, 0L)
            ' An unknown property name gives 0 here, whereas SQL Server's OBJECTPROPERTY returns
            ' NULL.
            Case Else : Return 0L
        End Select
    End Function

    ''' <summary>LIKE with SQL Server's [..] character classes, ignoring case.</summary>
    Private Function [Like](s As Object, p As Object) As Object
        If IsNull(s) OrElse IsNull(p) Then Return Nothing
        Dim pat = Values.ToText(p)
        Dim rx As New StringBuilder("^")
        Dim i = 0
        While i < pat.Length
            Dim ch = pat(i)
            Select Case ch
                Case "%"c : rx.Append(".*")
                Case "_"c : rx.Append(".")
                Case "["c
                    Dim close = pat.IndexOf("]"c, i + 1)
                    If close < 0 Then
                        rx.Append("\[")
                    Else
                        Dim cls = pat.Substring(i + 1, close - i - 1).Replace("\", "\\")
                        Dim neg = cls.StartsWith("^")
                        If neg Then cls = cls.Substring(1)
                        rx.Append("[").Append(If(neg, "^", "")).Append(cls.Replace("^", "\^")).Append("]")
                        i = close
                    End If
                Case Else : rx.Append(Regex.Escape(ch.ToString()))
            End Select
            i += 1
        End While
        rx.Append("$")
        Return If(Regex.IsMatch(Values.ToText(s).TrimEnd(" "c), rx.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline), 1L, 0L)
    End Function
End Module
