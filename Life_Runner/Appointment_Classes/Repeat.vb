Imports Life_Runner.Appointment_Classes

Namespace Appointment_Classes

''' <summary>
''' Rule for a repeating appointment: start and stop dates, a step of Interval units of
''' IntervalType, and days to skip.
''' </summary>
<Serializable()> Public Class Repeat
    Private _Interval As Integer
    Private _Intervaltype As RepeatType
    Private _IntervalValue As String

    ''' <summary>
    ''' The number of weeks/days/months/years between each instance of the Repeat.
    ''' </summary>
    Public Property Interval() As Integer
        Get
            Return _Interval
        End Get
        Set(ByVal Value As Integer)
            _Interval = Value
        End Set
    End Property

    Public Property IntervalType() As RepeatType
        Get
            Return _Intervaltype
        End Get
        Set(ByVal Value As RepeatType)
            _Intervaltype = Value
        End Set
    End Property

    Public Property IntervalValue() As String
        Get
            Return _IntervalValue
        End Get
        Set(ByVal Value As String)
            _IntervalValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing for a Date is Date.MinValue, so an unset start or stop compares as the earliest
    ''' date.
    ''' </summary>
    Private _StartDate As Date = Nothing

    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal Value As Date)
            _StartDate = Value
        End Set
    End Property

    Private _Stopdate As Date = Nothing

    Public Property StopDate() As Date
        Get
            Return _Stopdate
        End Get
        Set(ByVal Value As Date)
            _Stopdate = Value
        End Set
    End Property

    Private _RepeatExceptions As New DateTimeCollection
    Public Property RepeatExceptions() As DateTimeCollection
        Get
            Return _RepeatExceptions
        End Get
        Set(ByVal Value As DateTimeCollection)
            _RepeatExceptions = Value
        End Set
    End Property


    ''' <summary>
    ''' A Nothing date always counts as in bounds. Both limits are exclusive: without a stop date
    ''' only dates after StartDate pass, otherwise the date must fall strictly between start and
    ''' stop.
    ''' </summary>
    Public Function InBounds(ByVal check As Date) As Boolean
        If check = Nothing Then
            Return True
        ElseIf StopDate = Nothing Then
            If check > StartDate Then
                Return True
            Else : Return False
            End If
        Else
            If check > StartDate And check < StopDate Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Compares calendar days only, so time of day on either side is ignored.
    ''' </summary>
    Public Function IsRepeatException(ByVal d As Date) As Boolean
        For Each r As Date In _RepeatExceptions
            If d.Date = r.Date Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the occurrences in the month and year of Month. Stepping stops at StopDate, or
    ''' without one (Nothing) at the end of that month. A rule that never steps forward (an
    ''' IntervalType of None or an Interval below 1) yields an empty list. Monthly steps from the
    ''' 31st clamp to a shorter month's last day, such as the 30th, and later steps stay on that day.
    ''' </summary>
    Public Function FindRepeats(ByVal Month As Date) As DateTimeCollection
        Dim daycount As Integer
        daycount = Date.DaysInMonth(Month.Year, Month.Month)

        Dim repeats As New DateTimeCollection
        Dim dayinmonth As Integer = 1
        Dim daysincycle As Integer = 1

        Dim sd As New Date
        sd = Me.StartDate
        If Me.IntervalType = RepeatType.None Or Me.Interval < 1 Then Return repeats
        Dim nextmonth As Date = New Date(Month.Year, Month.Month, 1).AddMonths(1)
        Do While sd < Me.StopDate Or (Me.StopDate = Nothing And sd < nextmonth)
            ' Every step from the start is visited; the year and month test keeps only those in
            ' the requested month.
            If Me.InBounds(sd) And Not Me.IsRepeatException(sd) And sd.Year = Month.Year And sd.Month = Month.Month Then
                repeats.Add(sd)
            End If

            Select Case Me.IntervalType
                Case RepeatType.Days
                    sd = sd.AddDays(Me.Interval)
                Case RepeatType.Weeks
                    sd = sd.AddDays(7 * Me.Interval)
                Case RepeatType.Months
                    sd = sd.AddMonths(Me.Interval)
                Case RepeatType.Years
                    sd = sd.AddYears(Me.Interval)
            End Select
        Loop

        Return repeats
    End Function

End Class
End Namespace
