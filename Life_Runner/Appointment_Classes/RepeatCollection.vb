' Serializable typed list of Repeat objects built on CollectionBase, so it can be saved along with
' whatever holds it; Item casts each stored entry back to Repeat.
Namespace Appointment_Classes
''' <summary>
''' Used to store <see cref="Repeat"/>s.
''' </summary>
<Serializable()> Public Class RepeatCollection
    Inherits CollectionBase

#Region " Collection Stuff "
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As Repeat
        Get
            Return DirectCast(List.Item(index), Repeat)
        End Get
    End Property

    Public Overloads Function Add(ByVal repeat As Repeat) As Integer
        Return List.Add(repeat)
    End Function

    Public Overloads Sub Remove(ByVal repeat As Repeat)
        List.Remove(repeat)
    End Sub

#End Region
End Class
End Namespace
