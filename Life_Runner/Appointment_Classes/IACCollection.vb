' Typed list of IAppointmentCollection objects built on CollectionBase; Add returns the index the
' item landed at, and Item casts each stored entry back on read.
Namespace Appointment_Classes
Friend Class IACCollection
    Inherits CollectionBase

#Region " Collection Stuff "

    Default Public ReadOnly Property Item(ByVal index As Integer) As IAppointmentCollection
        Get
            Return CType(List.Item(index), IAppointmentCollection)
        End Get
    End Property

    Public Function Add(ByVal i As IAppointmentCollection) As Integer
        Return List.Add(i)
    End Function

    Public Sub remove(ByVal i As IAppointmentCollection)
        List.Remove(i)
    End Sub

#End Region
End Class
End Namespace
