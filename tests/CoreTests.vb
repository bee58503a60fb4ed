Imports System.IO
Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' The core library as the program joins it: AddAppointment gives an event, the shared appointment
' table saves it to Appointments.xml, and the data files round-trip.
Public Class CoreTests

    ''' <summary>
    ''' Makes a new, empty folder under the system temp path, named with a Guid in "N" form (32 hex
    ''' digits, no dashes), so repeated or parallel runs never write into the same folder.
    ''' </summary>
    Friend Shared Function TempFolder() As DirectoryInfo
        Dim d As New DirectoryInfo(Path.Combine(Path.GetTempPath(), "lrtest-" & Guid.NewGuid.ToString("N")))
        d.Create()
        Return d
    End Function

    ' The shared table, saving to Appointments.xml in a fresh folder.
    Friend Shared Function SavingTable(ByVal folder As DirectoryInfo) As AppointmentHashTable
        ' Keeps whatever table AppointmentLinker already holds, so appointments added by earlier
        ' tests stay in it; only the contacts are replaced on every call.
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        AppointmentLinker.SetContacts(New ContactCollection)
        ' The cast expects the linker's table to be an AppointmentHashTable; any other
        ' implementation set on the linker would make CType throw InvalidCastException.
        Dim t As AppointmentHashTable = CType(AppointmentLinker.Appointments, AppointmentHashTable)
        t.SavePath = folder.FullName
        t.FileName = "Appointments.xml"
        ' With Save on and a path and file name set, adding to the table writes Appointments.xml,
        ' which the reloads in the tests depend on; the tests set Save back to False when done, so
        ' later adds to the shared table do not write into this folder.
        t.Save = True
        ' Config and its state are process-wide statics, so these values stay in force for every
        ' test that runs afterwards.
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
        Return t
    End Function

    ''' <summary>
    ''' Searches the whole control tree (searchAllChildren is True) and takes the first match; an
    ''' unknown name gives an empty array, so the (0) index throws IndexOutOfRangeException, and a
    ''' control of another type makes CType throw.
    ''' </summary>
    Friend Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub AddedEventIsSavedAndReloadsWithItsRepeatsThenDeleteRemovesIt()
        Dim folder As DirectoryInfo = TempFolder()
        Dim table As AppointmentHashTable = SavingTable(folder)
        Dim friendContact As New Contact
        friendContact.FirstName = "Ann"
        friendContact.LastName = "Lee"
        friendContact.PrimaryEmailAddress = "ann@example.org"

        AppointmentLinker.Contacts.Add(friendContact)

        ' Weekly from Monday 22 December 2031 to the stop day, Monday 5 January 2032.
        Dim start As New Date(2031, 12, 22, 10, 0, 0)
        ' ShowDate returns only after the form is dismissed, so every input is made from the Shown
        ' handler, and that handler's last step, clicking OK, is what lets ShowDate return the
        ' built appointment.
        Dim form As New AddAppointment
        ' Read inside the handler while the form is still open, then checked after ShowDate has
        ' returned.
        Dim addedFirstName As String = Nothing
        ' Fifteen minutes before the start, 09:45 on 22 December 2031; it is checked by identity
        ' on the new appointment and by RemindDate after the reload.
        Dim reminder As New Reminder(start.AddMinutes(-15))
        AddHandler form.Shown, Sub()
                                   Find(Of TextBox)(form, "txtPerson").Text = "Dentist"
                                   Find(Of ComboBox)(form, "cboType").Text = "Health"
                                   ' End date and time equal the start, which is why HasDuration
                                   ' is True and EndTime equals start in the asserts below.
                                   Find(Of DateTimePicker)(form, "dtpDate").Value = start.Date
                                   Find(Of DateTimePicker)(form, "dtpTime").Value = start
                                   Find(Of DateTimePicker)(form, "dtpEndDate").Value = start.Date
                                   Find(Of DateTimePicker)(form, "dtpEndTime").Value = start
                                   Find(Of CheckBox)(form, "chkRepeat").Checked = True
                                   Find(Of ListBox)(form, "lstrepeat").SelectedItem = "Weeks"
                                   Find(Of NumericUpDown)(form, "numinterval").Value = 1
                                   Find(Of CheckBox)(form, "chkStop").Checked = True
                                   ' 22 December plus 14 days is 5 January 2032, exactly two
                                   ' weekly steps, so the stop day is itself an occurrence.
                                   Find(Of DateTimePicker)(form, "dtpStop").Value = start.Date.AddDays(14)
                                   form.AddReminder(reminder)
                                   ' The contacts collection was reset in SavingTable and only Ann
                                   ' was added, so item 0 of cntAll is Ann.
                                   Dim contactsTab As TabPage = Find(Of TabPage)(form, "TabPage3")
                                   CType(contactsTab.Parent, TabControl).SelectedTab = contactsTab
                                   Find(Of ContactViewer)(form, "cntAll").ListView.Items(0).Selected = True
                                   Find(Of Button)(form, "btnaddcontacts").PerformClick()
                                   ' SubItems(1) holds the first name, as the "Ann" check shows.
                                   addedFirstName = Find(Of ContactViewer)(form, "cntAdded").ListView.Items(0).SubItems(1).Text
                                   Find(Of Button)(form, "btnOK").PerformClick()
                               End Sub
        Dim a As Appointment = form.ShowDate()

        Assert.Equal("Dentist", a.Description)
        Assert.Equal(start, a.AppointmentDate)
        Assert.Equal("Health", a.AppointmentType.Name)
        Assert.True(a.HasDuration)
        Assert.Equal(start, a.EndTime)
        Assert.Same(reminder, a.Reminders(0))
        Assert.Equal(RepeatType.Weeks, a.Repeats(0).IntervalType)
        Assert.Equal("Ann", a.Contacts(0).FirstName)
        Assert.Equal("Ann", addedFirstName)

        ' The reload opens a second table on the same folder and file, so what it finds came from
        ' disk, not from the in-memory table.
        table.Add(a)
        Dim reloaded As New AppointmentHashTable(folder.FullName, "Appointments.xml", False, True)
        Dim again As IAppointment = reloaded.DayIAC(start)(0)
        Assert.Equal("Dentist", again.Description)
        Assert.Equal(start.AddMinutes(-15), again.Reminders(0).RemindDate)
        Assert.Equal("ann@example.org", again.Contacts(0).PrimaryEmailAddress)
        ' The occurrences go on into the next year, up to and including the stop day.
        Dim stopDay As IAppointmentCollection = reloaded.DayIAC(start.AddDays(14))
        Assert.Equal(1, stopDay.Count)
        Assert.IsType(Of ShallowAppointment)(stopDay(0))
        Assert.Equal(start.AddDays(14), stopDay(0).AppointmentDate)

        ' Delete in the details form disposes the appointment, which leaves the table and the file.
        a.Dispose()
        Assert.Equal(0, table.DayIAC(start).Count)
        Assert.DoesNotContain(a, table.CoreAppointments.Cast(Of Appointment))
        Assert.Equal(0, New AppointmentHashTable(folder.FullName, "Appointments.xml", False, True).DayIAC(start).Count)
        ' Turned off so later tests adding to the shared table do not write into this temp folder.
        table.Save = False
    End Sub

    <Fact>
    Public Sub DataFilesRoundTrip()
        Dim folder As DirectoryInfo = TempFolder()
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running

        ' A first run finds an empty Config.dat; the config that replaces it can be saved.
        LRConfig.Config.DeserializeConfig()
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LRConfig.Config.CurrentConfig.Username = "Tester"
        LRConfig.Config.SerializeCurrentConfig()
        LRConfig.Config.CurrentConfig = New LRConfig.ConfigClass
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LRConfig.Config.DeserializeConfig()
        Assert.Equal("Tester", LRConfig.Config.CurrentConfig.Username)
        LRConfig.Config.CurrentConfig.ExecDirectory = folder

        ' A broken Options.dat is left closed, so the next save can replace it.
        File.WriteAllText(Path.Combine(folder.FullName, "Options.dat"), "broken")
        LROptions.Options.DeserializeOption()
        ' Options is shared by every test, so the idle seconds and text colour are put back after
        ' the check.
        Dim oldIdle As Integer = LROptions.Options.IdleSeconds
        LROptions.Options.IdleSeconds = 120
        LROptions.Options.TextColor = Color.Navy
        LROptions.Options.SerializeCurrentOption()
        ' Set to -1 before reading back, so a value of 120 can only come from the saved
        ' Options.dat.
        LROptions.Options.IdleSeconds = -1
        LROptions.Options.DeserializeOption()
        Assert.Equal(120, LROptions.Options.IdleSeconds)
        LROptions.Options.IdleSeconds = oldIdle
        LROptions.Options.TextColor = Color.Black

        ' DateTypes.dat and Contacts.xml each go through their collection's shared Serialize and
        ' Deserialize methods and are checked by one entry each.
        Dim types As New DateTypeCollection
        types.Add(New DateType(New Bitmap(16, 16), "Birthday"))
        DateTypeCollection.SerializeDateTypes(types, Path.Combine(folder.FullName, "DateTypes.dat"))
        Dim typesBack As DateTypeCollection = DateTypeCollection.DeserializeDateTypes(Path.Combine(folder.FullName, "DateTypes.dat"))
        Assert.True(typesBack.Exists("Birthday"))

        Dim people As New ContactCollection
        Dim c As New Contact
        c.LastName = "Smith"
        people.Add(c)
        ContactCollection.SerializeContactCollection(people, Path.Combine(folder.FullName, "Contacts.xml"))
        Assert.Equal("Smith", ContactCollection.DeserializeContactCollection(Path.Combine(folder.FullName, "Contacts.xml"))(0).LastName)
    End Sub

    <Fact>
    Public Sub SorterSortsByAnyNegativeComparison()
        Dim s As New Sorter
        ' x - y is negative whenever x < y, with values such as -6 for 1 and 7, not only -1; the
        ' ascending result 1, 2, 3, 5, 7, 9 shows that any negative result is taken as "less".
        s.Comparer = Generic.Comparer(Of Integer).Create(Function(x, y) x - y)
        Assert.Equal(New Object() {1, 2, 3, 5, 7, 9}, s.PerformMergeSort(New Object() {5, 3, 9, 1, 7, 2}))
    End Sub

    <Fact>
    Public Sub RepeatsStepForwardSkipExceptionsAndSurviveConversion()
        ' A rule that never steps forward gives nothing instead of looping for ever.
        Dim still As New Repeat
        still.StartDate = New Date(2034, 3, 1)
        still.StopDate = New Date(2034, 4, 1)
        Assert.Equal(0, still.FindRepeats(New Date(2034, 3, 1)).Count)
        ' Without a stop date the Mondays go on into the months after the start.
        Dim weekly As New Repeat
        weekly.StartDate = New Date(2034, 3, 6, 10, 0, 0)
        weekly.IntervalType = RepeatType.Weeks
        weekly.Interval = 1
        Assert.Equal(4, weekly.FindRepeats(New Date(2034, 4, 1)).Count)

        ' Two equal rules give each Monday once; the event's own day and its exceptions get none.
        Dim a As Appointment = Appt(New Date(2034, 3, 13, 10, 0, 0), "Gym")
        a.RepeatExceptions.Add(New Date(2034, 3, 20))
        weekly.StopDate = New Date(2034, 3, 31)
        a.Repeats.Add(weekly)
        a.Repeats.Add(weekly)
        Dim found As New Generic.List(Of Date)
        For Each r As IAppointment In a.FindRepetitions(New Date(2034, 3, 1))
            found.Add(r.AppointmentDate)
        Next
        Assert.Equal(New Date() {New Date(2034, 3, 27, 10, 0, 0)}, found.ToArray())

        ' An occurrence made an event of its own keeps its end and its reminder.
        a.EndTime = New Date(2034, 3, 13, 11, 0, 0)
        a.HasDuration = True
        a.Reminders.Add(New Reminder(New Date(2034, 3, 13, 9, 45, 0)))
        Dim alone As Appointment = New ShallowAppointment(a, New Date(2034, 3, 27)).ConvetToAppointment()
        Assert.True(alone.HasDuration)
        Assert.Equal(New Date(2034, 3, 27, 11, 0, 0), alone.EndTime)
        Assert.Equal(New Date(2034, 3, 27, 9, 45, 0), alone.Reminders(0).RemindDate)
    End Sub

    <Fact>
    Public Sub CollectionsFilesAndSearchesKeepAndReportTheirData()
        Dim folder As DirectoryInfo = TempFolder()
        ' Removed and added again, an event still leaves the collection when it is deleted.
        Dim a As Appointment = Appt(New Date(2034, 6, 1, 8, 0, 0), "Again")
        Table().Add(a)
        Dim c As New IAppointmentCollection
        c.Add(a)
        c.Remove(a)
        c.Add(a)
        a.Dispose()
        Assert.Equal(0, c.Count)

        ' A save that fails does not stop the next one.
        Dim saving As AppointmentHashTable = SavingTable(folder)
        ' The "missing" subfolder is never created, so the save fails with an IOException;
        ' ThrowsAny also accepts subclasses such as DirectoryNotFoundException.
        saving.SavePath = Path.Combine(folder.FullName, "missing")
        Assert.ThrowsAny(Of IOException)(Sub() saving.SaveAppointments())
        ' With the path restored, the next save succeeds and the file exists, so the failed save
        ' did not leave the table unable to save.
        saving.SavePath = folder.FullName
        saving.SaveAppointments()
        saving.Save = False
        Assert.True(File.Exists(Path.Combine(folder.FullName, "Appointments.xml")))

        ' An export that cannot be written says so.
        Dim export As New AppointmentCollection
        Assert.ThrowsAny(Of IOException)(Sub() export.Serialize(Path.Combine(folder.FullName, "missing", "export.xml")))

        ' A version 1.0 file is read by the old reader.
        File.WriteAllText(Path.Combine(folder.FullName, "Old.xml"), "<Appointments><Appointment><Description>Old visit</Description>" &
                          "<AppointmentDate>2034-02-03T09:00:00</AppointmentDate><AllDay>false</AllDay></Appointment></Appointments>")
        Dim old As New AppointmentHashTable(folder.FullName, "Old.xml", False, True)
        Assert.Equal("Old visit", old.DayIAC(2034, 2, 3)(0).Description)

        ' A contact without the field, or a field Contact does not have, matches nothing.
        Dim people As New ContactCollection
        people.Add(New Contact)
        Dim boston As New Contact
        boston.City = "Boston"
        people.Add(boston)
        Assert.Same(boston, people.Search(ContactCollection.SearchField.City, "boston")(0))
        Assert.Equal(1, people.Search(ContactCollection.SearchField.City, "boston").Count)
        Assert.Equal(0, people.Search(ContactCollection.SearchField.Email, "ann@example.org").Count)
    End Sub

    <Fact>
    Public Sub AddAppointmentCancelsByTheCloseBoxKeepsNoStopAndRemovesAScript()
        Table()
        ' Closing the window is not OK.
        Dim closed As New AddAppointment
        AddHandler closed.Shown, Sub()
                                     Find(Of TextBox)(closed, "txtPerson").Text = "Not wanted"
                                     closed.Close()
                                 End Sub
        Assert.Null(closed.ShowDate())

        ' Editing a repeat without a stop date shows no stop date.
        Dim open As Appointment = Appt(New Date(2034, 8, 7, 10, 0, 0), "Open ended")
        Dim weekly As New Repeat
        weekly.StartDate = open.AppointmentDate
        weekly.IntervalType = RepeatType.Weeks
        weekly.Interval = 1
        open.Repeats.Add(weekly)
        Dim edit As New AddAppointment
        ' Starts True, so a False afterwards can only have come from reading chkStop in the Shown
        ' handler.
        Dim stopShown As Boolean = True
        AddHandler edit.Shown, Sub()
                                   stopShown = Find(Of CheckBox)(edit, "chkStop").Checked
                                   Find(Of Button)(edit, "btnCancel").PerformClick()
                               End Sub
        edit.EditDate(open)
        Assert.False(stopShown)

        ' Removing a script command takes it off its reminder.
        Dim form As New AddAppointment
        Dim reminder As New Reminder(New Date(2034, 8, 7, 9, 0, 0))
        reminder.Scripts.Add(New Plugin.ScriptCommand("Recorder", "run"))
        form.Show()
        form.AddReminder(reminder)
        Dim tree As TreeView = Find(Of TreeView)(form, "treeReminders")
        ' The tree's tab page is brought to the front; node 0 is the reminder and its first child
        ' is the script command, which is the node selected for removal.
        CType(tree.Parent.Parent, TabControl).SelectedTab = CType(tree.Parent, TabPage)
        tree.SelectedNode = tree.Nodes(0).Nodes(0)
        ' The click with the script node selected takes the command out of the reminder's Scripts
        ' and its node out of the tree.
        Find(Of Button)(form, "btnRemoveReminder").PerformClick()
        Assert.Equal(0, reminder.Scripts.Count)
        Assert.Equal(0, tree.Nodes(0).Nodes.Count)
        form.Dispose()
    End Sub

End Class
