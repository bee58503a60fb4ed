''' <summary>
''' Carry the calendar element an event concerns plus a state value, one class for sub-items and a
''' matching one for items. Each takes both values in its constructor and exposes them only through
''' read-only properties, so handlers cannot change what the raiser passed.
''' </summary>
Public Class CalenderSubItemEventArgs
    Inherits System.EventArgs

    Private mytarget As CalenderSubItem
    Private mystate As CalenderSubItemState

    Public Sub New(ByVal Target As CalenderSubItem, ByVal State As CalenderSubItemState)
        mytarget = Target
        mystate = State
    End Sub

    Public ReadOnly Property Target() As CalenderSubItem
        Get
            Return mytarget
        End Get
    End Property

    Public ReadOnly Property State() As CalenderSubItemState
        Get
            Return mystate
        End Get
    End Property
End Class

''' <summary>
''' Same shape as the sub-item version, but typed to whole items and their state enumeration.
''' </summary>
Public Class CalenderItemEventArgs
    Inherits System.EventArgs

    Private mytarget As CalenderItem
    Private mystate As CalenderItemState

    Public Sub New(ByVal Target As CalenderItem, ByVal State As CalenderItemState)
        mytarget = Target
        mystate = State
    End Sub

    Public ReadOnly Property Target() As CalenderItem
        Get
            Return mytarget
        End Get
    End Property

    Public ReadOnly Property State() As CalenderItemState
        Get
            Return mystate
        End Get
    End Property
End Class
