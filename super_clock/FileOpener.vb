' Opens files with their default program when the host runs this script. GetCommand reads the path
' typed into the Setup control most recently handed out by SetupControl, and queues it as the
' command's argument. Execute later launches each queued path and then empties the queue.
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
<Life_Runner.Plugin.LRPluginAttribute("File Opener", "Will open any file", "Valvador Design")> _
Public Class FileOpener
    Implements Life_Runner.Plugin.IScript

    Private mycommands As New Life_Runner.Plugin.ScriptCommandCollection
    Private mycontrol As New Setup
    Public Sub Dispose() Implements Life_Runner.Plugin.IScript.Dispose
    End Sub

    Public Sub Execute() Implements Life_Runner.Plugin.IScript.Execute

        For Each mycommand As Life_Runner.Plugin.ScriptCommand In mycommands
            ' On Unix the path is passed in quotes to xdg-open, so paths with spaces stay one
            ' argument. Elsewhere Process.Start opens the path itself with the program associated
            ' with it.
            If Environment.OSVersion.Platform = PlatformID.Unix Then System.Diagnostics.Process.Start("xdg-open", """" & mycommand.Arguements & """") Else System.Diagnostics.Process.Start(mycommand.Arguements)
        Next
        mycommands.Clear()
    End Sub

    Public Function GetCommand(ByVal I As Appointment_Classes.IAppointment) As Life_Runner.Plugin.ScriptCommand Implements Life_Runner.Plugin.IScript.GetCommand
        ' An empty path shows a message and returns Nothing, so no command is created.
        If mycontrol.txtfile.Text = "" Then
            MsgBox("You must select a file to open")
            Return Nothing
        End If
        ' The command is named with the same text that Name returns, and its argument is the raw
        ' path that Execute later opens.
        Dim newcommand As New Life_Runner.Plugin.ScriptCommand("File Opener", mycontrol.txtfile.Text)
        newcommand.UserDescription = "Opening file " & mycontrol.txtfile.Text & " with default program"

        Return newcommand


    End Function

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IScript.Initialize
    End Sub
    Public Sub SetOptions() Implements Life_Runner.Plugin.IScript.SetOptions
        MsgBox("There are no options to set for this plugin")
    End Sub

    Public ReadOnly Property PendingCommands() As Life_Runner.Plugin.ScriptCommandCollection Implements Life_Runner.Plugin.IScript.PendingCommands
        Get
            Return mycommands
        End Get
    End Property

    Public ReadOnly Property SetupControl() As Life_Runner.Plugin.ScriptOptionControl Implements Life_Runner.Plugin.IScript.SetupControl
        Get
            ' Builds a new Setup on each read and keeps it as mycontrol, which GetCommand reads.
            mycontrol = New Setup
            Return mycontrol
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements Life_Runner.Plugin.IScript.Name
        Get
            Return "File Opener"
        End Get
    End Property
End Class
