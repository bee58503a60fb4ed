' Keeps the appointment table and contact collection shared across the program behind read-only
' properties. Each is filled through its setter function, which returns True when it takes the
' value and False when it refuses.
Imports Life_Runner.Appointment_Classes
Public Module AppointmentLinker
    'stores appointments
    Friend myappts As AppointmentHashTable
    Friend mycontacts As ContactCollection
    Private _locked As Boolean = False
    Public ReadOnly Property Appointments() As Plugin.IAppointmentHashTable
        'the database is only gotten here, it cant be set!
        Get
            Return myappts
        End Get
    End Property
    Public Function setappointments(ByVal newappts As Plugin.IAppointmentHashTable) As Boolean
        If Not _locked Then
            ' Needs the concrete AppointmentHashTable, and the lock is set even when Nothing is
            ' passed, so only the first call takes effect.
            myappts = CType(newappts, AppointmentHashTable)
            _locked = True
            Return True
        End If
        Return False
    End Function
    Public Function SetContacts(ByVal newcontacts As ContactCollection) As Boolean
        If mycontacts Is Nothing Then
            mycontacts = newcontacts
            Return True
        End If
        Return False
    End Function
    Public ReadOnly Property Contacts() As ContactCollection
        Get
            Return mycontacts
        End Get
    End Property
End Module
