''' <summary>
''' Typed list of SkinnedMenuItem objects built on CollectionBase: Add returns the new index, Insert
''' shifts later entries up, and the indexer casts each stored entry back to SkinnedMenuItem.
''' </summary>
Public Class SkinnedMenuItemCollection
    Inherits System.Collections.CollectionBase

    Public Function Add(ByVal but As SkinnedMenuItem) As Integer
        Return MyBase.List.Add(but)
    End Function

    Public Sub Remove(ByVal but As SkinnedMenuItem)

        MyBase.List.Remove(but)
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As SkinnedMenuItem

        Get

            Return CType(MyBase.List(Index), SkinnedMenuItem)

        End Get

    End Property


    Public Sub Insert(ByVal index As Integer, ByVal s As SkinnedMenuItem)
        MyBase.List.Insert(index, s)
    End Sub

End Class
