' Holds one calendar appointment: its start date, end time and duration, text fields, reminders,
' contacts, script commands and repeat rules. The setters keep start, end and duration consistent:
' moving the start keeps the end fixed and recomputes the duration, while setting the duration
' moves the end. The start day is stored among the repeat exceptions, so FindRepetitions skips the
' original day when it expands the Repeat rules for a month into ShallowAppointment copies.
' Dispose disposes each entry in the Shallows collection and marks the object disposed, after
' which some accessors throw ObjectDisposedException.
Namespace Appointment_Classes

<Serializable()> _
Public Class Appointment
    Inherits AppointmentBase


#Region " Appointment Declarations "
    Private MyRepeats As New RepeatCollection
    Private Disposed As Boolean = False
    ''' <summary>
    ''' Duration and end time are stored separately, and the Duration, EndTime and AppointmentDate
    ''' setters each update the other so that EndTime minus AppointmentDate equals Duration.
    ''' </summary>
    Private myDuration As System.TimeSpan
    Private myHasDuration As Boolean = False
    Private myEndTime As System.DateTime
    Private myScriptCommands As New Life_Runner.Plugin.ScriptCommandCollection
    Private MyAllday As Boolean
    Private MyDate As Date
    Private MyNote As String
    Private MyPerson As String
    Private myreminded As Boolean
    ''' <summary>
    ''' Days on which repeats are suppressed, matched by calendar day only; the constructor and the
    ''' AppointmentDate setter keep the appointment's own start date in it.
    ''' </summary>
    Private MyRepeatExceptions As DateTimeCollection
    Private MyRepeatType As RepeatType
    Private MyType As DateType
    Private MyReminders As ReminderCollection
#End Region

    Private mycontacts As New ContactCollection
    Public ReadOnly Property ScriptCommands() As Life_Runner.Plugin.ScriptCommandCollection
        Get
            Return myScriptCommands
        End Get
    End Property

    Public Overrides Property Duration() As System.TimeSpan
        Get
            Return myDuration
        End Get
        Set(ByVal Value As System.TimeSpan)
            myDuration = Value
            ' The start stays fixed and the end moves: a start of 9:00 with a duration of 90
            ' minutes gives an end of 10:30.
            myEndTime = AppointmentDate.Add(Value)
        End Set
    End Property

    Public Overrides ReadOnly Property Repeats() As RepeatCollection
        Get
            Return MyRepeats
        End Get
    End Property


    Public Overrides ReadOnly Property IsDisposed() As Boolean
        Get
            Return Disposed
        End Get
    End Property

    Public Sub CallDispose()
        Me.Dispose(True)
    End Sub

    Public Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Disposed Then
            If Not Shallows Is Nothing Then
                ' Each pass takes the entry at index 0 and removes it before disposing it, so the
                ' collection shrinks every time and the loop ends once it is empty.
                Do Until Shallows.Count < 1
                    Dim s As ShallowAppointment = DirectCast(Shallows(0), ShallowAppointment)
                    Shallows.Remove(s)
                    s.Dispose()
                Loop


            End If
            ' Fields are reset only when called with disposing True, as CallDispose does; the flag
            ' below is set either way, so a second call skips the whole block.
            If disposing Then
                MyAllday = Nothing
                MyDate = Nothing
                MyNote = Nothing
                MyPerson = Nothing
                myreminded = Nothing
                MyRepeatExceptions = Nothing
                MyRepeatType = Nothing
                MyType = Nothing
            End If
        End If

        Disposed = True
    End Sub

    Public Sub New(ByVal d As System.DateTime, ByVal person As String, ByVal note As String)
        ' Chaining to the parameterless constructor creates the exception list first, so the
        ' AppointmentDate setter can swap the default date out for d.
        Me.New()
        Me.AppointmentDate = d
        Me.MyPerson = person
        Me.MyNote = note
    End Sub

    Public Sub New()
        MyRepeatType = Life_Runner.Appointment_Classes.RepeatType.None
        MyRepeatExceptions = New DateTimeCollection
        MyReminders = New ReminderCollection
        ' MyDate is still the default DateTime here; adding it keeps the list paired with the
        ' start date, which the AppointmentDate setter later removes and replaces.
        MyRepeatExceptions.Add(MyDate)
    End Sub

    Public Sub New(ByVal d As System.DateTime)
        Me.New()
        Me.AppointmentDate = d
    End Sub

#Region " Private Methods "

    Private Sub CheckDispose()
        If Disposed Then
        End If
    End Sub

#End Region

    Public ReadOnly Property RepeatExceptions() As DateTimeCollection
        Get
            If Disposed Then Throw New System.ObjectDisposedException(GetType(Appointment).Name)
            Return MyRepeatExceptions
        End Get
    End Property


