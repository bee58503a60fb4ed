Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' List View (List List_View). Its events are in 2037, since the appointment table is shared.
Public Class ListViewTests

    ' The view has every appointment in its list as soon as it is made.
    Private Shared Function Rows(ByVal view As List.List_View, ByVal count As Integer) As ListView
        ' Checks that the list already has the expected number of rows when the view is made, and
        ' returns the ListView for further checks.
        Dim lst As ListView = CType(view.Controls("lstappts"), ListView)
        Assert.Equal(count, lst.Items.Count)
        Return lst
    End Function

    ''' <summary>
    ''' The items are in row order, so Array.IndexOf on the result gives an appointment's row index.
    ''' </summary>
    Private Shared Function Shown(ByVal lst As ListView) As IAppointment()
        Dim r As New Generic.List(Of IAppointment)
        For Each x As List.XListviewItem In lst.Items
            r.Add(x.Appointment)
        Next
        Return r.ToArray()
    End Function

    <Fact>
    Public Sub ListsEveryEventAddsNewOnesAndFiltersByDates()
        Dim early As Appointment = Appt(New Date(2037, 1, 5, 9, 30, 0), "Early")
        Dim inside As Appointment = Appt(New Date(2037, 1, 15, 0, 0, 0), "Holiday")
        inside.AllDay = True
        Table().Add(early)
        Table().Add(inside)
        Dim count As Integer = Table().GetAllAppointments().Count
        Dim view As New List.List_View
        Dim lst As ListView = Rows(view, count)

        Dim row As ListViewItem = lst.Items(Array.IndexOf(Shown(lst), early))
        ' Columns 0 to 3 hold the type name, the description, the long date and the time from
        ' Commons.TimeFormat; for an all-day event the time column shows "All Day".
        Assert.Equal(New String() {"Test", "Early", early.AppointmentDate.ToLongDateString, Commons.TimeFormat(early.AppointmentDate)},
                     New String() {row.SubItems(0).Text, row.SubItems(1).Text, row.SubItems(2).Text, row.SubItems(3).Text})
        Assert.Equal("All Day", lst.Items(Array.IndexOf(Shown(lst), inside)).SubItems(3).Text)

        ' Added after the view was built, yet it shows up in the same ListView, so the view
        ' follows additions to the table.
        Dim added As Appointment = Appt(New Date(2037, 1, 25, 8, 0, 0), "Added")
        Table().Add(added)
        Assert.Contains(added, Shown(lst))

        ' Only the 15 January event survives: Early on 5 January falls before the dtpbefore date
        ' of 10 January and Added on 25 January falls after the dtpafter date of 20 January, so
        ' dtpbefore works as the lower bound and dtpafter as the upper one.
        CType(view.Controls.Find("chkfilterbefore", True)(0), CheckBox).Checked = True
        CType(view.Controls.Find("dtpbefore", True)(0), DateTimePicker).Value = New Date(2037, 1, 10)
        CType(view.Controls.Find("chfilterafter", True)(0), CheckBox).Checked = True
        CType(view.Controls.Find("dtpafter", True)(0), DateTimePicker).Value = New Date(2037, 1, 20)
        ' The handler is called directly, with no sender and empty arguments.
        view.btnfilter_click(Nothing, EventArgs.Empty)
        Assert.Equal(New IAppointment() {inside}, Shown(lst))
    End Sub

    ''' <summary>
    ''' Finds a row by its description in SubItems(1), or returns -1 if no row has it.
    ''' </summary>
    Private Shared Function Position(ByVal lst As ListView, ByVal text As String) As Integer
        For i As Integer = 0 To lst.Items.Count - 1
            If lst.Items(i).SubItems(1).Text = text Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub ClickingAColumnSortsByItDescendingThenAscending()
        Table().Add(Appt(New Date(2037, 2, 1, 9, 0, 0), "Alpha"))
        Table().Add(Appt(New Date(2037, 2, 2, 9, 0, 0), "Bravo"))
        Dim count As Integer = Table().GetAllAppointments().Count
        Dim view As New List.List_View
        Dim lst As ListView = Rows(view, count)
        ' OnColumnClick is protected, so it is reached through reflection to raise ColumnClick;
        ' the view is first put on a shown form.
        Dim click As Reflection.MethodInfo = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using f As New Form
            f.Controls.Add(view)
            f.Show()
            ' The first click on column 1 (the description) sorts descending, with Bravo above
            ' Alpha, and a second click on the same column sorts ascending.
            click.Invoke(lst, New Object() {New ColumnClickEventArgs(1)})
            Assert.True(Position(lst, "Bravo") < Position(lst, "Alpha"))
            click.Invoke(lst, New Object() {New ColumnClickEventArgs(1)})
            Assert.True(Position(lst, "Alpha") < Position(lst, "Bravo"))
        End Using
    End Sub

    ' Delete Selected Event on an occurrence: No disposes the occurrence, Yes disposes its source.
    <Fact>
    Public Sub DeletingAnOccurrenceOrItsSeriesRemovesTheirRows()
        Dim a As Appointment = Appt(New Date(2037, 3, 2, 9, 0, 0), "Daily")
        Dim r As New Repeat
        r.IntervalType = RepeatType.Days
        r.Interval = 1
        r.StartDate = a.AppointmentDate
        r.StopDate = New Date(2037, 3, 6, 9, 0, 0)
        a.Repeats.Add(r)
        ' A daily rule from 2 March 09:00 with a stop at 6 March 09:00 gives four rows named
        ' "Daily".
        Table().Add(a)
        Dim count As Integer = Table().GetAllAppointments().Count
        Dim view As New List.List_View
        Dim lst As ListView = Rows(view, count)
        Dim series As New Generic.List(Of IAppointment)
        For Each i As IAppointment In Shown(lst)
            If i.Description = "Daily" Then series.Add(i)
        Next
        Assert.Equal(4, series.Count)
        Dim one As ShallowAppointment = CType(Table().DayIAC(2037, 3, 4)(0), ShallowAppointment)

        ' The application state is process-wide, so it is saved here and put back in Finally after
        ' the disposals are done while Running.
        Dim state As LRConfig.Config.AppState = LRConfig.Config.ApplicationState
        Try
            LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
            ' Disposing one occurrence removes only its row, empties 4 March, and records 4 March
            ' as an exception on the rule, so three of the four rows remain.
            one.Dispose()
            Assert.DoesNotContain(Of IAppointment)(one, Shown(lst))
            Assert.Equal(0, Table().DayIAC(2037, 3, 4).Count)
            Assert.True(r.IsRepeatException(New Date(2037, 3, 4)))
            Assert.Equal(3, series.FindAll(Function(i) Array.IndexOf(Shown(lst), i) >= 0).Count)

            Dim other As ShallowAppointment = CType(Table().DayIAC(2037, 3, 5)(0), ShallowAppointment)
            ' Disposing the source rather than an occurrence removes every "Daily" row, including
            ' the 2 and 3 March ones.
            CType(other.Source, AppointmentBase).Dispose()
            Assert.Equal(0, series.FindAll(Function(i) Array.IndexOf(Shown(lst), i) >= 0).Count)
            Assert.Equal(0, Table().DayIAC(2037, 3, 2).Count + Table().DayIAC(2037, 3, 3).Count)
        Finally
            LRConfig.Config.ApplicationState = state
        End Try
    End Sub

End Class
