''' <summary>
''' Shared date and time helpers: a timestamp from the current time, Unix seconds, the first and
''' last days of the current and previous week, month, quarter, half year and year, calendar-week
''' lookups, duration formatting, working-day counts with public holidays, and the two clock-change
''' Sundays. The period helpers read Now or Today on each call. They rely on DateSerial rolling
''' out-of-range months and days into neighbouring months and years, so year boundaries need no
''' branch of their own. AnzahlWerktage calls IstFeiertag for every Monday to Friday,
''' LetzterTagDerWoche builds on ErsterTagDerWoche, which uses KalenderWoche, and FormatZeit hands
''' durations under one day to FormatStunde. No state is kept between calls.
''' </summary>
Public Class MyDateTime

    Public Shared Function Timestamp(Optional ByVal FormatString As String = "yyyyMMddHHmmss") As String
        ' Formats the current local time with the given pattern; the default gives fourteen digits
        ' from year down to second, with no separators.
        Timestamp = Format(Now, FormatString)
    End Function
    Public Shared Function UnixZeit(Optional ByVal Datum As Object = Nothing) As Long
        Dim UnixNullpunkt As Date = CDate("1.1.1970 00:00:00")
        Dim BezugsDatum As Date = Nothing
        ' Anything IsDate does not accept, including the default Nothing, falls back to the
        ' current local time.
        If IsDate(Datum) Then BezugsDatum = Datum Else BezugsDatum = Now
        ' Whole seconds between the epoch and the local reference time, still including the local
        ' UTC offset.
        UnixZeit = DateDiff(DateInterval.Second, UnixNullpunkt, BezugsDatum)
        ' Removes the offset using only the sign and hour digits of the "zzzz" text: "+01:00" is
        ' cut to "+01", Val turns it into 1 and 3600 seconds are subtracted; a negative offset
        ' adds seconds instead.
        UnixZeit -= Val(BezugsDatum.ToString("zzzz").Substring(0, 3)) * 3600
    End Function

    Public Shared Function Heute() As Date
        Return Today()
    End Function
    Public Shared Function Gestern() As Date
        ' DateSerial rolls day 0 back, so on the first of a month this gives the last day of the
        ' previous month.
        Return DateSerial(Now.Year, Now.Month, Now.Day - 1)
    End Function
    Public Shared Function AktuelleWocheErsterTag() As Date
        ' Weekday with FirstDayOfWeek.Monday runs from 1 for Monday to 7 for Sunday, so
        ' subtracting it and adding 1 lands on Monday; on a Wednesday (3) the shift is -2 days.
        Return DateAdd(DateInterval.Day, -Weekday(Today, FirstDayOfWeek.Monday) + 1, Today)
    End Function
    Public Shared Function AktuelleWocheLetzterTag() As Date
        ' Same shift plus 6 more days reaches the Sunday that closes the week; on a Wednesday that
        ' is +4 days.
        Return DateAdd(DateInterval.Day, -Weekday(Today, FirstDayOfWeek.Monday) + 7, Today)
    End Function
    Public Shared Function VorherigeWocheErsterTag() As Date
        ' This week's Monday minus 7 days; on a Wednesday the shift is -9 days.
        Return DateAdd(DateInterval.Day, -Weekday(Today, FirstDayOfWeek.Monday) - 7 + 1, Today)
    End Function
    Public Shared Function VorherigeWocheLetzterTag() As Date
        ' Subtracting the weekday alone reaches the Sunday before this week's Monday, e.g. -3 days
        ' on a Wednesday.
        Return DateAdd(DateInterval.Day, -Weekday(Today, FirstDayOfWeek.Monday), Today)
    End Function
    Public Shared Function AktuellerMonatErsterTag() As Date
        Return DateSerial(Now.Year, Now.Month, 1)
    End Function
    Public Shared Function AktuellerMonatLetzterTag() As Date
        ' Day 0 of the following month rolls back to the last day of this month; in December,
        ' month 13 first rolls into January of the next year.
        Return DateSerial(Now.Year, Now.Month + 1, 0)
    End Function
    Public Shared Function VorherigerMonatErsterTag() As Date
        ' In January, month 0 rolls to December of the previous year.
        Return DateSerial(Now.Year, Now.Month - 1, 1)
    End Function
    Public Shared Function VorherigerMonatLetzterTag() As Date
        Return DateSerial(Now.Year, Now.Month, 0)
    End Function
    Public Shared Function AktuellesQuartalErsterTag() As Date
        ' (Month - 1) / 3 is a floating division that Int floors to a quarter index from 0 to 3;
        ' e.g. May gives Int(4 / 3) = 1, so the quarter starts in month 4.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 3) * 3 + 1, 1)
    End Function
    Public Shared Function AktuellesQuartalLetzterTag() As Date
        ' Quarter index * 3 + 4 with day 0 is the last day of the quarter's third month; for May
        ' that is month 7, day 0, the end of June.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 3) * 3 + 4, 0)
    End Function
    Public Shared Function VorherigesQuartalErsterTag() As Date
        ' Three months before the quarter start; in the first quarter, month -2 rolls back to
        ' October of the previous year.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 3) * 3 - 2, 1)
    End Function
    Public Shared Function VorherigesQuartalLetzterTag() As Date
        ' Day 0 of the current quarter's first month, which is the last day of the month before
        ' it.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 3) * 3 + 1, 0)
    End Function
    Public Shared Function AktuellesHalbjahrErsterTag() As Date
        ' Int((Month - 1) / 6) is 0 for January to June and 1 for July to December, giving month 1
        ' or 7.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 6) * 6 + 1, 1)
    End Function
    Public Shared Function AktuellesHalbjahrLetzterTag() As Date
        ' Month 7 or 13 with day 0 rolls back to the end of June or the end of December.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 6) * 6 + 7, 0)
    End Function
    Public Shared Function VorherigesHalbjahrErsterTag() As Date
        ' In the first half year, month -5 rolls back to July of the previous year; in the second
        ' it gives January.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 6) * 6 - 5, 1)
    End Function
    Public Shared Function VorherigesHalbjahrLetzterTag() As Date
        ' Day 0 of the current half year's first month is the last day of the half year before it.
        Return DateSerial(Now.Year, Int((Now.Month - 1) / 6) * 6 + 1, 0)
    End Function
    Public Shared Function AktuellesJahrErsterTag() As Date
        Return DateSerial(Now.Year, 1, 1)
    End Function
    Public Shared Function AktuellesJahrLetzterTag() As Date
        Return DateSerial(Now.Year, 12, 31)
    End Function
    Public Shared Function VorherigesJahrErsterTag() As Date
        Return DateSerial(Now.Year - 1, 1, 1)
    End Function
    Public Shared Function VorherigesJahrLetzterTag() As Date
        Return DateSerial(Now.Year - 1, 12, 31)
    End Function

    ''' <summary>
    ''' Finds the Monday of the week that KalenderWoche assigns to Datum by locating the Monday that
    ''' opens week 1 and adding whole weeks.
    ''' </summary>
    Public Shared Function ErsterTagDerWoche(Datum As Date) As Date
        Dim MyDatum As Date = DateSerial(Datum.Year, 1, 1)
        Dim MyKalenderWoche As Integer = KalenderWoche(Datum)
        ' A January date numbered above 50 belongs to the last week of the previous year, so the
        ' count must start from that year's 1 January.
        If Datum.Month = 1 And MyKalenderWoche > 50 Then MyDatum = DateSerial(Datum.Year - 1, 1, 1)
        ' If 1 January is a Friday or Saturday, week 1 starts after it and the date moves forward
        ' to the next Sunday; otherwise it moves back to the Sunday on or before it, and a Sunday
        ' stays where it is.
        If MyDatum.DayOfWeek > DayOfWeek.Thursday Then
            MyDatum = MyDatum.AddDays(7 - MyDatum.DayOfWeek)
        Else
            MyDatum = MyDatum.AddDays(-MyDatum.DayOfWeek)
        End If
        ' The day after that Sunday is the Monday that opens week 1; e.g. 1 January on a Saturday
        ' gives Sunday the 2nd and Monday the 3rd.
        MyDatum = MyDatum.AddDays(1)
        ' Week 1 maps to that Monday itself and every further week adds 7 days.
        MyDatum = MyDatum.AddDays(7 * (MyKalenderWoche - 1))
        Return MyDatum
    End Function
    Public Shared Function LetzterTagDerWoche(Datum As Date) As Date
        Dim ErsterTag As Date = ErsterTagDerWoche(Datum)
        ' DateSerial rolls Day + 6 past the month end into the next month or year.
        Return DateSerial(ErsterTag.Year, ErsterTag.Month, ErsterTag.Day + 6)
    End Function
    Public Shared Function KalenderWoche(ByVal Datum As Date) As Integer
        ' Week numbers follow the current culture's CalendarWeekRule and FirstDayOfWeek, so the
        ' same date can be numbered differently under different culture settings.
        Dim cultInfo As Globalization.CultureInfo = New Globalization.CultureInfo(Globalization.CultureInfo.CurrentCulture.Name)
        Return cultInfo.Calendar.GetWeekOfYear(Datum, cultInfo.DateTimeFormat.CalendarWeekRule, cultInfo.DateTimeFormat.FirstDayOfWeek)
    End Function
    ''' <summary>Formats the time in seconds as a readable string.</summary>
    ''' <param name="Sekunden">Time as float.</param>
    ''' <param name="OhneSekunden">Just return hour and minute.</param>
    ''' <param name="TagAlsStunden">Days are counted as hours.</param>
    ''' <param name="StundenNumerisch">First part of time only in hours.</param>
    ''' <param name="MitEinheit">With or without the unit "h".</param>
    Public Shared Function FormatZeit(ByVal Sekunden As Single,
                                  Optional ByVal OhneSekunden As Boolean = False,
                                  Optional ByVal TagAlsStunden As Boolean = False,
                                  Optional ByVal StundenNumerisch As Boolean = False,
                                  Optional ByVal MitEinheit As Boolean = True) As String
        Dim strResult = ""
        Dim Tage As Long = 0
        Dim Stunden As Long = 0
        Dim Minuten As Long = 0
        Dim Einheit As String = IIf(MitEinheit, " h", "")
        Try
            ' Decimal hours rounded to one place, written with the culture's decimal separator and
            ' no unit; e.g. 5400 seconds gives 1.5.
            If StundenNumerisch Then
                strResult = CStr(Math.Round(Sekunden / 3600, 1))
            ElseIf OhneSekunden And Sekunden < 3600 Then
                strResult = FormatStunde(Sekunden, OhneSekunden, MyRuntimes.TrueToFalse(OhneSekunden)) & Einheit
            ElseIf Sekunden < 86400 Then
                ' Anything under one day becomes H:mm:ss, or H:mm without seconds, through
                ' FormatStunde.
                strResult = FormatStunde(Sekunden, OhneSekunden, False) & Einheit
            Else
                ' From one day upward, the value is rounded to whole seconds and split by integer
                ' division and Mod into days, hours, minutes and seconds; e.g. 90061 gives 1, 1, 1
                ' and 1.
                Sekunden = Math.Round(Sekunden, MidpointRounding.AwayFromZero)
                Tage = Sekunden \ 86400
                Sekunden = Sekunden Mod 86400
                Stunden = Sekunden \ 3600
                Sekunden = Sekunden Mod 3600
                Minuten = Sekunden \ 60
                Sekunden = Sekunden Mod 60
                Dim strDay As String = ""
                Dim strHour As String = "0"
                ' When seconds are shown the hour pattern becomes "0" with no leading zero;
                ' without seconds strHour stays "0", so hours use "00".
                If OhneSekunden = False Then
                    strDay = ""
                    strHour = ""
                End If
                If TagAlsStunden Then
                    ' Days are folded into the hours, so 90061 seconds gives "25:01:01".
                    strResult = Format(Stunden + Tage * 24, strHour & "0") & ":" & Format(Minuten, "00")
                    If OhneSekunden = False Then strResult &= ":" & Format(Sekunden, "00")
                Else
                    If Tage >= 1 Then
                        ' Days are kept separate, so 90061 seconds gives "1 d 1:01:01", or "1 d
                        ' 01:01" when OhneSekunden is set.
                        strResult = Tage & " d " & strDay & Format(Stunden, strHour & "0") & ":" & Format(Minuten, "00")
                        If OhneSekunden = False Then strResult &= ":" & Format(Sekunden, "00")
                    Else
                        strResult = Format(Stunden, "0") & ":" & Format(Minuten, "00")
                        If OhneSekunden = False Then strResult &= ":" & Format(Sekunden, "00")
                    End If
                End If
                strResult &= Einheit
            End If
        Catch ex As Exception
        End Try
        ' Any exception is swallowed, and whatever strResult holds at that point is returned,
        ' possibly an empty string.
        Return strResult
    End Function
    Public Shared Function FormatStunde(ByVal Sekunden As Single, Optional ByVal OhneSekunden As Boolean = False, Optional ByVal OhneStunden As Boolean = False) As String
        Dim strResult As String = ""
        Dim intHour As Integer : Dim intMinute As Integer
        ' Rounds to whole seconds first, with halves going away from zero, so 59.5 becomes 60 and
        ' counts as a full minute.
        Sekunden = Math.Round(Sekunden, MidpointRounding.AwayFromZero)
        ' Fix truncates toward zero and each remainder step takes away the whole units; e.g. 3725
        ' seconds gives 1 hour, 2 minutes and 5 seconds.
        intHour = CInt(Fix(Sekunden / 3600))
        Sekunden -= intHour * 3600
        intMinute = CInt(Fix(Sekunden / 60))
        Sekunden -= intMinute * 60
        ' Without seconds the result is "H:mm", or just "mm" when OhneStunden is set; 3725 gives
        ' "1:02".
        If OhneSekunden Then
            If OhneStunden = False Then
                If intHour > 0 Then strResult = Format(intHour, "0") & ":" Else strResult = "0:"
            End If
            If intMinute > 0 Then strResult &= Format(intMinute, "00") Else strResult &= "00"
            If strResult.EndsWith(":") Then strResult = Replace(strResult, ":", "")
        Else
            ' OhneStunden drops the hours instead of adding them to the minutes, so 3725 gives
            ' "02:05".
            If OhneStunden Then
                strResult = Format(intMinute, "00")
                If OhneSekunden = False Then
                    strResult &= ":" & Format(Sekunden, "00")
                End If
            Else
                ' 3725 gives "1:02:05".
                strResult = Format(intHour, "0") & ":" & Format(intMinute, "00") & ":" & Format(Sekunden, "00")
            End If
        End If
        Return strResult
    End Function

    Public Shared Function AnzahlWerktage(ByVal DatumStart As Date, ByVal DatumEnde As Date) As Integer
        ' Both end dates are counted, and only the Days part of the span is used, so time of day
        ' is ignored. If DatumEnde is before DatumStart the count is zero or negative, the loop
        ' does not run, and that value is returned.
        Dim AnzahlTage As Integer = DatumEnde.Subtract(DatumStart).Days + 1
        Dim AnzahlFreieTage As Integer = 0
        For i = 0 To AnzahlTage - 1
            ' Weekends are counted as free here directly, and IstFeiertag is only asked about
            ' Monday to Friday, so a holiday on a weekend is not subtracted twice.
            Select Case DatumStart.AddDays(i).DayOfWeek
                Case DayOfWeek.Sunday, DayOfWeek.Saturday
                    AnzahlFreieTage += 1
                Case Else
                    If IstFeiertag(DatumStart.AddDays(i)) Then AnzahlFreieTage += 1
            End Select
        Next
        Return AnzahlTage - AnzahlFreieTage
    End Function
    Public Shared Function IstFeiertag(Datum As Date) As Boolean
        Dim a As Long
        Dim OsterAbstand As Long
        Dim Ostersonntag As Date
        Dim Jahr As Integer = Datum.Year

        ' Berechnung des Ostersonntags:
        a = ((255 - 11 * (Jahr Mod 19) - 21) Mod 30) + 21
        ' a is 21 plus a remainder from the 19-year cycle, reduced by one above 48; the weekday
        ' term then moves the result onto a Sunday. E.g. for 2024: 2024 Mod 19 = 10, a = 25, and
        ' 25 + 6 - (2556 Mod 7 = 1) = 30.
        OsterAbstand = IIf(a > 48, a - 1, a) + 6 - ((Jahr + (Int(Jahr / 4)) + IIf(a > 48, a - 1, a) + 1) Mod 7)
        ' Easter Sunday is OsterAbstand days after 1 March; the 2024 value of 30 lands on the 31st
        ' of March.
        Ostersonntag = DateAdd("d", OsterAbstand, DateSerial(Jahr, 3, 1))

        ' Check feste Feiertage
        If (Datum.Day = 1 And Datum.Month = 1) Then ' Neujahr
            Return True
        ElseIf (Datum.Day = 1 And Datum.Month = 5) Then ' Tag der Arbeit
            Return True
        ElseIf (Datum.Day = 3 And Datum.Month = 10) Then ' Tag der Deutschen Einheit
            Return True
        ElseIf (Datum.Day = 31 And Datum.Month = 10) Then ' Reformationstag
            Return True
        ElseIf (Datum.Day = 25 And Datum.Month = 12) Then ' 1. Weihnachtsfeiertag
            Return True
        ElseIf (Datum.Day = 26 And Datum.Month = 12) Then ' 2. Weihnachtsfeiertag
            Return True
        Else ' Check bewegliche Feiertage
            ' Movable holidays are offsets from Easter Sunday built with DateSerial, which rolls
            ' day numbers past the month end into April, May or June. They compare full date
            ' values at midnight, so Datum must carry no time of day to match.
            If (Datum = DateSerial(Ostersonntag.Year, Ostersonntag.Month, Ostersonntag.Day - 2)) Then ' Karfreitag
                Return True
            ElseIf (Datum = Ostersonntag) Then ' Ostersonntag
                Return True
            ElseIf (Datum = DateSerial(Ostersonntag.Year, Ostersonntag.Month, Ostersonntag.Day + 1)) Then ' Ostermontag
                Return True
            ElseIf (Datum = DateSerial(Ostersonntag.Year, Ostersonntag.Month, Ostersonntag.Day + 39)) Then ' Christi Himmelfahrt
                Return True
            ElseIf (Datum = DateSerial(Ostersonntag.Year, Ostersonntag.Month, Ostersonntag.Day + 49)) Then ' Pfingstsonntag
                Return True
            ElseIf (Datum = DateSerial(Ostersonntag.Year, Ostersonntag.Month, Ostersonntag.Day + 50)) Then ' Pfingstmontag
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <param name="Jahr">Jahr</param>
    Public Shared Function SommerzeitBeginn(ByVal Jahr As Integer) As Date
        Dim ErsterApril As Date = DateSerial(Jahr, 4, 1)
        ' DatePart "w" with vbMonday gives 1 for Monday to 7 for Sunday, so subtracting it from 1
        ' April reaches the last Sunday in March; if 1 April is itself a Sunday, 7 days are
        ' subtracted.
        Return DateAdd("d", -DatePart("w", ErsterApril, vbMonday), ErsterApril)
    End Function
    ''' <param name="Jahr">Jahr</param>
    Public Shared Function WinterzeitBeginn(ByVal Jahr As Integer) As Date
        Dim ErsterNovember As Date = DateSerial(Jahr, 11, 1)
        ' The same step from 1 November gives the last Sunday in October.
        Return DateAdd("d", -DatePart("w", ErsterNovember, vbMonday), ErsterNovember)
    End Function
End Class
