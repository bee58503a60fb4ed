Namespace Appointment_Classes
''' <summary>
''' Represents a reminder that is attached to an <see cref="Appointment"/>object.
''' </summary>
<Serializable()> Public Class Reminder
    ''' <summary>
    ''' Stays Date.MinValue when the parameterless constructor is used.
    ''' </summary>
    Private _RemindDate As Date
    Private _Reminded As Boolean = False

    ''' <summary>
    ''' Created with the reminder and read-only, so callers can add scripts but cannot replace the
    ''' list. XmlSerializer fills such get-only collections through Add.
    ''' </summary>
    Private _scripts As New Life_Runner.Plugin.ScriptCommandCollection

    Public ReadOnly Property Scripts() As Life_Runner.Plugin.ScriptCommandCollection
        Get
            Return Me._scripts
        End Get
    End Property

    ''' <summary>
    ''' Sets or Returns if the reminder has been triggered.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Property Reminded() As Boolean
        Get
            Return _Reminded
        End Get
        Set(ByVal Value As Boolean)
            _Reminded = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets or returns the date that the reminder is to fire.
    ''' </summary>
    ''' <returns>Date</returns>
    Public Property RemindDate() As Date
        Get
            Return _RemindDate
        End Get
        Set(ByVal Value As Date)
            _RemindDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves RemindDate at Date.MinValue with no scripts.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ReminderDate As Date)
        _RemindDate = ReminderDate
    End Sub

End Class
End Namespace
