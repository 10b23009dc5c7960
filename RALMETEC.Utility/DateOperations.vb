''' <summary>
''' Builds SortedList pickers of years, months and days, keyed by number so they stay in ascending
''' order, and computes the start and end of a day, week, month or year around a date.
''' GetStartEndDateBasedOnViewStyle picks the scope and hands off to the week, month and year
''' helpers. Each helper finds the first or last calendar day and passes it to
''' GetFirstLastMinuteofTheDay for the time. ResolveDate and DateIsValid turn loose parts or values
''' into dates.
''' </summary>
Public Class DateOperations


    Public Enum YearStyle

        YearLong = 1
        YearShort = 2

    End Enum
    Public Enum MonthStyle

        MonthShortName = 1
        MonthLongName = 2

    End Enum

    Public Enum DateRangeScopeEnum

        NoneSet = 99
        iToday = 1
        iDay = 2
        iWeek = 3
        iMonth = 4
        iYear = 5


    End Enum

    ''' <summary>
    ''' Values come from MonthName, so they follow the current culture. A MonthStyle outside the two
    ''' named values stores the number itself as the value.
    ''' </summary>
    Public Function BuildDateMonthsInYearList(Optional ByVal MonthStyle As MonthStyle = MonthStyle.MonthShortName) As SortedList
        Dim i As Integer
        Dim oMonth As SortedList = New SortedList

        For i = 1 To 12

            Select Case MonthStyle
                Case DateOperations.MonthStyle.MonthLongName
                    oMonth.Add(i, MonthName(i, False))
                Case DateOperations.MonthStyle.MonthShortName
                    oMonth.Add(i, MonthName(i, True))

                Case Else
                    oMonth.Add(i, i)

            End Select
        Next
        Return oMonth

    End Function

    ''' <summary>
    ''' Only StartYear's year is used, and the range is inclusive. The default offset 10 gives
    ''' eleven years, Y through Y+10, and an offset below 1 is raised to 1, giving two years.
    ''' </summary>
    Public Function BuildDateYearsList(ByVal StartYear As Date, Optional ByVal EndYearOffset As Integer = 10) As SortedList
        Dim i As Integer
        Dim oyear As New SortedList
        If EndYearOffset < 1 Then EndYearOffset = 1
        For i = StartYear.Year To StartYear.AddYears(EndYearOffset).Year
            oyear.Add(i, i)
        Next
        Return oyear
    End Function
    ''' <summary>
    ''' Keys and values are both 1 through EndDayCount. A count of zero or less leaves the list
    ''' empty.
    ''' </summary>
    Public Function BuildDateDaysInMonthList(Optional ByVal EndDayCount As Integer = 31) As SortedList
        Dim i As Integer
        Dim oDay As New SortedList

        For i = 1 To EndDayCount
            oDay.Add(i, i)
        Next
        Return oDay
    End Function
    ''' <summary>
    ''' Sizes the list to the real length of TargetDate's month, e.g. 29 entries for February of a
    ''' leap year.
    ''' </summary>
    Public Function BuildDateDaysInMonthList(ByVal TargetDate As Date) As SortedList

        Return BuildDateDaysInMonthList(DateTime.DaysInMonth(TargetDate.Year, TargetDate.Month))

    End Function

    ''' <summary>
    ''' The month is clamped to 1 to 12. If the day does not make a valid date, the last day of the
    ''' month is used, e.g. 2/30/2023 gives 2/28/2023. The string is year-month-day, which parses the
    ''' same under every culture.
    ''' </summary>
    Public Function ResolveDate(ByVal iMonth As Integer, ByVal iDay As Integer, ByVal iYear As Integer) As Date
        Dim sDate As String
        On Error Resume Next
        If iMonth > 12 Then iMonth = 12
        If iMonth < 1 Then iMonth = 1

        sDate = iYear.ToString & "-" & iMonth.ToString & "-" & iDay.ToString

        If Not IsDate(sDate) Then

            ' deduce the day
            iDay = DateTime.DaysInMonth(iYear, iMonth)
            sDate = iYear.ToString & "-" & iMonth.ToString & "-" & iDay.ToString
        End If
        Return CDate(sDate)

    End Function
    ''' <summary>
    ''' iToday ignores PivotDate and uses the current date. NoneSet, or any unlisted value, matches
    ''' no case, so the function ends without a Return and yields the default Date value.
    ''' </summary>
    Public Function GetStartEndDateBasedOnViewStyle(ByVal PivotDate As Date, ByVal ViewStyle As DateRangeScopeEnum, ByVal ReturnStartDate As Boolean) As Date
        Select Case ViewStyle

            Case DateRangeScopeEnum.iToday
                Return GetFirstLastMinuteofTheDay(Today(), ReturnStartDate)
            Case DateRangeScopeEnum.iDay

                Return GetFirstLastMinuteofTheDay(PivotDate, ReturnStartDate)
            Case DateRangeScopeEnum.iWeek

                Return GetFirstLastDayofTheWeek(PivotDate, ReturnStartDate)
            Case DateRangeScopeEnum.iMonth
                Return GetFirstLastDayofTheMonth(PivotDate, ReturnStartDate)
            Case DateRangeScopeEnum.iYear

                Return GetFirstLastDayofTheYear(PivotDate, ReturnStartDate)

        End Select


    End Function
    ''' <summary>
    ''' The time part is dropped first, so the start is 00:01:00 and the end is 23:59:00 of that
    ''' calendar day. Both are built by joining the date's text form with a time and parsing the
    ''' result back with CDate.
    ''' </summary>
    Public Function GetFirstLastMinuteofTheDay(ByVal PivotDate As Date, ByVal ReturnFirstHourMinute As Boolean) As Date
        PivotDate = PivotDate.Date

        If ReturnFirstHourMinute Then

            Return CDate(PivotDate & " 12:01:00 AM")
        Else

            Return CDate(PivotDate & " 11:59:00 PM")

        End If

    End Function
    ''' <summary>
    ''' The week runs Monday to Sunday. For example, a Wednesday (Weekday 3, counted from Monday)
    ''' steps back 2 days to Monday, and the end is that Monday plus one week less a day.
    ''' </summary>
    Public Function GetFirstLastDayofTheWeek(ByVal PivotDate As Date, ByVal ReturnFirstHourMinute As Boolean) As Date
        Dim iDay As Integer
        ' Weekday counted from Monday runs from 1 to 7, so a Sunday steps back 6 days.
        iDay = Weekday(PivotDate, FirstDayOfWeek.Monday) - 1
        PivotDate = DateAdd("d", -iDay, PivotDate)
        If ReturnFirstHourMinute Then

            Return GetFirstLastMinuteofTheDay(PivotDate, ReturnFirstHourMinute)

        Else
            PivotDate = DateAdd("ww", 1, PivotDate)
            PivotDate = DateAdd("d", -1, PivotDate)
            Return GetFirstLastMinuteofTheDay(PivotDate, ReturnFirstHourMinute)

        End If
    End Function

    ''' <summary>
    ''' Only the year of PivotDate matters: the start is 1 January and the end is 31 December, with
    ''' times from GetFirstLastMinuteofTheDay.
    ''' </summary>
    Public Function GetFirstLastDayofTheYear(ByVal PivotDate As Date, ByVal ReturnFirstHourMinute As Boolean) As Date
        If ReturnFirstHourMinute Then
            PivotDate = New Date(PivotDate.Year, 1, 1)
            Return GetFirstLastMinuteofTheDay(PivotDate, ReturnFirstHourMinute)
        Else
            PivotDate = New Date(PivotDate.Year, 12, 31)
            Return GetFirstLastMinuteofTheDay(PivotDate, ReturnFirstHourMinute)
        End If
    End Function
    ''' <summary>
    ''' Adding a month to day 1 and stepping back a day finds the month's last day whatever its
    ''' length. For example, a February date in a non-leap year goes to 1 February, then 1 March,
    ''' then 28 February.
    ''' </summary>
    Public Function GetFirstLastDayofTheMonth(ByVal PivotDate As Date, ByVal ReturnFirstHourMinute As Boolean) As Date
        PivotDate = New Date(Year(PivotDate), Month(PivotDate), 1)
        If ReturnFirstHourMinute Then
            Return GetFirstLastMinuteofTheDay(PivotDate, ReturnFirstHourMinute)
        Else
            PivotDate = DateAdd("m", 1, PivotDate)
            PivotDate = DateAdd("d", -1, PivotDate)
            Return GetFirstLastMinuteofTheDay(PivotDate, ReturnFirstHourMinute)
        End If

    End Function
    ''' <summary>
    ''' Returns True when CDate converts dt and False when the conversion throws. The converted
    ''' value is discarded.
    ''' </summary>
    Public Function DateIsValid(ByVal dt As Object) As Boolean
        Try
            Dim dtdate As Date = CDate(dt)
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
