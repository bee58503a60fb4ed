''' <summary>
''' Holds calendar sub-items in a list and registers itself with each added item through Bind.
''' </summary>
Public Class CalenderSubItemCollection
    Inherits CollectionBase

    Public Sub Add(ByRef c As CalenderSubItem)
        MyBase.List.Add(c)
        ' Adding an item that is already bound here unbinds it instead.
        c.Bind(Me)
    End Sub
    Public Sub Remove(ByRef value As CalenderSubItem)
        MyBase.List.Remove(value)
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CalenderSubItem
        Get
            Return CType(MyBase.List.Item(index), CalenderSubItem)
        End Get
    End Property
    Public Function GetTotalHeight() As Integer
        If Me.List.Count = 0 Then
            Return 0
        End If
        ' Assumes every item has the first item's height, as SetHeight makes them; for example,
        ' three items of height 20 give 60.
        Return Me.List.Count * CType(Me.List(0), CalenderSubItem).Height
    End Function
    Public Sub SetHeight(ByVal newheight As Integer)
        Dim sub1 As CalenderSubItem
        For Each sub1 In Me.List

            sub1.Height = newheight
        Next
    End Sub
End Class
