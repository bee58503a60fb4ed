Imports System.IO
Imports System.Reflection
Imports Date_Reminder
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports Life_Runner.Plugin

' A script plug-in for the tests: it records what it is given and what it executes.
<LRPlugin("Recorder", "Records its commands", "Tests")>
Public Class RecordingScript
    Implements IScript
    ''' <summary>
    ''' Executed is shared, so a test can see what ran through whichever Recorder instance the host
    ''' created; nothing in the class resets it, so each test clears it first.
    ''' </summary>
    Public Shared Executed As New Generic.List(Of ScriptCommand)
    Private commands As New ScriptCommandCollection
    ''' <summary>
    ''' Execute moves the queue into Executed in order and then empties it, so a command added once
    ''' is recorded once; a second Execute with nothing new adds nothing.
    ''' </summary>
    Public Sub Execute() Implements IScript.Execute
        For Each c As ScriptCommand In commands
            Executed.Add(c)
        Next
        commands.Clear()
    End Sub
    Public ReadOnly Property PendingCommands() As ScriptCommandCollection Implements IScript.PendingCommands
        Get
            Return commands
        End Get
    End Property
    ''' <summary>
    ''' Returning Nothing means this plug-in never builds a command from an appointment; the tests
    ''' attach ScriptCommands to reminders by hand instead.
    ''' </summary>
    Public Function GetCommand(ByVal I As IAppointment) As ScriptCommand Implements IScript.GetCommand
        Return Nothing
    End Function
    Public ReadOnly Property SetupControl() As ScriptOptionControl Implements IScript.SetupControl
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The tests name their ScriptCommands with this same text, "Recorder", which is how the host
    ''' ties a command to this script.
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IScript.Name
        Get
            Return "Recorder"
        End Get
    End Property
    Public Sub SetOptions() Implements IPlugin.SetOptions
    End Sub
    Public Sub Initialize(ByVal params As CCParams) Implements IPlugin.Initialize
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

' FrmMain's reminder path: remind() each minute and checkmissedtime() on the first tick.
Public Class ReminderTests

    ' A main window in a fresh install folder whose scripts are this assembly's Recorder.
    Private Shared Function MainWindow(ByVal folder As DirectoryInfo) As FrmMain
        Dim main As New FrmMain
        ' The private noloads field is replaced with an empty list before the plug-ins load, so no
        ' plug-in from this assembly is held back as unloaded.
        GetType(FrmMain).GetField("noloads", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, New FrmMain.DoNotLoadCollection)
        ' Loading from the test assembly's own file puts RecordingScript among the main window's
        ' scripts, with no plug-in folder needed.
        main.CreatePluginInterface(GetType(RecordingScript).Assembly.Location, PluginStyle.Any, True)
        Return main
    End Function

    ''' <summary>
    ''' Reflection reaches FrmMain's private members; an exception thrown inside the method arrives
    ''' wrapped in TargetInvocationException.
    ''' </summary>
    Private Shared Sub Run(ByVal main As FrmMain, ByVal method As String)
        GetType(FrmMain).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)
    End Sub

    ''' <summary>
    ''' GetField returns Nothing for a name FrmMain does not have, so a misspelt field name fails
    ''' here with NullReferenceException.
    ''' </summary>
    Private Shared Function Field(ByVal main As FrmMain, ByVal name As String) As Object
        Return GetType(FrmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main)
    End Function

    ''' <summary>
    ''' The event is set 30 minutes after its single reminder: a reminder at 10:15:30 gives an event
    ''' at 10:45:30. The type is "Test", and the appointment is added to the table.
    ''' </summary>
    Private Shared Function Appt(ByVal table As AppointmentHashTable, ByVal text As String, ByVal remindAt As Date) As Appointment
        Dim a As New Appointment(remindAt.AddMinutes(30), text, "")
        a.AppointmentType = New DateType("Test")
        a.Reminders.Add(New Reminder(remindAt))
        table.Add(a)
        Return a
    End Function

    <Fact>
    Public Sub RemindTakesTodaysRemindersOfThisMinuteAndRunsTheirScripts()
        Dim folder As DirectoryInfo = ProgramTests.InstallFolder()
        Dim table As AppointmentHashTable = CoreTests.SavingTable(folder)
        ' With Save off, the appointments added below are not written to the install folder.
        table.Save = False
        ' This keeps thisMinute and the remind call in the same minute: a start at 10:14:57 waits
        ' until about 10:15:03.
        If Date.Now.Second >= 55 Then Threading.Thread.Sleep(6000)
        Dim now As Date = Date.Now
        ' The seconds are dropped, so 10:15:42 gives 10:15:00. Due (10:15:30) falls in this
        ' minute; Later (10:17:00) and Tomorrow (10:15:30 the next day) do not.
        Dim thisMinute As New Date(now.Year, now.Month, now.Day, now.Hour, now.Minute, 0)
        Dim due As Appointment = Appt(table, "Due", thisMinute.AddSeconds(30))
        Dim script As New ScriptCommand("Recorder", "open it")
        due.Reminders(0).Scripts.Add(script)
        Dim otherMinute As Appointment = Appt(table, "Later", thisMinute.AddMinutes(2))
        Dim otherDay As Appointment = Appt(table, "Tomorrow", thisMinute.AddDays(1))
        RecordingScript.Executed.Clear()

        Dim main As FrmMain = MainWindow(folder)
        ' An earlier reminder not yet opened: the popup still names this minute's event.
        Dim reminded As IAppointmentCollection = CType(Field(main, "RemindCollection"), IAppointmentCollection)
        reminded.Add(otherDay)
        Run(main, "remind")

        Assert.Equal("Due", Field(main, "PopupText"))
        Assert.True(due.Reminders(0).Reminded)
        Assert.False(otherMinute.Reminders(0).Reminded)
        Assert.False(otherDay.Reminders(0).Reminded)
        ' Exactly one command ran, and it is the reminder's own, so remind handed only the due
        ' reminder's scripts to the Recorder and executed them.
        Assert.Equal(New ScriptCommand() {script}, RecordingScript.Executed.ToArray())
        Assert.Same(due, script.Owner)
        For Each a As Appointment In New Appointment() {due, otherMinute, otherDay}
            a.Dispose()
        Next
        main.Dispose()
    End Sub

    <Fact>
    Public Sub MissedRemindersAreThoseBetweenLastShutDownAndNow()
        Dim folder As DirectoryInfo = ProgramTests.InstallFolder()
        Dim table As AppointmentHashTable = CoreTests.SavingTable(folder)
        table.Save = False
        ' The missed window runs from two hours ago to now. Missed at minus one hour falls inside
        ' it; Old at minus three hours and Coming at plus one hour fall outside.
        LRConfig.Config.CurrentConfig.LastShutDown = Date.Now.AddHours(-2)
        Dim missed As Appointment = Appt(table, "Missed", Date.Now.AddHours(-1))
        Dim beforeShutDown As Appointment = Appt(table, "Old", Date.Now.AddHours(-3))
        Dim coming As Appointment = Appt(table, "Coming", Date.Now.AddHours(1))

        Dim main As FrmMain = MainWindow(folder)
        Dim reminded As IAppointmentCollection = CType(Field(main, "RemindCollection"), IAppointmentCollection)
        Run(main, "checkmissedtime")

        Assert.Equal(1, reminded.Count)
        Assert.Same(missed, reminded(0))
        For Each a As Appointment In New Appointment() {missed, beforeShutDown, coming}
            a.Dispose()
        Next
        main.Dispose()
    End Sub

    <Fact>
    Public Sub EachMinuteIsCheckedOnceAndWelcomeBackKeepsUnopenedReminders()
        Dim folder As DirectoryInfo = ProgramTests.InstallFolder()
        Dim table As AppointmentHashTable = CoreTests.SavingTable(folder)
        table.Save = False
        ' Ruling out seconds 55 to 59 and second 0 lets both ticks land past second 0 and still
        ' inside the minute in which Due was created.
        If Date.Now.Second >= 55 Or Date.Now.Second = 0 Then Threading.Thread.Sleep(6000)
        Dim due As Appointment = Appt(table, "Due", Date.Now)
        Dim older As Appointment = Appt(table, "Older", Date.Now.AddDays(-1))
        Dim away As Appointment = Appt(table, "Away", Date.Now.AddHours(-1))

        Dim main As FrmMain = MainWindow(folder)
        Dim reminded As IAppointmentCollection = CType(Field(main, "RemindCollection"), IAppointmentCollection)
        reminded.Add(older)
        ' remind put this one in both while the user was away.
        reminded.Add(away)
        CType(Field(main, "IdleAppts"), IAppointmentCollection).Add(away)
        ' IdleSeconds and CurrentMode live on the shared Options object, which is why IdleSeconds
        ' is set back at the end.
        LROptions.Options.IdleSeconds = 300
        LROptions.Options.CurrentMode = LROptions.Options.Mode.Idle
        GetType(FrmMain).GetField("prevpos", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, New Point(-5, -5))
        ' The last minute checked was the one before, and the ticks fall past second 0.
        GetType(FrmMain).GetField("remindedminute", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, (Date.Now.Minute + 59) Mod 60)
        ' Two ticks in the same minute: the first handles this minute, and the second must find it
        ' already done, so Due is listed only once.
        Dim tick As MethodInfo = GetType(FrmMain).GetMethod("SecondTimerTick", BindingFlags.NonPublic Or BindingFlags.Instance)
        tick.Invoke(main, New Object() {main, EventArgs.Empty})
        tick.Invoke(main, New Object() {main, EventArgs.Empty})

        Assert.Same(reminded, Field(main, "RemindCollection"))
        ' Away sits in both collections, yet it appears once. The older entries keep their order
        ' ahead of the new Due.
        Assert.Equal(New IAppointment() {older, away, due}, reminded.Cast(Of IAppointment).ToArray())
        LROptions.Options.IdleSeconds = -1
        For Each a As Appointment In New Appointment() {due, older, away}
            a.Dispose()
        Next
        main.Dispose()
    End Sub

    <Fact>
    Public Sub FullScreenGivesBackTheMenuBar()
        Dim main As FrmMain = MainWindow(ProgramTests.InstallFolder())
        Dim padding As Padding = main.Padding
        main.ctxmnuFullScreen.PerformClick()
        ' Going full screen takes the menu bar's height off the top padding; the second click
        ' restores both the menu and the padding.
        Assert.Equal(padding.Top - main.myskin.Menu.Height, main.Padding.Top)
        main.ctxmnuFullScreen.PerformClick()
        Assert.Same(main.myskin.Menu, main.Menu)
        Assert.Equal(padding, main.Padding)
        main.Dispose()
    End Sub

End Class
