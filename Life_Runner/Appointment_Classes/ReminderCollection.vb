Namespace Appointment_Classes
''' <summary>
''' Used to store <see cref="Reminder"/>s.
''' </summary>
<Serializable()> Public Class ReminderCollection
    Inherits CollectionBase

#Region " Collection Stuff "
    ''' <summary>
    ''' Returns a <see cref="Reminder"/> object from the collection.
    ''' </summary>
    ''' <param name="index">Index of <see cref="Reminder"/> object</param>
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As Reminder
        Get
            ' DirectCast throws InvalidCastException for an item that is not a Reminder.
            Return DirectCast(List.Item(index), Reminder)
        End Get
    End Property

    ''' <summary>
    ''' Adds a <see cref="Reminder"/> object to the <see cref="ReminderCollection"/> 
    ''' </summary>
    ''' <param name="R"><see cref="Reminder"/> object to add</param>
    Public Overloads Function Add(ByVal R As Reminder) As Integer
        ' Returns the index of the new item. The same reminder can be added more than once.
        Return List.Add(R)
    End Function

    ''' <summary>
    ''' Removes a <see cref="Reminder"/> object from the collection.
    ''' </summary>
    ''' <param name="R"><see cref="Reminder"/> object to remove</param>
    Public Overloads Sub Remove(ByVal R As Reminder)
        ' CollectionBase throws ArgumentException when R is not in the collection; only the first
        ' match is removed.
        List.Remove(R)
    End Sub

#End Region
End Class
End Namespace
