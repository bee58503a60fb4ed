' Stores appointments in a linked tree of year, month and day nodes, and keeps a flat collection
' of the base appointments that is saved to and loaded from an XML file. Add does several things
' in turn: it files an appointment under its day, records it in the flat collection, expands its
' repeats into shallow copies filed under their own days, raises NewAppointmentAdded, and saves
' while the application is running. Day lookups build a whole year on demand, so reading an empty
' date also grows the tree. Loading tries the current serialized format first. If that fails, it
' walks the file element by element as an older layout, and each appointment found either way is
' re-added through Add.
Imports Life_Runner.Plugin
Imports Life_Runner.LifeRunnerAPI
Imports System.IO
Imports System.Xml


Namespace Appointment_Classes
Public Class AppointmentHashTable
    Implements Plugin.IAppointmentHashTable
    Public Event NewAppointmentAdded As Plugin.IAppointmentHashTable.NewAppointmentAddedEventHandler Implements Plugin.IAppointmentHashTable.NewAppointmentAdded
    'returns the core appointment collection of all recurring and non recurring appointments -- Appointments must be added through the add method to exist in the core!
    Private mycore As New AppointmentCollection

    Friend Editing As Boolean = False
    Private mySavePath As String
    Private myFileName As String
    Private idcount As Object = 0
    ''' <summary>
    ''' When False, SaveAppointments returns at once without writing anything.
    ''' </summary>
    Private mysave As Boolean = True
    Public Property Save() As Boolean
        Get
            Return mysave
        End Get
        Set(ByVal Value As Boolean)
            mysave = Value
        End Set
    End Property
    Public Property SavePath() As String
        Get
            Return mySavePath
        End Get
        Set(ByVal Value As String)
            mySavePath = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return myFileName
        End Get
        Set(ByVal Value As String)
            myFileName = Value
        End Set
    End Property
    Public ReadOnly Property Locked() As Boolean Implements IAppointmentHashTable.Locked
        Get
            Return Editing
        End Get
    End Property
    ''' <summary>
    ''' One node type serves every level: NextNode links siblings at the same level, and ChildNode
    ''' points at the first node of the level below, which is a sentinel for months and for days.
    ''' </summary>
    Public Class NODE
        ''' <summary>
        ''' HEAD keeps this "0", and YearNode compares Val of Name, so HEAD itself answers a lookup
        ''' for year 0.
        ''' </summary>
        Public Name As String = "0"
        ''' <summary>
        ''' Only day nodes are given a date; year, month and sentinel nodes keep the default Date.
        ''' </summary>
        Public NodeDate As Date
        Private myIAC As New IAppointmentCollection
        Public ReadOnly Property IAC() As IAppointmentCollection
            Get
                Return myIAC
            End Get
        End Property
        Public NextNode As NODE = Nothing 'next node at current level
        Public PrevNode As NODE = Nothing 'prev node 
        Public ChildNode As NODE = Nothing 'sublevel

    End Class
    ''' <summary>
    ''' Sentinel heading the year chain; CreateYear links each new year somewhere after it, and
    ''' lookups start walking here.
    ''' </summary>
    Private HEAD As New NODE
    ''' <summary>
    ''' Shared buffer refilled by every GetAllAppointments call, so callers receive this same object
    ''' each time and its contents change on the next call.
    ''' </summary>
    Private total As IAppointmentCollection = New IAppointmentCollection
    Public ReadOnly Property HeadNode() As NODE
        Get
            Return HEAD
        End Get
    End Property
    ''' <summary>
    ''' Linear scan comparing Val of each name, so the first node for a year wins and Nothing means
    ''' that year was never built.
    ''' </summary>
    Public ReadOnly Default Property YearNode(ByVal year As Integer) As NODE
        Get
            Dim current As NODE = HEAD
            While (current IsNot Nothing)
                If Val(current.Name) = year Then
                    Return current
                End If
                current = current.NextNode
            End While
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property MonthNode(ByVal year As Integer, ByVal month As Integer) As NODE
        Get

            ' Steps month times from the month sentinel: month 1 lands on January and 12 on
            ' December. A month of 0 or less returns the sentinel itself, and 13 or more runs off
            ' the chain and returns Nothing.
            Dim current As NODE = YearNode(year)
            Dim i As Integer
            If current Is Nothing Then Return Nothing
            current = current.ChildNode
            i = 0
            While i < month And current IsNot Nothing
                current = current.NextNode
                i += 1
            End While
            Return current

        End Get
    End Property
    ''' <summary>
    ''' Counts from the day sentinel the same way; for March, day 31 is the last node and day 32
    ''' returns Nothing.
    ''' </summary>
    Public ReadOnly Property DayNode(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As NODE
        Get

            Dim current As NODE = MonthNode(year, month)
            Dim i As Integer
            If current Is Nothing Then Return Nothing
            current = current.ChildNode
            i = 0
            While i < day And current IsNot Nothing
                current = current.NextNode
                i += 1
            End While
            Return current

        End Get
    End Property
    ''' <summary>
    ''' When the day node is missing, the whole year is built and the lookup repeated, so reading
    ''' any valid date in an unbuilt year adds that year to the tree.
    ''' </summary>
    Public ReadOnly Property DayIAC(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As IAppointmentCollection Implements IAppointmentHashTable.DayIAC
        Get
            Dim dat As NODE = DayNode(year, month, day)
            If dat Is Nothing Then
                CreateYear(year)
                Return DayIAC(year, month, day)
            End If
            Return dat.IAC
        End Get
    End Property
    ''' <summary>
    ''' Only the date part is used; the time of day has no effect on which collection is returned.
    ''' </summary>
    Public ReadOnly Property DayIAC(ByVal d As Date) As IAppointmentCollection Implements IAppointmentHashTable.DayIAC
        Get
            Return DayIAC(d.Year, d.Month, d.Day)
        End Get
    End Property
    ''' <summary>
    ''' Links a new year node after tail. Its child is a "Base Month NODE" sentinel followed by
    ''' twelve month nodes. Each month's child is a "Base Day NODE" sentinel followed by one node
    ''' per day. MonthNode and DayNode count steps from these sentinels, so each sentinel must stay
    ''' first in its chain.
    ''' </summary>
    Private Sub CreateYear(ByVal year As Integer)
        ' The walk ends at the last year node, or earlier at the first node whose Val exceeds the
        ' new year, and the new year is linked right after the node where it stopped.
        Dim tail As NODE = HEAD
        Dim i As Integer
        While tail.NextNode IsNot Nothing
            If Val(tail.Name) > year Then Exit While
            tail = tail.NextNode
        End While
        Dim current As New NODE
        current.Name = CType(year, String)
        current.NextNode = tail.NextNode
        tail.NextNode = current
        tail = current
        Dim newyear As NODE = tail


        current = New NODE
        current.Name = "Base Month NODE"
        tail.ChildNode = current
        tail = current
        For i = 1 To 12
            Dim day As Integer
            current = New NODE
            ' MonthName only labels the node; lookups never read it, because they count steps from
            ' the sentinel.
            current.Name = MonthName(i)
            Dim mnode As NODE = current
            mnode.ChildNode = New NODE
            mnode.ChildNode.Name = "Base Day NODE"
            Dim lastday As NODE = mnode.ChildNode
            ' Uses the year's real length, so February 2024 gets 29 day nodes and February 2023
            ' gets 28.
            For day = 1 To Date.DaysInMonth(CInt(Val(newyear.Name)), i)
                current = New NODE
                current.Name = CType(day, String)
                current.NodeDate = New Date(year, i, day)
                lastday.NextNode = current
                lastday = current
            Next
            ' A month is linked only after its days are built, and tail then moves onto it so the
            ' next month follows in calendar order.
            tail.NextNode = mnode
            tail = mnode
        Next

    End Sub
    ''' <summary>
    ''' Every item in a leaf collection is returned, so base appointments and their shallow
    ''' repetitions come back together.
    ''' </summary>
    Public Function GetAllAppointments() As IAppointmentCollection Implements Plugin.IAppointmentHashTable.GetAllAppointments
        total.Clear()
        GetAllAppointmentsHELPER(HEAD)
        Return total
    End Function
    Public ReadOnly Property CoreAppointments() As AppointmentCollection Implements Plugin.IAppointmentHashTable.CoreAppointments
        Get
            'returns the full collection of all repeating and non-repeating appts
            'NOT TO BE USED AS A LIVE APPOINTMENT POSTING REPOSITORY HOWEVER
            Return mycore
        End Get
    End Property
    ''' <summary>
    ''' Walks each chain along NextNode and recurses into ChildNode. Only nodes without children
    ''' contribute: in the tree CreateYear builds, these are the day nodes, the day sentinels and
    ''' HEAD.
    ''' </summary>
    Private Sub GetAllAppointmentsHELPER(ByVal thead As NODE)
        If thead Is Nothing Then Exit Sub
        While thead IsNot Nothing
            If thead.ChildNode Is Nothing Then
                For Each a As IAppointment In thead.IAC
                    total.Add(a)
                Next
            End If
            GetAllAppointmentsHELPER(thead.ChildNode)
            thead = thead.NextNode
        End While
    End Sub
    Public Sub Add(ByVal newappt As Appointment) Implements IAppointmentHashTable.Add
        If newappt Is Nothing Then Exit Sub
        ' Nothing is ignored. Owner is set before the appointment is filed anywhere, and the
        ' DayIAC read that follows may build the appointment's year first.
        newappt.Owner = Me
        'first step add appt to date table
        DayIAC(newappt.AppointmentDate).Add(newappt)
        ' Only base appointments enter mycore, and mycore is the list SaveAppointments writes.
        mycore.Add(newappt)
        AddShallowAppts(newappt)

        ' Raised with Nothing as sender, after the repetitions are filed and their own events have
        ' already fired.
        RaiseEvent NewAppointmentAdded(Nothing, New IAppointmentEventArgs(newappt))

        ' Each save rewrites the whole core list, so adding five appointments while running writes
        ' the file five times. Adds made in any other application state are kept only in memory
        ' until a later save.
        If LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running Then
            SaveAppointments()
        End If

    End Sub
    ''' <summary>
    ''' Raises the event before filing, and never touches mycore, so an appointment added here is
    ''' not among what SaveAppointments writes.
    ''' </summary>
    Public Sub Add(ByVal shallow As ShallowAppointment) Implements IAppointmentHashTable.Add
        RaiseEvent NewAppointmentAdded(Nothing, New IAppointmentEventArgs(shallow))
        DayIAC(shallow.AppointmentDate).Add(shallow)
    End Sub
    ''' <summary>
    ''' Only the start and stop dates of Repeats(0) decide which years are created. A start of 15
    ''' June 2020 and a stop of 10 January 2023 create 2020, 2021, 2022 and 2023. Repetitions are then
    ''' asked for month by month, in every existing year from the appointment's own year on.
    ''' </summary>
    Public Sub AddShallowAppts(ByVal a As Appointment)
        If a.Repeats.Count < 1 Then Exit Sub
        ' Only years are made in this loop; if StopDate's year is below StartDate's, no year is
        ' created.
        For count As Integer = a.Repeats(0).StartDate.Year To a.Repeats(0).StopDate.Year
            If YearNode(count) Is Nothing Then
                CreateYear(count)
            End If
        Next

        Dim currentyear As NODE = HEAD
        While currentyear IsNot Nothing
            ' Years before the appointment's own year are skipped even when Repeats(0) starts
            ' earlier, and HEAD, named "0", is skipped for any positive year.
            If Val(currentyear.Name) >= a.AppointmentDate.Year Then
                Dim currentmonth As NODE = currentyear.ChildNode
                ' Skips the month sentinel, so month counts 1 for January through 12 for December.
                currentmonth = currentmonth.NextNode
                Dim month As Integer = 1
                While currentmonth IsNot Nothing
                    ' Each month is queried once, passing its first day.
                    For Each repetition As IAppointment In a.FindRepetitions(New Date(CInt(Val(currentyear.Name)), month, 1))
                        ' Every item FindRepetitions returns must be a ShallowAppointment, or this
                        ' cast throws.
                        CType(repetition, ShallowAppointment).Owner = Me
                        RaiseEvent NewAppointmentAdded(Nothing, New IAppointmentEventArgs(repetition))
                        DayIAC(repetition.AppointmentDate).Add(repetition)
                    Next
                    currentmonth = currentmonth.NextNode
                    month += 1
                End While
            End If
            currentyear = currentyear.NextNode
        End While

    End Sub
    Private Function GetLast(ByVal n As NODE) As NODE
        If n.NextNode Is Nothing Then
            Return n
        Else
            Return GetLast(n.NextNode)
        End If
    End Function
    ''' <summary>
    ''' Scans forward day by day from CheckDate, building years as it goes. It stops after the first
    ''' day that holds something later than CheckDate and returns the earliest such item of that
    ''' day. The scan ends with the current calendar year, so a CheckDate in a later year gives
    ''' Nothing.
    ''' </summary>
    Public Function GetNextAppointment(ByVal CheckDate As Date) As IAppointment Implements Plugin.IAppointmentHashTable.GetNextAppointment
        ' Besides the empty check, this refills the shared total buffer.
        If GetAllAppointments().Count < 1 Then Return Nothing
        Dim mynext As IAppointment = Nothing

        Dim tmpdate As Date = CheckDate
        While (mynext Is Nothing) And tmpdate.Year <= Date.Now.Year
            Dim ap As IAppointmentCollection = DayIAC(tmpdate)
            For Each a As IAppointment In ap
                ' The test is strictly later: with CheckDate at 10:00 and items on that day at
                ' 09:00, 10:00 and 14:00, only the 14:00 item qualifies and is returned.
                If a.AppointmentDate > CheckDate Then
                    If mynext IsNot Nothing Then
                        If a.AppointmentDate < mynext.AppointmentDate Then
                            mynext = a
                        End If
                    Else
                        mynext = a
                    End If
                End If
            Next
            tmpdate = tmpdate.AddDays(1)
        End While
        Return mynext
    End Function
    Private wlock As Boolean = False
    Public myDateTypes As New DateTypeCollection
    Public ReadOnly Property DateTypes() As DateTypeCollection Implements Plugin.IAppointmentHashTable.DateTypes
        Get
            Return myDateTypes
        End Get
    End Property
    ''' <summary>
    ''' Does nothing when Save is False. wlock turns away a save started while another is running
    ''' instead of waiting for it. Only CoreAppointments is serialized, so shallow repetitions never
    ''' reach the file. The XML is written to tempappts.xml in SavePath, closed, then copied over
    ''' the target, which is overwritten. A serializer error is only traced; after any failed step
    ''' the target stays as it was, and the next save is tried again.
    ''' </summary>
    Public Sub SaveAppointments()
        'save appointments of course if synch lock not set
        If Save = False Then Exit Sub
        If wlock = True Then
            Exit Sub
        Else
            wlock = True
            Dim sx As New Xml.Serialization.XmlSerializer(GetType(AppointmentCollection))
            Trace.WriteLine("Saving appointments to " & mySavePath & "\" & myFileName)
            Dim sfs As FileStream = Nothing
            Try
                ' FileMode.Create replaces any temp file left by an earlier attempt.
                sfs = New FileStream(mySavePath & "\tempappts.xml", FileMode.Create)
                Try
                    sx.Serialize(sfs, CoreAppointments)
                Catch e As Exception
                    Trace.WriteLine(e.ToString)
                    Trace.WriteLine("----------------------------------internal errror--------")
                    ' Leaving here still runs the Finally block below, which closes the stream and
                    ' clears wlock.
                    Exit Sub
                End Try
                ' Closed before the copy so the whole file is written out and no longer held open.
                sfs.Close()
                File.Copy(mySavePath & "\tempappts.xml", mySavePath & "\" & myFileName, True)
                Trace.WriteLine(CoreAppointments.Count.ToString & " Appointments saved")
            Finally
                If sfs IsNot Nothing Then sfs.Close()
                wlock = False
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Save is set before any load, but loading re-adds appointments through Add, which saves only
    ''' in the Running state.
    ''' </summary>
    Sub New(ByVal Path As String, ByVal fname As String, ByVal SaveOnChange As Boolean, ByVal LoadNow As Boolean)
        mySavePath = Path
        myFileName = fname
        Save = SaveOnChange
        If LoadNow Then
            LoadAppointments()
        End If

    End Sub
    ''' <summary>
    ''' No path or file name is set and saving starts off.
    ''' </summary>
    Sub New()
        Save = False
    End Sub
    ''' <summary>
    ''' Returns False only when the file was missing and has just been created empty; every other
    ''' path that completes returns True, including a load that failed in both formats.
    ''' </summary>
    Public Function LoadAppointments() As Boolean
        Dim sfs As FileStream = Nothing
        Try
            If Not File.Exists(SavePath & "\" & myFileName) Then
                Trace.WriteLine("The File " & SavePath & "\" & myFileName & " does not exist, creating file and aborting load")
                File.Create(SavePath + "\" + myFileName).Close()
                Exit Function
            End If
            Dim sX As New Xml.Serialization.XmlSerializer(GetType(AppointmentCollection))
            Trace.WriteLine("Loading Appointments from " & SavePath & "\" & myFileName)
            sfs = New FileStream(SavePath & "\" & myFileName, FileMode.Open)
            Dim mytotal As New AppointmentCollection
            mytotal = sX.Deserialize(sfs)
            sfs.Close()
            Trace.WriteLine(mytotal.Count & " Appointments loaded")
            ' Each item goes through Add, so its year is built and its repetitions are
            ' regenerated; repetitions are never read from the file.
            For Each myadd As Appointment In mytotal
                Add(myadd)
            Next

        Catch e As Exception
            ' Any error from the stream, the serializer or Add ends up here, and the same file is
            ' then read as the old layout.
            Trace.WriteLine(e.ToString)
            If sfs IsNot Nothing Then sfs.Close()
            If e.InnerException IsNot Nothing Then
            End If

            Trace.WriteLine("Attempting to load version 1.0 appointments")
            LoadOldAppointments()

        End Try

        Return True
    End Function
    ''' <summary>
    ''' Only XmlException is caught, so a missing or unreadable file throws to the caller.
    ''' </summary>
    Public Sub LoadOldAppointments()
        Dim xmldoc As New XmlDocument
        Try
            xmldoc.Load(SavePath & "\" & myFileName)
        Catch e As XmlException
            Trace.WriteLine(e.Message)
            Exit Sub
        End Try
        Dim converted As New AppointmentCollection
        Dim mynode As XmlNode = xmldoc.DocumentElement
        ' Parsing starts at the root element in the start state, and converted collects the
        ' appointments found.
        ReadOldNode(converted, rstate.start, mynode)
        Dim a As Appointment
        Trace.WriteLine("Adding " & converted.Count & " converted appointments")
        For Each a In converted
            Add(a)
        Next

    End Sub
    ''' <summary>
    ''' State tells what target is: an AppointmentCollection at start, an Appointment, a
    ''' ReminderCollection, a Reminder, a RepeatCollection or a Repeat. Element names are matched
    ''' ignoring case, except "Appointment" at start, and unknown elements are skipped.
    ''' </summary>
    Private Sub ReadOldNode(ByVal target As Object, ByVal state As rstate, ByVal node As XmlNode)
        If node Is Nothing Then
            Exit Sub
        End If
        Select Case state
            Case rstate.start
                ' Every child element fills the new appointment, then the next sibling is handled
                ' by recursion, one call frame per appointment in the file.
                If node.Name = "Appointment" Then
                    Dim a As New Appointment
                    Trace.WriteLine("creating new appointment")
                    Dim b As XmlNode
                    b = node.FirstChild
                    While b IsNot Nothing
                        ReadOldNode(a, rstate.appointment, b)
                        b = b.NextSibling
                    End While
                    Trace.WriteLine("Created Appointment " + a.Description)
                    CType(target, AppointmentCollection).Add(a)
                    node = node.NextSibling
                    If node IsNot Nothing Then
                        ReadOldNode(target, rstate.start, node)
                    Else
                        Exit Sub
                    End If
                Else
                    ' For a root holding Appointment elements, the root fails this test and its
                    ' first child starts the sibling chain. Siblings of a node that isn't an
                    ' Appointment are not visited.
                    Trace.WriteLine("NO APPOINTMENT HERE - CHECKING CHILD")
                    ReadOldNode(target, state, node.FirstChild)
                End If
            Case rstate.appointment
                Dim a As Appointment
                a = CType(target, Appointment)
                Select Case node.Name.ToUpper
                    Case "ALLDAY"
                        ' Boolean.Parse takes True or False in any case, while Reminded below uses
                        ' XmlConvert, which takes true, false, 1 or 0.
                        a.AllDay = Boolean.Parse(node.FirstChild.Value)
                        Trace.WriteLine("Allday")
                    Case "APPOINTMENTTYPE"
                        ' Read but not stored on the appointment.
                        Trace.WriteLine("APPOINTMENT TYPE")
                    Case "DESCRIPTION"
                        Trace.WriteLine("DESCRIPTION")
                        ' An empty DESCRIPTION or NOTE leaves the field unset, while the other
                        ' value elements need a text child.
                        If node.HasChildNodes() Then
                            a.Description = node.FirstChild.Value
                        End If
                    Case "APPOINTMENTDATE"
                        a.AppointmentDate = XmlConvert.ToDateTime(node.FirstChild.Value)
                        Trace.WriteLine("APPOINTMENTDATE")
                    Case "NOTE"
                        If node.HasChildNodes() Then
                            a.Note = node.FirstChild.Value
                        End If
                        Trace.WriteLine("NOTE")
                    Case "REMINDERS"
                        Dim b As XmlNode
                        b = node.FirstChild
                        While b IsNot Nothing
                            ' Each child of REMINDERS is handled in the reminders state, where
                            ' only REMINDER elements build a Reminder.
                            ReadOldNode(a.Reminders, rstate.reminders, b)
                            b = b.NextSibling
                        End While
                    Case "REPEATS"
                        Dim b As XmlNode
                        b = node.FirstChild
                        While b IsNot Nothing
                            ReadOldNode(a.Repeats, rstate.repeats, b)
                            b = b.NextSibling
                        End While
                End Select
            Case rstate.reminders
                Select Case node.Name.ToUpper
                    Case "REMINDER"
                        Dim b As XmlNode
                        b = node.FirstChild
                        Dim a As New Reminder
                        While b IsNot Nothing
                            ReadOldNode(a, rstate.reminder, b)
                            b = b.NextSibling
                        End While
                        CType(target, ReminderCollection).Add(a)
                End Select
            Case rstate.reminder
                Dim a As Reminder
                a = CType(target, Reminder)
                Select Case node.Name.ToUpper
                    Case "REMINDDATE"
                        a.RemindDate = XmlConvert.ToDateTime(node.FirstChild.Value)
                    Case "REMINDED"
                        a.Reminded = XmlConvert.ToBoolean(node.FirstChild.Value)
                End Select
            Case rstate.repeats
                Select Case node.Name.ToUpper
                    Case "REPEAT"
                        Dim b As XmlNode
                        Dim a As New Repeat
                        b = node.FirstChild
                        While b IsNot Nothing
                            ReadOldNode(a, rstate.repeat, b)
                            b = b.NextSibling
                        End While
                        CType(target, RepeatCollection).Add(a)
                End Select
            Case rstate.repeat
                Dim a As Repeat = CType(target, Repeat)
                Select Case node.Name.ToUpper
                    Case "INTERVAL"
                        ' Assigned from the raw text, and VB converts it to Interval's type at run
                        ' time.
                        a.Interval = node.FirstChild.Value

                    Case "INTERVALTYPE"
                        ' Enum.Parse accepts a member name or its number and is case-sensitive
                        ' here.
                        a.IntervalType = CType([Enum].Parse(GetType(RepeatType), node.FirstChild.Value), RepeatType)
                    Case "STARTDATE"
                        a.StartDate = XmlConvert.ToDateTime(node.FirstChild.Value)
                    Case "STOPDATE"
                        a.StopDate = XmlConvert.ToDateTime(node.FirstChild.Value)
                    Case "REPEATEXCEPTIONS"
                        Dim b As XmlNode = node.FirstChild

                        While b IsNot Nothing
                            ' Each child's text is one exception date; the child element's own
                            ' name is not checked.
                            a.RepeatExceptions.Add(XmlConvert.ToDateTime(b.FirstChild.Value))
                            b = b.NextSibling
                        End While
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Selects the branch of ReadOldNode, and the numbers themselves are not used anywhere.
    ''' </summary>
    Private Enum rstate
        start = 0
        appointment = 1
        repeat = 2
        repeats = 3
        reminder = 4
        reminders = 5
        dcollection = 6
    End Enum
End Class
End Namespace
