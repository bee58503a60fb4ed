Imports Life_Runner
Imports Life_Runner.Appointment_Classes

' The appointment table and contacts the program shares (set once per process) and a plain event for the views' tests.
Friend Module TestData

    Friend Function Table() As Plugin.IAppointmentHashTable
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        If AppointmentLinker.Contacts Is Nothing Then AppointmentLinker.SetContacts(New ContactCollection)
        Return AppointmentLinker.Appointments
    End Function

    Friend Function Appt(ByVal d As Date, ByVal text As String) As Appointment
        Dim a As New Appointment(d, text, "")
        a.AppointmentType = New DateType("Test")
        Return a
    End Function

End Module
