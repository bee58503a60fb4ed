Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports Importer

' Importer (Importer EventImporter): Export Events then Import Events. The appointment table is shared,
' so these tests use events of 2033 only and export only those.
Public Class ImporterTests

    ''' <summary>
    ''' Sets up the shared linker table only if none exists yet, then returns it, so every test
    ''' works on the same appointments.
    ''' </summary>
    Private Shared Function Table() As Plugin.IAppointmentHashTable
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        Return AppointmentLinker.Appointments
    End Function

    ' A weekly event from d until the 1st of the next month, exported as Export Events writes it.
    Private Shared Function Export(ByVal d As Date, ByVal text As String, ByVal dir As String) As String
        ' For d = 10 May 2033 the weekly rule stops on 1 June 2033; for 5 July it stops on 1
        ' August, since the stop is the 1st of d's month plus one month.
        Dim a As New Appointment(d, text, "note")
        a.AppointmentType = New DateType("Test")
        Dim r As New Repeat
        r.IntervalType = RepeatType.Weeks
        r.Interval = 1
        r.StartDate = d
        r.StopDate = New Date(d.Year, d.Month, 1).AddMonths(1)
        a.Repeats.Add(r)
        Table().Add(a)
        Dim appt As New AppointmentCollection
        ' Every core appointment in d's month of 2033 is exported, including the one just added,
        ' so the same event is both in the table and in the file.
        For Each j As Appointment In Table().CoreAppointments
            If j.AppointmentDate.Year = 2033 AndAlso j.AppointmentDate.Month = d.Month Then appt.Add(j)
        Next
        Dim file As String = IO.Path.Combine(dir, "export.xml")
        appt.Serialize(file)
        Return file
    End Function

    ''' <summary>
    ''' Keeps, in order, the items whose Description equals text exactly.
    ''' </summary>
    Private Shared Function Named(ByVal c As IEnumerable, ByVal text As String) As List(Of IAppointment)
        Dim l As New List(Of IAppointment)
        For Each a As IAppointment In c
            If a.Description = text Then l.Add(a)
        Next
        Return l
    End Function

    <Fact>
    Public Sub ExportedEventsImportAsSavedEventsWithTheirRepeats()
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Try
            Dim file As String = Export(New Date(2033, 5, 10, 9, 30, 0), "Round trip", dir)
            Dim core As Integer = Table().CoreAppointments.Count
            ' ImportInfo with False gives a lasting import: the result must come in as an
            ' Appointment and add one to the core list.
            Assert.True(New EventImporter().Import(New ImportForm.ImportInfo(False, file)))

            Dim day As List(Of IAppointment) = Named(Table().DayIAC(2033, 5, 10), "Round trip")
            ' Item 0 is the event Export added to the table; item 1 is the copy that was imported
            ' from the file.
            Assert.Equal(2, day.Count)
            Dim imported As IAppointment = day(1)
            Assert.IsType(Of Appointment)(imported)
            Assert.Equal(New Date(2033, 5, 10, 9, 30, 0), imported.AppointmentDate)
            Assert.Equal("note", imported.Note)
            ' In the core, so SaveAppointments writes it to Appointments.xml.
            Assert.Equal(core + 1, Table().CoreAppointments.Count)
            Assert.Contains(imported, Table().CoreAppointments.Cast(Of IAppointment))
            ' The repeat comes along and its occurrences are rebuilt.
            Assert.Equal(2, Named(Table().DayIAC(2033, 5, 24), "Round trip").Count)
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TemporaryImportShowsEventsOutsideTheCoreAndMissingFileAddsNothing()
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Try
            Dim file As String = Export(New Date(2033, 7, 5, 18, 0, 0), "Temporary", dir)
            Dim core As Integer = Table().CoreAppointments.Count
            Dim importer As New EventImporter
            ' ImportInfo with True gives a temporary import: the events show on their days, but
            ' the core count stays the same.
            Assert.True(importer.Import(New ImportForm.ImportInfo(True, file)))

            ' The event itself and its occurrence both come in as ShallowAppointments.
            For Each d As Integer In New Integer() {5, 12}
                Dim day As List(Of IAppointment) = Named(Table().DayIAC(2033, 7, d), "Temporary")
                Assert.Equal(2, day.Count)
                Assert.IsType(Of ShallowAppointment)(day(1))
                Assert.Equal(New Date(2033, 7, d, 18, 0, 0), day(1).AppointmentDate)
            Next
            Assert.Equal(core, Table().CoreAppointments.Count)

            ' A file that does not exist still makes Import return True, but the core count does
            ' not change.
            Assert.True(importer.Import(New ImportForm.ImportInfo(False, IO.Path.Combine(dir, "missing.xml"))))
            Assert.Equal(core, Table().CoreAppointments.Count)
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub CancelClosesTheImportAndExportDialogs()
        ' For each dialog, the Shown handler clicks Cancel, reads the DialogResult that the click
        ' set, and then closes the dialog so that ShowDialog returns.
        For Each dialog As Form In New Form() {New ImportForm, New ExportForm}
            Dim result As DialogResult = DialogResult.None
            AddHandler dialog.Shown, Sub()
                                         CType(dialog.Controls("btnCancel"), Button).PerformClick()
                                         result = dialog.DialogResult
                                         dialog.Close()
                                     End Sub
            dialog.ShowDialog()
            Assert.Equal(DialogResult.Cancel, result)
        Next
    End Sub

End Class
