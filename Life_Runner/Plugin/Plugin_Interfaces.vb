' Declares the contracts between the host and its plugins. Every plugin is disposable and must
' implement SetOptions and Initialize, which takes a CCParams value; scripts, views and extensions
' each build on that base, and PluginStyle names those three kinds plus Any. A script yields
' ScriptCommand objects, including one for a given appointment through GetCommand, and offers a
' setup control, while a view supplies the control it is shown in. The host form and the
' appointment store reach plugins through ILRControlForm and IAppointmentHashTable, and
' GetScriptFunction is the delegate shape for a method returning an array of scripts.
Namespace Plugin

Public Interface IScript
    Inherits IPlugin
    Sub Execute()
    ReadOnly Property PendingCommands() As ScriptCommandCollection
    Function GetCommand(ByVal I As Life_Runner.Appointment_Classes.IAppointment) As ScriptCommand
    ReadOnly Property SetupControl() As ScriptOptionControl
    ReadOnly Property Name() As String
End Interface

Public Interface IView
    Inherits IPlugin
    ReadOnly Property ViewControl() As System.Windows.Forms.Control
    Sub PaintBackground()
End Interface

Public Interface IExtension
    Inherits IPlugin
End Interface

Public Interface IPlugin
    Inherits IDisposable
    Sub SetOptions()
    Sub Initialize(ByVal params As CCParams)
End Interface

''' <summary>
''' Each member is given an explicit number, so its value stays fixed even if members are reordered.
''' </summary>
Public Enum PluginStyle
    [Script] = 0
    Extension = 1
    View = 2
    Any = 3
End Enum

End Namespace

Namespace LifeRunnerAPI

    Public Delegate Function GetScriptFunction() As Life_Runner.Plugin.IScript()

End Namespace

Namespace Plugin

Public Interface ILRControlForm
    Event Reminding(ByVal sender As Object, ByVal e As Life_Runner.Plugin.RemindEventArgs)
    Event SecondTimerTick(ByVal sender As Object, ByVal e As System.EventArgs)
    Property Size() As System.Drawing.Size
    Property ClientSize() As System.Drawing.Size
    Property FormWindowState() As System.Windows.Forms.FormWindowState
    ReadOnly Property FileMenu() As Skinning.SkinnedMenuItem
    ReadOnly Property OptionsMenu() As Skinning.SkinnedMenuItem
    ReadOnly Property EventsMenu() As Skinning.SkinnedMenuItem

End Interface

Public Interface IAppointmentHashTable

    Event NewAppointmentAdded(ByVal Sender As Object, ByVal e As Life_Runner.Appointment_Classes.IAppointmentEventArgs)

    Function GetAllAppointments() As Life_Runner.Appointment_Classes.IAppointmentCollection

    ReadOnly Property CoreAppointments() As Life_Runner.Appointment_Classes.AppointmentCollection
    ''' <summary>
    ''' Two Add overloads, so an implementer has to accept both full appointments and
    ''' ShallowAppointment copies.
    ''' </summary>
    Sub Add(ByVal newappt As Life_Runner.Appointment_Classes.ShallowAppointment)
    Sub Add(ByVal newappt As Life_Runner.Appointment_Classes.Appointment)
    ''' <summary>
    ''' DayIAC is indexed either by year, month and day or by a single Date, and an implementer must
    ''' supply both forms.
    ''' </summary>
    ReadOnly Property DayIAC(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As Life_Runner.Appointment_Classes.IAppointmentCollection
    ReadOnly Property DayIAC(ByVal d As Date) As Life_Runner.Appointment_Classes.IAppointmentCollection
    Function GetNextAppointment(ByVal checkdate As Date) As Life_Runner.Appointment_Classes.IAppointment
    ReadOnly Property Locked() As Boolean

    ReadOnly Property DateTypes() As Life_Runner.Appointment_Classes.DateTypeCollection

End Interface

End Namespace
