' Typed list of IDisposable objects built on CollectionBase; Add returns the new item's index, and
' remove takes out only the first matching entry.
Namespace Appointment_Classes
Friend Class IdisposableCollection
    Inherits CollectionBase

#Region " Collection Stuff "

    Default Public ReadOnly Property Item(ByVal index As Integer) As IDisposable
        Get
            Return CType(List.Item(index), IDisposable)
        End Get
    End Property

    Public Function Add(ByVal i As IDisposable) As Integer
        Return List.Add(i)
    End Function

    Public Sub remove(ByVal i As IDisposable)
        List.Remove(i)
    End Sub

#End Region
End Class
End Namespace
