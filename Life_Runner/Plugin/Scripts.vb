Imports Life_Runner.Appointment_Classes

Namespace Plugin
''' <summary>
''' A named script with its argument string, optionally tied to its owning appointment. XmlIgnore
''' keeps Owner out of XML, but binary serialization still writes the owner field, so the owner must
''' be serializable as well.
''' </summary>
<Serializable()> Public Class ScriptCommand
    Private myappt As Life_Runner.Appointment_Classes.IAppointment
    Private myname, myvalue, mydesc As String
    ''' <summary>
    ''' Both flags start True for every constructor.
    ''' </summary>
    Private idle As Boolean = True
    Private silent As Boolean = True

    ''' <summary>
    ''' Determines whether or not the an instance of this script will be created
    ''' if the user is idle or not. If the user is idle, then the next available main form
    ''' will open this script.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Property RunInIdleMode() As Boolean
        Get
            Return Me.idle
        End Get
        Set(ByVal Value As Boolean)
            Me.idle = Value
        End Set
    End Property

    ''' <summary>
    ''' Determines whether or not the script will 
    ''' be executed or not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Property RunInSilentMode() As Boolean
        Get
            Return Me.silent
        End Get
        Set(ByVal Value As Boolean)
            Me.silent = Value
        End Set
    End Property

    Public Sub New(ByVal ScriptName As String, ByVal ScriptArguements As String)

        myname = ScriptName
        myvalue = ScriptArguements

    End Sub

    ''' <summary>
    ''' Sets name and arguments through the two-argument constructor first, then attaches the owner.
    ''' </summary>
    Public Sub New(ByVal ownerappt As Life_Runner.Appointment_Classes.IAppointment, ByVal ScriptName As String, ByVal ScriptArguements As String)
        Me.new(ScriptName, ScriptArguements)
        Me.myappt = ownerappt

    End Sub

    Public Property UserDescription() As String
        Get
            Return mydesc
        End Get
        Set(ByVal Value As String)
            mydesc = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return myname
        End Get
        Set(ByVal Value As String)
            myname = Value
        End Set
    End Property

    Public Property Arguements() As String
        Get
            Return myvalue
        End Get
        Set(ByVal Value As String)
            myvalue = Value
        End Set
    End Property

    ''' <summary>
    ''' Owning Life-Runner Appointment
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property Owner() As Life_Runner.Appointment_Classes.IAppointment
        Get
            Return Me.myappt
        End Get
        Set(ByVal Value As Life_Runner.Appointment_Classes.IAppointment)
            Me.myappt = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer can only create the type through a public parameterless constructor. Name,
    ''' arguments and owner stay Nothing.
    ''' </summary>
    Public Sub New()

    End Sub
End Class

''' <summary>
''' Typed list of ScriptCommand. Remove throws ArgumentException when the command is absent.
''' </summary>
<Serializable()> Public Class ScriptCommandCollection
    Inherits CollectionBase

    Public Function Add(ByVal s As ScriptCommand) As Integer
        Return MyBase.list.Add(s)
    End Function

    Public Sub Remove(ByVal s As ScriptCommand)
        MyBase.list.Remove(s)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As ScriptCommand
        Get
            Return DirectCast(MyBase.list(index), ScriptCommand)
        End Get
    End Property

    Public Sub New()

    End Sub

End Class

End Namespace
