''' <summary>
''' Formats and parses dates and times as strings for the rest of the program. Helpers that take a
''' string parse it with CDate, so they follow the current culture and throw on text that is not a
''' date. Mes, Dia, Horas, Minutos and Segundos pad one part of a DateTime to two digits, and
''' FormatoFecha, FechaGeneracion and FechaDentro join those parts into fixed layouts. Hora4 and
''' Hora5 convert a clock time between a form with a colon and the same digits without it.
''' </summary>
Public Module Fechas
    Public Function FechaHora(ByVal FechaAConvertir As String) As String
        FechaHora = FormatDateTime(CDate(FechaAConvertir), DateFormat.ShortDate) & " " & FormatDateTime(CDate(FechaAConvertir), DateFormat.ShortTime)
    End Function
    Public Function FechaSola(ByVal FechaAConvertir As String) As String
        FechaSola = FormatDateTime(CDate(FechaAConvertir), DateFormat.ShortDate)
    End Function
    ''' <summary>
    ''' Reads a fixed-position stamp: characters 1-4 are the year, 5-6 month, 7-8 day, 9-10 hour,
    ''' 11-12 minute and 13-14 second. Missing or non-numeric characters make CInt throw, and
    ''' out-of-range parts make the DateTime constructor throw.
    ''' </summary>
    Public Function FechaTerminalVellaro(ByVal FechaTC As String) As Date
        Dim year, Month, Day, Hour, Min, Sec As Integer
        'TC -> yyyymmddhhnnss
        year = CInt(Mid(FechaTC, 1, 4))
        Month = CInt(Mid(FechaTC, 5, 2))
        Day = CInt(Mid(FechaTC, 7, 2))
        Hour = CInt(Mid(FechaTC, 9, 2))
        Min = CInt(Mid(FechaTC, 11, 2))
        Sec = CInt(Mid(FechaTC, 13, 2))
        FechaTerminalVellaro = New DateTime(year, Month, Day, Hour, Min, Sec)
    End Function
    Public Function FechaHoraLarga(ByVal FechaAConvertir As String) As String
        FechaHoraLarga = FormatDateTime(CDate(FechaAConvertir), DateFormat.ShortDate) & " " & FormatDateTime(CDate(FechaAConvertir), DateFormat.LongTime)
    End Function
    ''' <summary>
    ''' The seconds go after the short time, padded by Segundos2, so 7 seconds ends the text with
    ''' ":07".
    ''' </summary>
    Public Function FechaHoraMinutosSegundos(ByVal FechaAConvertir As String) As String
        FechaHoraMinutosSegundos = FormatDateTime(CDate(FechaAConvertir), DateFormat.ShortDate) & " " & FormatDateTime(CDate(FechaAConvertir), DateFormat.ShortTime) & ":" & Segundos2(DateAndTime.Second(CDate(FechaAConvertir)).ToString)
    End Function
    ''' <summary>
    ''' Formato must be exactly "dmy", "mdy" or "ymd", and the match is case-sensitive; any other
    ''' value returns Fecha unchanged. For day 5 of month 3, "dmy" gives "05-03-" followed by the
    ''' year.
    ''' </summary>
    Public Function FormatoFecha(ByVal Fecha As String, ByVal Formato As String) As String
        Dim FormatoDev As String = Fecha
        Select Case Formato
            Case "dmy"
                FormatoDev = Dia(CDate(Fecha)) & "-" & Mes(CDate(Fecha)) & "-" & DateAndTime.Year(CDate(Fecha)).ToString
            Case "mdy"
                FormatoDev = Mes(CDate(Fecha)) & "-" & Dia(CDate(Fecha)) & "-" & DateAndTime.Year(CDate(Fecha)).ToString
            Case "ymd"
                FormatoDev = DateAndTime.Year(CDate(Fecha)).ToString & "-" & Mes(CDate(Fecha)) & "-" & Dia(CDate(Fecha))
        End Select
        FormatoFecha = FormatoDev
    End Function
    Public Function Segundos2(ByVal Segundos As String) As String
        If Len(Segundos) = 1 Then
            Segundos2 = "0" & Segundos
        Else
            Segundos2 = Segundos
        End If
    End Function
    ''' <summary>
    ''' Removes the colon and left-pads a three-digit result, so "9:30" becomes "0930" and "12:45"
    ''' becomes "1245".
    ''' </summary>
    Public Function Hora4(ByVal Hora5 As String) As String
        Dim H4 As String
        H4 = Replace(Hora5, ":", "")
        If Len(H4) = 3 Then
            H4 = "0" & H4
        End If
        Hora4 = H4 'string que me representa la hora minuto en formato 4 
    End Function
    ''' <summary>
    ''' Puts a colon before the last two digits: "930" gives "9:30" and "0930" gives "09:30",
    ''' keeping the leading zero.
    ''' </summary>
    Public Function Hora5(ByVal Hora4 As String) As String
        If Len(Hora4) = 3 Then
            Hora5 = Left(Hora4, 1) & ":" & Right(Hora4, 2)
        Else
            Hora5 = Left(Hora4, 2) & ":" & Right(Hora4, 2)
        End If
    End Function

    Public Function Mes(ByVal Fecha As DateTime) As String
        Dim FM As String
        FM = CStr(DateAndTime.Month(Fecha))
        If Len(FM) = 1 Then
            FM = "0" & FM
        End If
        Mes = FM
    End Function
    Public Function Dia(ByVal Fecha As DateTime) As String
        Dim FD As String
        FD = CStr(DateAndTime.Day(Fecha))
        If Len(FD) = 1 Then
            FD = "0" & FD
        End If
        Dia = FD
    End Function
    Public Function Horas(ByVal Fecha As DateTime) As String
        Dim HH As String
        HH = DateAndTime.Hour(Fecha)
        If Len(HH) = 1 Then
            HH = "0" & HH
        End If
        Horas = HH
    End Function
    Public Function Minutos(ByVal Fecha As DateTime) As String
        Dim FM As String
        FM = DateAndTime.Minute(Fecha)
        If Len(FM) = 1 Then
            FM = "0" & FM
        End If
        Minutos = FM
    End Function
    Public Function Segundos(ByVal Fecha As DateTime) As String
        Dim FS As String
        FS = DateAndTime.Second(Fecha)
        If Len(FS) = 1 Then
            FS = "0" & FS
        End If
        Segundos = FS
    End Function
    ''' <summary>
    ''' Builds a stamp with year, month and day, then a dot, then hour, minute and second, with each
    ''' part after the year padded to two digits.
    ''' </summary>
    Public Function FechaGeneracion() As String
        FechaGeneracion = DateAndTime.Year(Now()).ToString & _
                	  Mes(Now()) & _
                	  Dia(Now()) & "." & _
               Horas(Now()) & _
               Minutos(Now()) & _
               Segundos(Now())
    End Function
    ''' <summary>
    ''' The millisecond count after the dot is not padded before its first two characters are taken,
    ''' so 123 ms gives "12" and 7 ms gives "7".
    ''' </summary>
    Public Function FechaDentro() As String
        FechaDentro = DateAndTime.Year(Now()).ToString & "-" & _
                	  Mes(Now()) & "-" & _
                	  Dia(Now()) & " " & _
               Horas(Now()) & ":" & _
               Minutos(Now()) & ":" & _
               Segundos(Now()) & "." & _
               Left(DateTime.Now.Millisecond.ToString, 2)
    End Function
    ''' <summary>
    ''' MesesAntes is added to the current month, so a negative count goes back. When the target
    ''' month is shorter, DateAdd moves the day to that month's last day.
    ''' </summary>
    Public Function FechaFacturacionInicial(ByVal MesesAntes As Integer) As String
        FechaFacturacionInicial = FormatDateTime(DateAndTime.DateAdd(DateInterval.Month, MesesAntes, Now), DateFormat.ShortDate)
    End Function
End Module
