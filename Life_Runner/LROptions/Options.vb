Imports System.IO
Imports System.Drawing
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports Life_Runner.LRConfig.Config


Namespace LROptions
''' <summary>
''' Holds the display options as module-wide state shared by every caller. Most setters store the
''' value and then raise OptionChanged with a tag naming the option, but only when ApplicationState
''' is not Starting, so values assigned during startup change silently. optchanged has the
''' OptionChanged signature and writes the whole set to Options.dat in the executable directory, and
''' DeserializeOption reads it back.
''' </summary>
Public Module Options
    ''' <summary>
    ''' CurrentMode reports changes through ModeChanged rather than OptionChanged, so a mode change
    ''' alone does not reach optchanged.
    ''' </summary>
    Public Enum Mode
        active
        idle
        silent
    End Enum

    ''' <summary>
    ''' Every raise passes Nothing as sender, and the OptionEnum in the arguments tells listeners
    ''' which option changed.
    ''' </summary>
    Public Event OptionChanged(ByVal sender As Object, ByVal e As OptionChangedEventArgs)
    Public Event ModeChanged(ByVal sender As Object, ByVal e As EventArgs)


    'main drawing options

    Private myHighLightColor As Color = Color.Black
    ''' <summary>
    ''' The value is stored before the event is raised, so a listener reading HighlightColor already
    ''' sees the new color; the other notifying setters follow the same order.
    ''' </summary>
    Public Property HighlightColor() As Color

        Get
            Return myHighLightColor
        End Get

        Set(ByVal Value As Color)
            myHighLightColor = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.HighlightColor))
            End If
        End Set
    End Property

    Private myTextColor As Color = Color.Black
    Public Property TextColor() As Color
        Get
            Return myTextColor
        End Get

        Set(ByVal Value As Color)
            myTextColor = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.TextColor))
            End If
        End Set
    End Property


    Private myHighLightTextColor As Color = Color.Gray
    Public Property HighlightTextColor() As Color
        Get
            Return myHighLightTextColor
        End Get

        Set(ByVal Value As Color)
            myHighLightTextColor = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.HighlightTextColor))
            End If
        End Set
    End Property

    Private myBorderColor As Color = Color.Black
    Public Property BorderColor() As Color
        Get
            Return myBorderColor
        End Get

        Set(ByVal Value As Color)
            myBorderColor = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.BorderColor))
            End If
        End Set
    End Property

    Private myNumberColor As Color = Color.Black
    Public Property NumberColor() As Color
        Get
            Return myNumberColor
        End Get

        Set(ByVal Value As Color)
            myNumberColor = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.NumberColor))
            End If
        End Set
    End Property

    Private myCurrentMode As Mode = Mode.active
    Public Property CurrentMode() As Mode
        Get
            Return myCurrentMode
        End Get

        Set(ByVal Value As Mode)
            myCurrentMode = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseModeChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Computed once, when the module is first used, from the executable directory's full path.
    ''' </summary>
    Private myBackgroundImagePath As String = IO.Path.Combine(Life_Runner.LRConfig.Config.CurrentConfig.ExecDirectory.FullName, "blank.bmp")
    Public Property BackgroundImagePath() As String
        Get
            Return myBackgroundImagePath
        End Get

        Set(ByVal Value As String)
            myBackgroundImagePath = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.BackgroundImagePath))
            End If
        End Set
    End Property

    Private myBackgroundColor As Color = Color.Gray
    Public Property BackgroundColor() As Color
        Get
            Return myBackgroundColor
        End Get

        Set(ByVal Value As Color)
            myBackgroundColor = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.BackgroundColor))
            End If

        End Set
    End Property

    ''' <summary>
    ''' Built with ToString, which returns the path as the DirectoryInfo was created, and that may
    ''' be relative where FullName is not.
    ''' </summary>
    Private myStartupSkin As String = Life_Runner.LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Skins\Default"

    ''' <summary>
    ''' StartupSkin, StartupView and IdleSeconds raise no event, so changing one of them does not
    ''' trigger a save through optchanged.
    ''' </summary>
    Public Property StartupSkin() As String
        Get
            Return myStartupSkin
        End Get

        Set(ByVal Value As String)
            myStartupSkin = Value
        End Set
    End Property

    Private myStartupView As String
    Public Property StartupView() As String
        Get
            Return myStartupView
        End Get

        Set(ByVal Value As String)
            myStartupView = Value
        End Set
    End Property

    Private myidleseconds As Integer = -1
    Public Property IdleSeconds() As Integer
        Get
            Return myidleseconds
        End Get

        Set(ByVal Value As Integer)
            myidleseconds = Value
        End Set
    End Property

    Private myskinform As Boolean = False
    Public Property SkinForm() As Boolean
        Get
            Return myskinform
        End Get

        Set(ByVal Value As Boolean)
            myskinform = Value
            If Life_Runner.LRConfig.Config.ApplicationState <> AppState.Starting Then
                RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.Skinform))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Created once with the module; MainSkin always hands out this same instance and offers no way
    ''' to replace it.
    ''' </summary>
    Private myskin As New Skinning.Skin()
    Public ReadOnly Property MainSkin() As Skinning.Skin
        Get
            Return myskin
        End Get
    End Property

    ''' <summary>
    ''' Unlike the setters, this raises OptionChanged whatever the application state, tagged
    ''' NewOptionClass.
    ''' </summary>
    Public Sub RaiseOptionchangedevent()
        RaiseEvent OptionChanged(Nothing, New OptionChangedEventArgs(OptionEnum.NewOptionClass))
    End Sub

    ''' <summary>
    ''' Carries empty EventArgs, so listeners read CurrentMode for the new mode.
    ''' </summary>
    Friend Sub RaiseModeChanged()
        RaiseEvent ModeChanged(Nothing, New EventArgs())
    End Sub

    Public Sub optchanged(ByVal sender As Object, ByVal e As OptionChangedEventArgs)

        ' Saves only after startup and only when no write is in progress; olocked turns away a
        ' call arriving during SerializeCurrentOption instead of writing twice.
        If Not ApplicationState = AppState.Starting And olocked = False Then
            SerializeCurrentOption()
        End If

    End Sub

    Private olocked As Boolean = False
    ''' <summary>
    ''' FileMode.Create truncates any existing Options.dat before writing. There is no Try block, so
    ''' an exception from opening or serializing propagates, leaving the stream open and olocked
    ''' True, after which optchanged skips every save.
    ''' </summary>
    Public Sub SerializeCurrentOption()
        olocked = True
        Diagnostics.Trace.WriteLine("Writing options.dat to " & CurrentConfig.ExecDirectory.FullName & "\Options.dat")
        Dim OptionStream As New FileStream(CurrentConfig.ExecDirectory.FullName & "\Options.dat", FileMode.Create, FileAccess.Write)
        Dim optionvalues As New OptionStruct
        Dim f As New BinaryFormatter
        optionvalues.SetStruct()
        f.Serialize(OptionStream, optionvalues)
        OptionStream.Close()
        olocked = False
    End Sub

    ''' <summary>
    ''' Any failure, such as a missing file, an unreadable format or an error in GetStruct, is
    ''' traced and swallowed, so the options keep their current values, which at startup are the
    ''' field defaults above.
    ''' </summary>
    Public Sub DeserializeOption()
        Dim OptionStream As FileStream = Nothing
        Try
            Diagnostics.Trace.WriteLine("Checking for options.dat at " & CurrentConfig.ExecDirectory.FullName & "\Options.dat")
            ' FileMode.Open throws when the file does not exist, which sends a first run straight
            ' to the Catch.
            OptionStream = New FileStream(CurrentConfig.ExecDirectory.FullName & "\Options.dat", IO.FileMode.Open)
            Dim optionvalues As New OptionStruct
            Dim f As New BinaryFormatter
            ' Deserialize returns Object, and the implicit conversion to OptionStruct throws if
            ' the file holds another type, which the Catch below handles.
            optionvalues = f.Deserialize(OptionStream)
            OptionStream.Close()
            ' GetStruct runs only after deserialization succeeded and the stream is closed, so a
            ' failed read never reaches it.
            optionvalues.GetStruct()

        Catch ex As Exception
            If OptionStream IsNot Nothing Then OptionStream.Close()
            Diagnostics.Trace.WriteLine(ex.ToString)
            Diagnostics.Trace.WriteLine("Options.dat not found or invalid, creating dedault options")
        End Try
    End Sub

End Module
End Namespace
