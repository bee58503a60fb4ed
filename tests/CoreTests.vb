Imports System.IO
Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' The core library as the program joins it: AddAppointment gives an event, the shared appointment
' table saves it to Appointments.xml, and the data files round-trip.
Public Class CoreTests

    Friend Shared Function TempFolder() As DirectoryInfo
        Dim d As New DirectoryInfo(Path.Combine(Path.GetTempPath(), "lrtest-" & Guid.NewGuid.ToString("N")))
        d.Create()
        Return d
    End Function

    ' The shared table, saving to Appointments.xml in a fresh folder.
    Friend Shared Function SavingTable(ByVal folder As DirectoryInfo) As AppointmentHashTable
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        AppointmentLinker.SetContacts(New ContactCollection)
        Dim t As AppointmentHashTable = CType(AppointmentLinker.Appointments, AppointmentHashTable)
        t.SavePath = folder.FullName
        t.FileName = "Appointments.xml"
        t.Save = True
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
        Return t
    End Function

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
        Dim form As New AddAppointment
        Dim addedFirstName As String = Nothing
        Dim reminder As New Reminder(start.AddMinutes(-15))
        AddHandler form.Shown, Sub()
                                   Find(Of TextBox)(form, "txtPerson").Text = "Dentist"
                                   Find(Of ComboBox)(form, "cboType").Text = "Health"
                                   Find(Of DateTimePicker)(form, "dtpDate").Value = start.Date
                                   Find(Of DateTimePicker)(form, "dtpTime").Value = start
                                   Find(Of DateTimePicker)(form, "dtpEndDate").Value = start.Date
                                   Find(Of DateTimePicker)(form, "dtpEndTime").Value = start
                                   Find(Of CheckBox)(form, "chkRepeat").Checked = True
                                   Find(Of ListBox)(form, "lstrepeat").SelectedItem = "Weeks"
                                   Find(Of NumericUpDown)(form, "numinterval").Value = 1
                                   Find(Of CheckBox)(form, "chkStop").Checked = True
                                   Find(Of DateTimePicker)(form, "dtpStop").Value = start.Date.AddDays(14)
                                   form.AddReminder(reminder)
                                   Dim contactsTab As TabPage = Find(Of TabPage)(form, "TabPage3")
                                   CType(contactsTab.Parent, TabControl).SelectedTab = contactsTab
                                   Find(Of ContactViewer)(form, "cntAll").ListView.Items(0).Selected = True
                                   Find(Of Button)(form, "btnaddcontacts").PerformClick()
                                   addedFirstName = Find(Of ContactViewer)(form, "cntAdded").ListView.Items(0).SubItems(1).Text
                                   Find(Of Button)(form, "Button1").PerformClick()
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
        Dim oldIdle As Integer = LROptions.Options.IdleSeconds
        LROptions.Options.IdleSeconds = 120
        LROptions.Options.TextColor = Color.Navy
        LROptions.Options.SerializeCurrentOption()
        LROptions.Options.IdleSeconds = -1
        LROptions.Options.DeserializeOption()
        Assert.Equal(120, LROptions.Options.IdleSeconds)
        LROptions.Options.IdleSeconds = oldIdle
        LROptions.Options.TextColor = Color.Black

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

End Class
