' Event data for reminders that come due: it carries the due appointments as an
' IAppointmentCollection and a Cancel flag that stays false until a handler sets it.
Namespace Plugin
Public Class RemindEventArgs
    Inherits EventArgs
    Private mycancel As Boolean = False

    Public Property Cancel() As Boolean
        Get
            Return mycancel
        End Get
        Set(ByVal Value As Boolean)
            mycancel = Value
        End Set
    End Property

    Private myReminds As Life_Runner.Appointment_Classes.IAppointmentCollection

    Public ReadOnly Property Reminds() As Life_Runner.Appointment_Classes.IAppointmentCollection
        Get
            Return myReminds
        End Get
    End Property

    Public Sub New(ByVal Rems As Life_Runner.Appointment_Classes.IAppointmentCollection)
        myReminds = Rems
    End Sub

End Class

End Namespace
