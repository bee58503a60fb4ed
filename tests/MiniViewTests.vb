Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' Mini Mode (TestView LRPlugin) and Mini Calendar (TestView SuperMiniMode). Their events are in 2038.
Public Class MiniViewTests

    ''' <summary>
    ''' Collects the appointment behind each CalenderSubItem in Panelsubitems, in control order.
    ''' </summary>
    Private Shared Function Rows(ByVal view As TestView.LRPlugin) As IAppointment()
        Dim shown As New Generic.List(Of IAppointment)
        For Each c As TestView.CalenderSubItem In view.Controls("Panelsubitems").Controls
            shown.Add(c.Appointment)
        Next
        Return shown.ToArray()
    End Function

    <Fact>
    Public Sub MiniModeShowsThePickedDaysEvents()
        Dim today As Appointment = Appt(Date.Today.AddHours(10), "Mini today")
        Dim a As Appointment = Appt(New Date(2038, 5, 3, 10, 0, 0), "Dentist")
        Dim other As Appointment = Appt(New Date(2038, 5, 4, 10, 0, 0), "Other day")
        Table().Add(today)
        Table().Add(a)
        Table().Add(other)
        Dim view As New TestView.LRPlugin
        view.Initialize(New Plugin.CCParams(New ViewHost))
        ' The new view starts on today, so an event made for today's date is listed without
        ' picking a date.
        Assert.Contains(today, Rows(view))

        CType(view.Controls("dtpDate"), DateTimePicker).Value = New Date(2038, 5, 3)
        Dim b As Appointment = Appt(New Date(2038, 5, 3, 0, 0, 0), "Holiday")
        b.AllDay = True
        Table().Add(b)
        Table().Add(Appt(New Date(2038, 5, 5, 10, 0, 0), "Later"))
        ' After 3 May 2038 is picked, the view lists exactly the two events on that day, even the
        ' all-day one added after the pick; the events on the 4th and 5th are left out.
        Assert.Equal(New IAppointment() {a, b}, Rows(view))
        Dim panel As Control = view.Controls("Panelsubitems")
        ' The second row is placed below the first rather than on top of it.
        Assert.True(panel.Controls(1).Top > panel.Controls(0).Top)
    End Sub

    <Fact>
    Public Sub MiniCalendarBoldsDaysWithEventsAndTipsTheChosenDay()
        Dim a As Appointment = Appt(New Date(2038, 6, 5, 10, 0, 0), "Dentist")
        Dim b As Appointment = Appt(New Date(2038, 6, 5, 0, 0, 0), "Holiday")
        b.AllDay = True
        Table().Add(a)
        Table().Add(b)
        Table().Add(Appt(New Date(2038, 6, 20, 9, 0, 0), "Meeting"))
        Dim view As New TestView.SuperMiniMode
        Dim cal As MonthCalendar = CType(CType(view, Plugin.IView).ViewControl, MonthCalendar)
        cal.SetDate(New Date(2038, 6, 10))
        ' Two events on 5 June still give one bold date, so the bolded dates hold each day once:
        ' the 5th and the 20th.
        Assert.Equal(New Date() {New Date(2038, 6, 5), New Date(2038, 6, 20)}, cal.BoldedDates)

        ' OnDateSelected is protected, so it is invoked through reflection; the tooltip then lists
        ' each event of the 5th, with "All day" instead of a time for the all-day event.
        Dim selected As Reflection.MethodInfo = GetType(MonthCalendar).GetMethod("OnDateSelected", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        selected.Invoke(cal, New Object() {New DateRangeEventArgs(New Date(2038, 6, 5), New Date(2038, 6, 5))})
        Dim tip As ToolTip = CType(GetType(TestView.SuperMiniMode).GetField("_tip", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(view), ToolTip)
        Assert.Equal("Events for : " & New Date(2038, 6, 5).ToLongDateString & vbCrLf & "Dentist : " & Commons.TimeFormat(a.AppointmentDate) & vbCrLf & "Holiday : All day" & vbCrLf, tip.GetToolTip(cal))
    End Sub

End Class
