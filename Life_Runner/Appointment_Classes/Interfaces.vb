Namespace Appointment_Classes

''' <summary>
''' Add returns an Integer and Item is the default property, so an implementer can be read as c(i);
''' the shown code does not fix what the index or result means.
''' </summary>
Public Interface IAC


Function Add(ByVal I As IAppointment) As Integer

Sub Remove(ByVal I As IAppointment)
Default Property Item(ByVal index As Integer) As IAppointment

End Interface

''' <summary>
''' Every appointment must be disposable, and IType reports its concrete type.
''' </summary>
Public Interface IAppointment
    Inherits IDisposable
    ''' <summary>
    ''' Bind is overloaded on IDisposable and IAppointmentCollection, and both forms report the
    ''' outcome as a Boolean.
    ''' </summary>
    Function Bind(ByVal binding As IDisposable) As Boolean
    Function Bind(ByVal collection As IAppointmentCollection) As Boolean
    Function IType() As Type
    Property AppointmentDate() As Date
    Property Description() As String
    Property Note() As String
    Property AllDay() As Boolean
    Property AppointmentType() As DateType
    Property HasDuration() As Boolean
    Property EndTime() As Date
    ''' <summary>
    ''' Reminders, Repeats and Contacts are read-only, so callers cannot assign a new collection and
    ''' can only use the one returned.
    ''' </summary>
    ReadOnly Property Reminders() As ReminderCollection
    ReadOnly Property Repeats() As RepeatCollection
    ReadOnly Property Contacts() As ContactCollection
    ReadOnly Property IsDisposed() As Boolean
    Property Owner() As Plugin.IAppointmentHashTable
End Interface

''' <summary>
''' Serialized values are these integers, so renumbering would change how stored data reads back.
''' </summary>
<Serializable()> _
Public Enum RepeatType
    ''' <summary>
    ''' None is 0, the value a new Appointment starts with.
    ''' </summary>
    None = 0
    Days = 1
    Weeks = 2
    Months = 3
    Years = 4
End Enum

End Namespace

Namespace LRConfig

''' <summary>
''' An unassigned Verification variable holds 0, which is Valid.
''' </summary>
Public Enum Verification
    Valid = 0
    Invalid = 1
    Unregistered = 2
End Enum

End Namespace

Namespace LROptions
    Public Enum OptionEnum
        HighlightColor = 0
        TextColor = 1
        BorderColor = 2
        NumberColor = 3
        BackgroundImagePath = 4
        BackgroundColor = 5
        HighlightTextColor = 6
        NewOptionClass = 7
        Skinform = 8
    End Enum
End Namespace