#Region " Public Properties as heirs of Interface IAppointment "

    Public Overrides Property AppointmentDate() As System.DateTime
        Get
            If Disposed Then Throw New System.ObjectDisposedException(GetType(Appointment).Name)
            Return MyDate
        End Get
        Set(ByVal Value As System.DateTime)
            If Disposed Then Throw New System.ObjectDisposedException(GetType(Appointment).Name)
            ' The old start is taken out of the exceptions and the new one put back below, so the
            ' current start day stays excluded from repetitions.
            MyRepeatExceptions.Remove(MyDate)
            MyDate = Value
            ' The end time stays where it was and the duration is recomputed: with an end of
            ' 11:00, moving the start from 9:00 to 10:00 leaves a duration of one hour.
            myDuration = Me.EndTime.Subtract(Me.AppointmentDate)
            MyRepeatExceptions.Add(MyDate)
        End Set
    End Property

    Public Overrides ReadOnly Property Reminders() As Life_Runner.Appointment_Classes.ReminderCollection
        Get
            Return MyReminders
        End Get
    End Property

    Public Overrides Property AppointmentType() As DateType
        Get
            CheckDispose()
            Return MyType
        End Get
        Set(ByVal value As DateType)
            CheckDispose()
            MyType = value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes the person string passed to the three-argument constructor.
    ''' </summary>
    Public Overrides Property Description() As String
        Get
            CheckDispose()
            Return MyPerson
        End Get
        Set(ByVal value As String)
            CheckDispose()
            MyPerson = value
        End Set
    End Property

    Public Overrides Property Note() As String
        Get
            CheckDispose()
            Return MyNote
        End Get
        Set(ByVal value As String)
            CheckDispose()
            MyNote = value
        End Set
    End Property

    Public Overrides Property AllDay() As Boolean
        Get
            CheckDispose()
            Return MyAllday
        End Get
        Set(ByVal value As Boolean)
            CheckDispose()
            MyAllday = value
        End Set
    End Property

#End Region

#Region " Repeats "

    ''' <summary>
    ''' Compares calendar days only, so an exception stored at 9:00 also matches 17:00 on the same
    ''' day.
    ''' </summary>
    Public Function IsRepeatException(ByVal d As System.DateTime) As Boolean
        CheckDispose()
        Dim c As System.DateTime
        For Each c In MyRepeatExceptions
            If d.Date = c.Date Then Return True
        Next
        Return False
    End Function


    ''' <summary>
    ''' Dates from every Repeat are gathered, a date given by several of them is kept once, and the
    ''' appointment's own exceptions, its start day among them, are left out. Each date becomes a
    ''' new ShallowAppointment that refers back to this appointment.
    ''' </summary>
    Public Function FindRepetitions(ByVal checkmonth As System.DateTime) As IAppointmentCollection
        Dim unfilteredDates As New DateTimeCollection
        Dim r As Repeat
        Dim filteredAppointments As New IAppointmentCollection
        For Each r In Repeats
            Dim repeats1 As DateTimeCollection = r.FindRepeats(checkmonth)
            Dim repeatDate As System.DateTime
            For Each repeatDate In repeats1
                unfilteredDates.Add(repeatDate)
            Next
        Next
        FilterDates(unfilteredDates)
        Dim d As DateTime
        For Each d In unfilteredDates
            ' Duplicates were removed by exact time, but this check works by day, so every repeat
            ' falling on an excepted day is dropped whatever its time.
            If Not IsRepeatException(d) Then filteredAppointments.Add(New ShallowAppointment(Me, d))
        Next
        Return filteredAppointments
    End Function

    ''' <summary>
    ''' Removes duplicates in place using exact DateTime equality, time included. Each entry that
    ''' has an equal entry later in the list is queued once, so a date present three times queues
    ''' two removals and one copy is left.
    ''' </summary>
    Private Sub FilterDates(ByVal dates As DateTimeCollection)
        Dim i As Integer = 0
        Dim i1 As Integer = 0
        Dim checkdate As DateTime
        Dim removedates As New DateTimeCollection
        For i = 0 To (dates.Count - 2)
            checkdate = dates(i)
            For i1 = (i + 1) To (dates.Count - 1)
                If dates(i1) = checkdate Then
                    removedates.Add(checkdate)
                    Exit For
                End If
            Next
        Next
        For Each checkdate In removedates
            dates.Remove(checkdate)
        Next
    End Sub


#End Region

    Dim Shallows As New IAppointmentCollection
    Dim Binds As New IdisposableCollection

    ''' <summary>
    ''' Gives other types in the assembly the same collection that Dispose empties and disposes.
    ''' </summary>
    Friend ReadOnly Property ShallowAppointments() As IAppointmentCollection
        Get
            Return Shallows
        End Get
    End Property

    Public Overrides Property EndTime() As System.DateTime
        Get
            Return myEndTime
        End Get
        Set(ByVal Value As System.DateTime)
            ' The new end must be strictly later than the start unless HasDuration is False: with
            ' a start of 9:00 and HasDuration True, 9:00 throws, while 9:01 is accepted with a
            ' one-minute duration.
            If Value.CompareTo(Me.AppointmentDate) > 0 Or Not HasDuration Then
                myEndTime = Value
                myDuration = myEndTime.Subtract(Me.AppointmentDate)
            Else : Throw New ArgumentException("EndTime cannot be before StartTime")
            End If
        End Set
    End Property

    Public Overrides Property HasDuration() As Boolean
        Get
            Return myHasDuration
        End Get
        Set(ByVal Value As Boolean)
            ' Only the flag changes; the stored end and duration stay as they are, and later
            ' EndTime assignments are checked against the new value.
            myHasDuration = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Contacts() As ContactCollection
        Get
            Return mycontacts
        End Get
    End Property

End Class

End Namespace
