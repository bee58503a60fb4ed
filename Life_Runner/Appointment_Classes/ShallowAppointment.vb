Namespace Appointment_Classes

<Serializable()> Partial Public Class ShallowAppointment
    ''' <summary>
    ''' Serializable covers private fields too, so binary serialization writes this Appointment with
    ''' each instance.
    ''' </summary>
    Private MySource As Appointment
End Class

End Namespace
