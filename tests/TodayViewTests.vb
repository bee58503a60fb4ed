Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' A host standing in for the main window's ILRControlForm, for views' Initialize.
Friend Class ViewHost
    Implements Plugin.ILRControlForm
    ''' <summary>
    ''' Neither event is raised by any test in the file except SecondTimerTick, which only Tick
    ''' raises; the properties are plain auto-properties, so a test can read back whatever a view's
    ''' Initialize writes to them.
    ''' </summary>
    Public Event Reminding(ByVal sender As Object, ByVal e As Plugin.RemindEventArgs) Implements Plugin.ILRControlForm.Reminding
    Public Event SecondTimerTick(ByVal sender As Object, ByVal e As EventArgs) Implements Plugin.ILRControlForm.SecondTimerTick
    Public Property Size As Size Implements Plugin.ILRControlForm.Size
    Public Property ClientSize As Size Implements Plugin.ILRControlForm.ClientSize
    Public Property FormWindowState As FormWindowState Implements Plugin.ILRControlForm.FormWindowState
    Public ReadOnly Property FileMenu As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.FileMenu
    Public ReadOnly Property OptionsMenu As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.OptionsMenu
    Public ReadOnly Property EventsMenu As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.EventsMenu
    ''' <summary>
    ''' Stands in for the main window's per-second clock, so a test decides exactly when the view
    ''' refreshes its date and next-event labels.
    ''' </summary>
    Public Sub Tick()
        RaiseEvent SecondTimerTick(Me, EventArgs.Empty)
    End Sub
End Class

' Today View (TodayView LRPlugin).
Public Class TodayViewTests

    ''' <summary>
    ''' Scans only the view's direct child controls for the one whose Tag is the very same
    ''' appointment object, not an equal one. It returns Nothing when the view lists no label for
    ''' that appointment.
    ''' </summary>
    Private Shared Function LabelOf(ByVal view As Control, ByVal a As IAppointment) As Skinning.SkinnedLabel
        For Each c As Control In view.Controls
            If c.Tag Is a Then Return CType(c, Skinning.SkinnedLabel)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ListsTodaysEventsOnlyAndTicksTheDateAndNextEvent()
        ' An all-day event today is listed with the suffix " - All Day Event" instead of a time,
        ' while one tomorrow at 10:00 gets no label at all.
        Dim allday As Appointment = Appt(Date.Today, "Today all day")
        allday.AllDay = True
        Dim tomorrow As Appointment = Appt(Date.Today.AddDays(1).AddHours(10), "Tomorrow")
        Table().Add(allday)
        Table().Add(tomorrow)
        Dim view As New TodayView.LRPlugin
        Assert.Equal("Today all day - All Day Event", LabelOf(view, allday).Text)
        Assert.Null(LabelOf(view, tomorrow))
        ' The event at 23:58 is added after the view is built, so the assertion shows the view
        ' follows later additions to the shared table, not just a snapshot.
        Dim early As Appointment = Appt(Date.Today.AddHours(23).AddMinutes(58), "Before the view is chosen")
        Table().Add(early)
        Assert.NotNull(LabelOf(view, early))

        ' The startup view: chosen while the program starts, and chosen again later.
        Dim host As New ViewHost
        ' ApplicationState is shared by the whole process, so it is saved here and restored in
        ' Finally even if an assertion fails.
        Dim state As LRConfig.Config.AppState = LRConfig.Config.ApplicationState
        Try
            LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Starting
            view.Initialize(New Plugin.CCParams(host))
            ' Initialize runs twice on purpose, and the single-label count checked below shows the
            ' second call does not make the view list new events twice.
            view.Initialize(New Plugin.CCParams(host))
            ' Initialize sizes the host's client area to match the view.
            Assert.Equal(view.Size, host.ClientSize)

            ' 23:59 keeps the event on today's date while placing it after the all-day one, which
            ' is why its label must sit lower.
            Dim later As Appointment = Appt(Date.Today.AddHours(23).AddMinutes(59), "Later today")
            Table().Add(later)
            Assert.Equal("Later today - " & Commons.TimeFormat(later.AppointmentDate), LabelOf(view, later).Text)
            Assert.Equal(1, view.Controls.Cast(Of Control).Count(Function(c) c.Tag Is later))
            Assert.True(LabelOf(view, later).Top > LabelOf(view, allday).Top)
            Dim nextweek As Appointment = Appt(Date.Today.AddDays(7).AddHours(9), "Next week")
            Table().Add(nextweek)
            Assert.Null(LabelOf(view, nextweek))

            ' Nothing refreshes the date or next-event labels until the host's clock ticks.
            host.Tick()
            Assert.StartsWith(Date.Today.ToLongDateString & " - ", view.Controls("lbldate").Text)
            ' The table is shared with other tests, so the next event is whichever comes first after now.
            Dim upcoming As IAppointment = Table().GetNextAppointment(Date.Now)
            Assert.Equal("Next Event : " & upcoming.Description & " At : " & Commons.TimeFormat(upcoming.AppointmentDate), view.Controls("lblnext").Text)

            ' Unloaded (disposed), the view hears neither new events nor the clock.
            Dim lbldate As Control = view.Controls("lbldate")
            view.Dispose()
            lbldate.Text = ""
            Dim gone As Appointment = Appt(Date.Today.AddHours(23).AddMinutes(59), "After unload")
            Table().Add(gone)
            host.Tick()
            Assert.Null(LabelOf(view, gone))
            Assert.Equal("", lbldate.Text)
        Finally
            LRConfig.Config.ApplicationState = state
        End Try
    End Sub

    ' Double-click today's occurrence of a series, Edit, then "Edit All": the series opens once,
    ' with its reminder and contact once.
    <Fact>
    Public Sub EditOnAnOccurrenceOpensItsSeriesFilledOnce()
        ' The series starts yesterday at 23:57 and repeats daily, so today's occurrence falls at
        ' 23:57 today, before the stop date two days from now.
        Dim series As Appointment = Appt(Date.Today.AddDays(-1).AddHours(23).AddMinutes(57), "Daily pill")
        series.Reminders.Add(New Reminder(series.AppointmentDate.AddMinutes(-5)))
        Dim c As New Contact
        c.FirstName = "Bo"
        series.Contacts.Add(c)
        Dim r As New Repeat
        r.IntervalType = RepeatType.Days
        r.Interval = 1
        r.StartDate = series.AppointmentDate
        r.StopDate = Date.Today.AddDays(2)
        series.Repeats.Add(r)
        Table().Add(series)
        Dim view As New TodayView.LRPlugin
        ' DayIAC yields today's occurrence, a different object from the series, and that
        ' occurrence is the Tag of the label that gets double-clicked.
        Dim occurrence As IAppointment = Table().DayIAC(Date.Today).Cast(Of IAppointment).First(Function(i) i.Description = "Daily pill")

        ' Starting both counts at -1 makes the test fail if the add form never opens.
        Dim reminders As Integer = -1
        Dim contacts As Integer = -1
        ' These handlers are registered before the double-click, and they drive each form as it
        ' opens: Edit on the details form, Yes to the question that follows, then read and cancel
        ' the add form.
        ProgramTests.WhenOpen(Of Appointment_DetailsForm)(Sub(d) CoreTests.Find(Of Button)(d, "btnEdit").PerformClick())
        ProgramTests.Answer("Yes")
        ProgramTests.WhenOpen(Of AddAppointment)(Sub(f)
                                                     reminders = CoreTests.Find(Of TreeView)(f, "treeReminders").Nodes.Count
                                                     contacts = CoreTests.Find(Of ContactViewer)(f, "cntAdded").ListView.Items.Count
                                                     CoreTests.Find(Of Button)(f, "btnCancel").PerformClick()
                                                 End Sub)
        ' OnDoubleClick is protected, so reflection calls it on the occurrence's label to act as a
        ' user's double-click.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(LabelOf(view, occurrence), New Object() {EventArgs.Empty})
        Assert.Equal(1, reminders)
        Assert.Equal(1, contacts)
    End Sub

End Class
