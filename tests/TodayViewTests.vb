Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' A host standing in for the main window's ILRControlForm, for views' Initialize.
Friend Class ViewHost
    Implements Plugin.ILRControlForm
    Public Event Reminding(ByVal sender As Object, ByVal e As Plugin.RemindEventArgs) Implements Plugin.ILRControlForm.Reminding
    Public Event SecondTimerTick(ByVal sender As Object, ByVal e As EventArgs) Implements Plugin.ILRControlForm.SecondTimerTick
    Public Property Size As Size Implements Plugin.ILRControlForm.Size
    Public Property ClientSize As Size Implements Plugin.ILRControlForm.ClientSize
    Public Property FormWindowState As FormWindowState Implements Plugin.ILRControlForm.FormWindowState
    Public ReadOnly Property FileMenu As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.FileMenu
    Public ReadOnly Property OptionsMenu As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.OptionsMenu
    Public ReadOnly Property EventsMenu As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.EventsMenu
    Public Sub Tick()
        RaiseEvent SecondTimerTick(Me, EventArgs.Empty)
    End Sub
End Class

' Today View (011 UserControl1).
Public Class TodayViewTests

    Private Shared Function LabelOf(ByVal view As Control, ByVal a As IAppointment) As Skinning.SkinnedLabel
        For Each c As Control In view.Controls
            If c.Tag Is a Then Return CType(c, Skinning.SkinnedLabel)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ListsTodaysEventsOnlyAndTicksTheDateAndNextEvent()
        Dim allday As Appointment = Appt(Date.Today, "Today all day")
        allday.AllDay = True
        Dim tomorrow As Appointment = Appt(Date.Today.AddDays(1).AddHours(10), "Tomorrow")
        Table().Add(allday)
        Table().Add(tomorrow)
        Dim view As New TodayView.UserControl1
        Assert.Equal("Today all day - All Day Event", LabelOf(view, allday).Text)
        Assert.Null(LabelOf(view, tomorrow))

        Dim host As New ViewHost
        Dim state As LRConfig.Config.AppState = LRConfig.Config.ApplicationState
        Try
            LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
            view.Initialize(New Plugin.CCParams(host))
            Assert.Equal(view.Size, host.ClientSize)

            Dim later As Appointment = Appt(Date.Today.AddHours(23).AddMinutes(59), "Later today")
            Table().Add(later)
            Assert.Equal("Later today - " & Commons.TimeFormat(later.AppointmentDate), LabelOf(view, later).Text)
            Assert.True(LabelOf(view, later).Top > LabelOf(view, allday).Top)
            Dim nextweek As Appointment = Appt(Date.Today.AddDays(7).AddHours(9), "Next week")
            Table().Add(nextweek)
            Assert.Null(LabelOf(view, nextweek))

            host.Tick()
            Assert.StartsWith(Date.Today.ToLongDateString & " - ", view.Controls("lbldate").Text)
            ' The table is shared with other tests, so the next event is whichever comes first after now.
            Dim upcoming As IAppointment = Table().GetNextAppointment(Date.Now)
            Assert.Equal("Next Event : " & upcoming.Description & " At : " & Commons.TimeFormat(upcoming.AppointmentDate), view.Controls("lblnext").Text)
        Finally
            LRConfig.Config.ApplicationState = state
        End Try
    End Sub

End Class
