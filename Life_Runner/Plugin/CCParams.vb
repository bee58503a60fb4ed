' Bundle of values handed to a plugin: the ILRControlForm passed to the constructor and an
' appointment table, both exposed read-only.
Namespace Plugin
Public Class CCParams
    Private myBaseForm As ILRControlForm

    Public ReadOnly Property BaseForm() As ILRControlForm
        Get
            Return Me.myBaseForm
        End Get
    End Property

    Private myaht As IAppointmentHashTable

    Public ReadOnly Property Appointments() As IAppointmentHashTable
        Get
            Return Me.myaht
        End Get
    End Property

    Public Sub New(ByVal parent As ILRControlForm)
        myBaseForm = parent
    End Sub

End Class
End Namespace
