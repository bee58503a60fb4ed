' Main window of a date-reminder program. It hosts one view plugin at a time inside a skinned
' frame, and it owns the tray icon and the popup. Reminders are driven from a timer tick. On Load,
' plugins in the Plugins folder are found by reflection and sorted into view, script and extension
' lists, skipping those named in a binary no-load file, and then the startup view is shown. Each
' tick tracks mouse idleness, checks reminders once per new minute, blinks the tray icon, and on
' the first tick reports reminders missed since the last shutdown. Due appointments collect in
' RemindCollection until the details dialog shows and clears them, and Exit_Program writes the
' no-load list, view and skin settings back before the application exits.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Timers
Imports System.Xml
Imports System.Xml.Serialization
Imports Life_Runner.Appointment_Classes
Imports System.Runtime.Serialization.Formatters.Binary
Imports Life_Runner.LROptions
Imports Life_Runner.Plugin
Imports Life_Runner.LifeRunnerAPI
Imports CustomUIControls
Imports System.Drawing
Imports Life_Runner.LRConfig
Imports Skinning
Imports Life_Runner

''' <summary>
''' The form implements the plugin host interface, so plugins reach its menus, size, window state,
''' the per-tick event and the Reminding event through that contract.
''' </summary>
Public Class FrmMain
    Implements Plugin.ILRControlForm

#Region " Property Implementations for ILRControlForm "

    ''' <summary>
    ''' Win32 sound call used by ShowPopup; the flags passed decide whether the call blocks until
    ''' playback ends.
    ''' </summary>
    Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySoundA" (ByVal lpszName As String, ByVal hModule As Int32, ByVal dwFlags As Int32) As Int32
    Private Const SND_FILENAME As Int32 = &H20000
    Private Const SND_ASYNC As Short = &H1
    Private Const SND_SYNC As Short = &H0
    Private Const path As String = "specify the path here"


    ''' <summary>
    ''' Private backing event for the interface's SecondTimerTick; it is raised at the end of every
    ''' tick, after this form has done its own work for that tick.
    ''' </summary>
    Private Event SecondTimerTickEvent(ByVal sender As Object, ByVal e As EventArgs) Implements Plugin.ILRControlForm.SecondTimerTick
    ''' <summary>
    ''' Raised for each minute that has new reminders, unless the mode is Silent. Handlers may set
    ''' Cancel on the arguments to stop the popup, but the tray icon still starts blinking.
    ''' </summary>
    Public Event Reminding(ByVal sender As Object, ByVal e As Plugin.RemindEventArgs) Implements Plugin.ILRControlForm.Reminding


    ''' <summary>
    ''' The reported client area excludes the DockPadding. Example: with padding 5 on every side, a
    ''' base client of 400 x 300 reports 390 x 290, and setting 390 x 290 grows the base back to 400
    ''' x 300.
    ''' </summary>
    Public Shadows Property ClientSize() As Size Implements Plugin.ILRControlForm.ClientSize
        Get
            Return New Size(MyBase.ClientSize.Width - DockPadding.Left - DockPadding.Right, MyBase.ClientSize.Height - DockPadding.Top - DockPadding.Bottom)
        End Get
        Set(ByVal Value As Size)
            MyBase.ClientSize = New Size(Value.Width + DockPadding.Left + DockPadding.Right, Value.Height + DockPadding.Bottom + DockPadding.Top)
        End Set
    End Property

    Public ReadOnly Property FileMenu() As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.FileMenu
        Get
            Return mnuFile
        End Get
    End Property
    Public ReadOnly Property OptionsMenu() As Skinning.SkinnedMenuItem Implements Plugin.ILRControlForm.OptionsMenu
        Get
            Return mnuOptions
        End Get
    End Property
    Public Property FormWindowState() As FormWindowState Implements Plugin.ILRControlForm.FormWindowState
        Get
            Return Me.WindowState
        End Get
        Set(ByVal Value As FormWindowState)
            Me.WindowState = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed so the interface can reach the form's outer size; reads and writes pass straight to
    ''' the base Form.
    ''' </summary>
    Public Shadows Property Size() As System.Drawing.Size Implements Plugin.ILRControlForm.Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            MyBase.Size = Value
        End Set
    End Property

    Public ReadOnly Property EventsMenu() As SkinnedMenuItem Implements Plugin.ILRControlForm.EventsMenu
        Get
            Return mnuEvents
        End Get
    End Property


#End Region

    Private WithEvents tmrReminder As System.Timers.Timer

    Private MyAppointmentCollection As IAppointmentCollection
    ''' <summary>
    ''' Appointments that came due but have not yet been shown to the user. remind and
    ''' checkmissedtime fill it, and only ShowDetails empties it after its dialog closes, so it can
    ''' hold entries from several minutes.
    ''' </summary>
    Private RemindCollection As IAppointmentCollection

    'this is all for the new skinning stuff 

    Private redraw As Boolean = False
    Private prevsize As Size = Me.Size
    Private HideWhenClosed As Boolean = False
    Private idleseconds As Integer = Options.IdleSeconds
    ''' <summary>
    ''' Counts ticks in a row with the mouse unmoved while in active mode; reaching
    ''' Options.IdleSeconds switches to Idle mode.
    ''' </summary>
    Private countedseconds As Integer
    ''' <summary>
    ''' Outer size saved when entering full screen and restored on leaving it.
    ''' </summary>
    Private zoomsize As System.Drawing.Size
    ''' <summary>
    ''' Mouse position recorded at the last tick on which it moved; an unchanged position counts as
    ''' an idle tick.
    ''' </summary>
    Private prevpos As System.Drawing.Point
    ''' <summary>
    ''' Appointments that came due while idle. Only their count is used, for the welcome-back popup,
    ''' and the list is cleared after that popup.
    ''' </summary>
    Private IdleAppts As IAppointmentCollection

    'The following plugin variables are for the new interface model

    Private currentview As IPluginInterface

    ''' <summary>
    ''' Scripts, Extensions and Views are filled by CreatePluginInterface according to plugin style.
    ''' AllPlugins holds every registered plugin of any style, and Exit_Program scans it for
    ''' unloaded ones.
    ''' </summary>
    Friend Scripts As IPluginInterfaceCollection
    Friend Extensions As IPluginInterfaceCollection
    Friend Views As IPluginInterfaceCollection
    Friend AllPlugins As New IPluginInterfaceCollection


    ''' <summary>
    ''' While True, each tick swaps the tray icon between the two BlinkList images; ShowDetails sets
    ''' it back to False.
    ''' </summary>
    Private _blinking As Boolean = False
    Private BlinkList() As Icon
    ''' <summary>
    ''' Skin read from the Default folder under the program directory at construction; the saved
    ''' startup skin replaces it on the first running tick.
    ''' </summary>
    Friend myskin As New LRSkin(New IO.DirectoryInfo(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Skins\Default"), Me)


    'Variables for the form
    Private moving As Boolean = False
    Private distance As Size
    Private mousepos As Skinning.SkinnedForm.mouselocation = SkinnedForm.mouselocation.none
    Private resizing As Boolean = False
    Private WithEvents TimerResize As New System.Timers.Timer(50)

    Private Rsize As Size
    Private mnuFile As SkinnedMenuItem
    Private mnuFileExit As SkinnedMenuItem
    Friend mnuView As SkinnedMenuItem
    Friend mnuEvents As SkinnedMenuItem
    Friend mnuEventsAddEvent As SkinnedMenuItem
    Friend mnuOptions As SkinnedMenuItem
    Friend mnuOptionsPrefs As SkinnedMenuItem
    Friend mnuOptionsPlugins As SkinnedMenuItem
    Friend mnuOptionsSkins As SkinnedMenuItem
    Friend mnuHelp As SkinnedMenuItem
    Friend mnuHelpAbout As SkinnedMenuItem
    Friend mnuHelpHelp As SkinnedMenuItem
    Friend mnuOptionsRegister As New SkinnedMenuItem("Register Life Runner")

    Friend ctxmnuTray As SkinnedContextMenu
    Friend mnuTrayExit As SkinnedMenuItem
    Friend mnuTrayShow As SkinnedMenuItem
    Friend mnuTrayAddNew As SkinnedMenuItem


    ''' <summary>
    ''' Index into BlinkList of the icon shown now while blinking; it is always 0 or 1.
    ''' </summary>
    Private _blinkindex As Integer = 0
    ' The minute remind last checked; the minute the window is made in is not checked.
    Private remindedminute As Integer = Date.Now.Minute
    ''' <summary>
    ''' Taskbar popup, configured by initpopup; clicking its content opens the details dialog.
    ''' </summary>
    Private WithEvents Popup As New CustomUIControls.TaskbarNotifier

    Private TaskThread As Thread
    Private PopupTitle As String
    Private PopupText As String


    ''' <summary>
    ''' Builds the skinned frame, the menus and the tray menu, and wires their handlers. Plugins are
    ''' not loaded here but in FrmMain_Load, so the View menu is still empty when the constructor
    ''' finishes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Ending the user session runs the same save-and-exit path as the Exit menu.
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf winshutdown

        'Call the skinning function to start the skinning process
        Me.myskin.Add(Me.SkinBase)
        Options.MainSkin.Add(myskin)
        MyAppointmentCollection = New IAppointmentCollection
        IdleAppts = New IAppointmentCollection
        Me.Scripts = New IPluginInterfaceCollection
        Me.Views = New IPluginInterfaceCollection
        Me.Extensions = New IPluginInterfaceCollection

        Me.RemindCollection = New IAppointmentCollection

        Dim version As System.Version = New System.Version(Application.ProductVersion)
        Me.Text = "Life Runner " & "v" & version.Major.ToString & "." & version.Minor.ToString

        ' Hands other code a delegate to GetScripts, so plugins can reach the script objects
        ' without a reference to this form.
        LRAPI.GetScript = AddressOf GetScripts

        myskin.TitleBar.Width = MyBase.ClientSize.Width
        myskin.TitleBar.Location = New Point(0, 0)
        myskin.TitleBar.Text = Me.Text
        myskin.TitleBar.Icon = Me.Icon
        ' The close button only hides the window; the program keeps running in the tray until Exit
        ' is chosen.
        AddHandler myskin.TitleBar.CloseButton.Click, AddressOf Me.CloseButtonClick
        AddHandler myskin.TitleBar.MaximizeButton.Click, AddressOf Me.ToggleMaximize
        AddHandler myskin.TitleBar.DoubleClick, AddressOf Me.ToggleMaximize

        AddHandler myskin.TitleBar.MouseDown, AddressOf Me.mdown
        AddHandler myskin.TitleBar.MouseUp, AddressOf Me.mup
        AddHandler myskin.TitleBar.MouseMove, AddressOf Me.mover
        AddHandler myskin.TitleBar.MinimizeButton.Click, AddressOf Me.Minimize

        Me.TitleBar = myskin.TitleBar

        ' The menu's top row sits on the title bar's last row, one pixel above the title bar's
        ' height.
        Me.myskin.Menu.Location = New Point(0, Me.myskin.TitleBar.Height - 1)
        Me.Menu = Me.myskin.Menu


        'Instantiate and fill the menu

        Me.mnuFile = New SkinnedMenuItem("File")
        Me.mnuFileExit = New SkinnedMenuItem("Exit")
        AddHandler Me.mnuFileExit.Click, AddressOf Me.Exit_Program
        Me.mnuFile.AddSkinnedMenuItem(mnuFileExit)

        Me.mnuView = New SkinnedMenuItem("Views")

        Me.mnuEvents = New SkinnedMenuItem("Events")
        Me.mnuEventsAddEvent = New SkinnedMenuItem("Add New Event")
        AddHandler Me.mnuEventsAddEvent.Click, AddressOf Me.AddNewAppointment
        Me.mnuEvents.AddSkinnedMenuItem(mnuEventsAddEvent)

        Me.mnuOptions = New SkinnedMenuItem("Options")
        Me.mnuOptionsPrefs = New SkinnedMenuItem("Preferences")
        Me.mnuOptionsPlugins = New SkinnedMenuItem("Manage Plugins")
        Me.mnuOptionsSkins = New SkinnedMenuItem("Select Skin")
        AddHandler Me.mnuOptionsPrefs.Click, AddressOf Me.ShowOptions
        AddHandler Me.mnuOptionsPlugins.Click, AddressOf Me.ShowPluginManager
        AddHandler Me.mnuOptionsSkins.Click, AddressOf Me.SkinSwitch
        Me.mnuOptions.AddSkinnedMenuItem(mnuOptionsPrefs)
        Me.mnuOptions.AddSkinnedMenuItem(mnuOptionsPlugins)
        Me.mnuOptions.AddSkinnedMenuItem(mnuOptionsSkins)

        ' The register entry only appears when unregistered, and RegisterLifeRunner removes it once
        ' registration succeeds.
        If MainModule.Registered = False Then
            AddHandler Me.mnuOptionsRegister.Click, AddressOf Me.RegisterLifeRunner
            Me.mnuOptions.AddSkinnedMenuItem(mnuOptionsRegister)

        End If

        Me.mnuHelp = New SkinnedMenuItem("Help")
        Me.mnuHelpAbout = New SkinnedMenuItem("About")
        Me.mnuHelpHelp = New SkinnedMenuItem("Help")
        AddHandler Me.mnuHelpAbout.Click, AddressOf Me.ShowAbout
        AddHandler Me.mnuHelpHelp.Click, AddressOf Me.ShowHelp
        Me.mnuHelp.AddSkinnedMenuItem(mnuHelpHelp)
        Me.mnuHelp.AddSkinnedMenuItem(mnuHelpAbout)

        Me.ctxmnuTray = New SkinnedContextMenu
        Me.mnuTrayAddNew = New SkinnedMenuItem("Add new Event")
        Me.mnuTrayExit = New SkinnedMenuItem("Exit")
        Me.mnuTrayShow = New SkinnedMenuItem("Show")

        AddHandler Me.mnuTrayAddNew.Click, AddressOf Me.AddNewAppointment
        AddHandler Me.mnuTrayExit.Click, AddressOf Me.Exit_Program
        AddHandler Me.mnuTrayShow.Click, AddressOf Me.mnuShow_Click


        Me.ctxmnuTray.AddSkinnedMenuItem(Me.mnuTrayAddNew)
        Me.ctxmnuTray.AddSkinnedMenuItem(Me.mnuTrayExit)
        Me.ctxmnuTray.AddSkinnedMenuItem(Me.mnuTrayShow)
        myskin.Add(ctxmnuTray.SkinBase)


        'Finally add all the menu's to the form
        myskin.Menu.AddMenuItem(mnuFile)
        myskin.Menu.AddMenuItem(mnuView)
        myskin.Menu.AddMenuItem(mnuEvents)
        myskin.Menu.AddMenuItem(mnuOptions)
        myskin.Menu.AddMenuItem(mnuHelp)


        AddHandler Options.OptionChanged, AddressOf Me.OptionChanged


        ' The two tray images are cloned and turned into icons once; blinking alternates between
        ' these same two Icon objects on every tick.
        Me.BlinkList = New Icon() {System.Drawing.Icon.FromHandle(CType(NotifyIcons.Images(0).Clone(), Drawing.Bitmap).GetHicon), System.Drawing.Icon.FromHandle(CType(NotifyIcons.Images(1).Clone(), Drawing.Bitmap).GetHicon)}

        ' initpopup reads Options.BackgroundImagePath with Image.FromFile, so construction fails
        ' here if that file cannot be read.
        initpopup()
    End Sub

    ''' <summary>
    ''' Reads the no-load list, then registers every DLL in the Plugins folder with style Any and
    ''' loading on, so each one ends up in Views, Scripts or Extensions. This must run before
    ''' SelectView, which looks views up by name.
    ''' </summary>
    Private Sub LoadPlugins()
        Dim di As DirectoryInfo
        Dim fiArr As System.IO.FileInfo()
        Dim NoLoadFile As System.IO.FileStream
        Try
            Try
                ' NoLoads.dat holds a DoNotLoadCollection that Exit_Program wrote with
                ' BinaryFormatter.
                NoLoadFile = New FileStream(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\NoLoads.dat", FileMode.Open)
                Dim DeSerialize As New BinaryFormatter
                noloads = DeSerialize.Deserialize(NoLoadFile)
                NoLoadFile.Close()
            Catch ex As Exception
                ex.ToString()
                If Not NoLoadFile Is Nothing Then
                    NoLoadFile.Close()
                End If
                File.Create(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\NoLoads.dat").Close()
                noloads = New DoNotLoadCollection
            End Try

            Dim PluginFile As FileInfo
            di = New DirectoryInfo(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Plugins")
            fiArr = di.GetFiles("*.dll")
            For Each PluginFile In fiArr
                ' These two DLLs in the same folder are skipped by their exact file names.
                If PluginFile.Name <> "LRClasses.dll" And PluginFile.Name <> "KeyGenerator.dll" Then
                    CreatePluginInterface(PluginFile.FullName, Plugin.PluginStyle.Any, True)
                End If
            Next
        Finally

        End Try

        ' Only views are checked here; a run that has scripts or extensions but no view still
        ' shows this warning.
        If Views.Count <= 0 Then
            Try

            Catch
            End Try
            MsgBox("It appears that no views are installed.  This could occur because certain system files are missing", MsgBoxStyle.Exclamation)
        End If


    End Sub

    ''' <summary>
    ''' Registers each type in the assembly that implements IPlugin, filtered by pluginType, and
    ''' returns those registered. It returns Nothing for an empty path, an assembly that fails to
    ''' load, or one with no IPlugin types. If all of an assembly's plugins are of other styles, the
    ''' result is an empty collection rather than Nothing. Plugins on the no-load list are
    ''' registered but not loaded.
    ''' </summary>
    Friend Function CreatePluginInterface(ByVal AssemblyPath As String, ByVal pluginType As Plugin.PluginStyle, ByVal Load As Boolean) As IPluginInterfaceCollection
        Dim myAssembly As Assembly
        Dim CurrentType As System.Type
        Dim Plugintypes() As System.Type
        Dim MyPluginInterface As IPluginInterface
        Dim results As New IPluginInterfaceCollection

        If AssemblyPath = "" Then Return Nothing

        Try
            ' Errors while loading the assembly or listing its types are only traced; Plugintypes
            ' then stays Nothing, and the function returns Nothing below.
            myAssembly = Assembly.LoadFrom(AssemblyPath)
            Plugintypes = myAssembly.GetTypes
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
        End Try

        Dim mycoll As New Collection

        If Not Plugintypes Is Nothing Then
            For Each CurrentType In Plugintypes
                ' This test ignores case in the interface name, but the later test does not. A
                ' type that matches only in a different case is collected here and then skipped
                ' there.
                If Not CurrentType.GetInterface("IPlugin", True) Is Nothing Then
                    mycoll.Add(CurrentType)
                End If
            Next
        End If

        If mycoll.Count = 0 Then
            Return Nothing
        End If

        For Each PluginClass As System.Type In mycoll
            MyPluginInterface = New IPluginInterface(PluginClass)
            ' Every interface of every style gets this handler; RemoveViewMenuitem itself ignores
            ' plugins that are not views.
            AddHandler MyPluginInterface.Unloading, AddressOf Me.RemoveViewMenuitem

            If Not PluginClass.GetInterface("IPlugin") Is Nothing Then
                Select Case MyPluginInterface.PluginType
                    Case PluginStyle.View
                        ' Example: InstallNewView passes View, so a Script type in the same DLL
                        ' reaches Continue For and is neither loaded nor listed.
                        If pluginType <> PluginStyle.View And pluginType <> PluginStyle.Any Then
                            Continue For
                        End If
                        ' A view on the no-load list is still added to Views but gets no View menu
                        ' item, so it cannot be chosen from the menu.
                        If Load = True And Not noloads.IsNoLoad(MyPluginInterface) Then
                            MyPluginInterface.Load()
                            AddViewMenuItem(MyPluginInterface)
                        End If

                        ' Calling this twice for the same file adds a second entry to each list;
                        ' nothing here checks for duplicates.
                        Views.Add(MyPluginInterface)
                        results.Add(MyPluginInterface)
                        AllPlugins.Add(MyPluginInterface)
                    Case PluginStyle.Script
                        If pluginType <> PluginStyle.Script And pluginType <> PluginStyle.Any Then
                            Continue For
                        End If
                        If Load = True And Not noloads.IsNoLoad(MyPluginInterface) Then
                            MyPluginInterface.Load()
                        End If
                        Scripts.Add(MyPluginInterface)
                        results.Add(MyPluginInterface)
                        AllPlugins.Add(MyPluginInterface)
                    Case PluginStyle.Extension
                        If pluginType <> PluginStyle.Extension And pluginType <> PluginStyle.Any Then
                            Continue For
                        End If
                        If Load = True And Not noloads.IsNoLoad(MyPluginInterface) Then
                            MyPluginInterface.Load()
                        End If
                        Extensions.Add(MyPluginInterface)
                        results.Add(MyPluginInterface)
                        AllPlugins.Add(MyPluginInterface)
                End Select

            End If
        Next

        Return results
    End Function

    ''' <summary>
    ''' The item's text doubles as the key: both SelectView overloads pass it to Views.Item to find
    ''' the view.
    ''' </summary>
    Friend Sub AddViewMenuItem(ByVal view As IPluginInterface)
        Dim mitem As New SkinnedMenuItem(view.Name)
        AddHandler mitem.Click, AddressOf SelectView
        Me.mnuView.AddSkinnedMenuItem(mitem)
    End Sub

    ''' <summary>
    ''' Menu handler: it unchecks every View item and swaps in the view for the clicked one. The
    ''' order matters: the old control is removed, the new view is initialized with this form,
    ''' SmartDock sizes it through currentview, and only then is it added to Controls.
    ''' </summary>
    Friend Sub SelectView(ByVal sender As Object, ByVal e As EventArgs)
        Dim mitem As SkinnedMenuItem

        For Each mitem In Me.mnuView.MenuItems
            mitem.Checked = False
            If mitem Is sender Then
                'Unload the current view
                If Not Me.currentview Is Nothing AndAlso Me.currentview.Status = IPluginStatus.loaded Then
                    ' Only a loaded view's control is removed; a view that was unloaded in the
                    ' meantime is left alone.
                    Me.Controls.Remove(CType(Me.currentview.PluginObject, Life_Runner.Plugin.IView).viewcontrol)
                End If

                currentview = Views.Item(mitem.Text)
                Dim myview As Plugin.IView = CType(currentview.PluginObject, IView)
                ' Docking is turned off because SmartDock places and sizes the control by hand
                ' inside the DockPadding.
                myview.viewcontrol.dock = DockStyle.None
                CType(currentview.PluginObject, Life_Runner.Plugin.IView).Initialize(New Life_Runner.Plugin.CCParams(Me))

                Me.SmartDock()

                Me.Controls.Add(CType(Me.currentview.PluginObject, Life_Runner.Plugin.IView).ViewControl)
                mitem.Checked = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same swap as the menu handler, but found by name; it is used at startup with
    ''' Options.StartupView. A name with no matching View menu item leaves no view shown and
    ''' currentview unchanged.
    ''' </summary>
    Friend Sub SelectView(ByVal name As String)
        Dim mitem As SkinnedMenuItem
        For Each mitem In Me.mnuView.MenuItems
            mitem.Checked = False
            If mitem.Text = name Then
                'Unload the current view
                If Not Me.currentview Is Nothing AndAlso Me.currentview.Status = IPluginStatus.loaded Then
                    Me.Controls.Remove(CType(Me.currentview.PluginObject, Life_Runner.Plugin.IView).viewcontrol)
                End If

                currentview = Views.Item(mitem.Text)
                Dim myview As Plugin.IView = CType(currentview.PluginObject, IView)
                myview.viewcontrol.Dock = DockStyle.None
                CType(currentview.PluginObject, Life_Runner.Plugin.IView).Initialize(New Life_Runner.Plugin.CCParams(Me))

                Me.SmartDock()

                Me.Controls.Add(CType(Me.currentview.PluginObject, Life_Runner.Plugin.IView).ViewControl)
                mitem.Checked = True
            End If
        Next

    End Sub
    ''' <summary>
    ''' Registers and loads the chosen DLL's views right away, then copies the file into Plugins so
    ''' it loads again at the next start. Registration happens before the existence check, so it
    ''' also takes place when the copy is then refused.
    ''' </summary>
    Private Sub InstallNewView(ByVal sender As Object, ByVal ev As EventArgs)


        Dim ChosenFile As New OpenFileDialog
        ChosenFile.Filter = "DLL File|*.dll"
        If ChosenFile.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Try
            CreatePluginInterface(ChosenFile.FileName, PluginStyle.View, True)
        Catch ex As InvalidCastException
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        System.IO.Directory.CreateDirectory(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Plugins")

        Dim targetpath As String = LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Plugins\" & New IO.FileInfo(ChosenFile.FileName).Name
        If System.IO.File.Exists(targetpath) Then
            MsgBox("This Plugin is alredy installed")
            Exit Sub
        Else
            System.IO.File.Copy(ChosenFile.FileName, targetpath)
        End If
    End Sub
    ''' <summary>
    ''' Works like InstallNewView but for any style. A Nothing result stops before the copy; an
    ''' empty result does not.
    ''' </summary>
    Private Sub InstallPlugin(ByVal sender As Object, ByVal e As EventArgs)
        Dim ChosenFile As New OpenFileDialog
        ChosenFile.ShowDialog()
        If ChosenFile.FileName = "" Then Exit Sub
        If CreatePluginInterface(ChosenFile.FileName, PluginStyle.Any, True) Is Nothing Then Exit Sub
        Dim targetpath As String = LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Plugins\" & New IO.FileInfo(ChosenFile.FileName).Name
        If System.IO.File.Exists(targetpath) Then
            MsgBox("This Plugin is alredy installed")
            Exit Sub
        Else
            System.IO.File.Copy(ChosenFile.FileName, targetpath)
        End If
    End Sub

    ''' <summary>
    ''' Unloading handler: for a view plugin, it removes the View menu item whose text equals the
    ''' plugin's name.
    ''' </summary>
    Public Sub RemoveViewMenuitem(ByVal sender As Object, ByVal e As EventArgs)
        Dim mitem As SkinnedMenuItem
        If CType(sender, IPluginInterface).PluginType = Plugin.PluginStyle.View Then
            For Each mitem In Me.mnuView.MenuItems
                If mitem.Text = CType(sender, IPluginInterface).Name Then
                    Me.mnuView.RemoveSkinnedMenuItem(mitem)
                    Exit For
                End If
            Next
            ' When a match was found, mitem here is the item that was just removed.
            mitem.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns the script objects in Scripts order. A VB array is sized by its upper bound, so the
    ''' array has one more slot than there are scripts and that last slot stays Nothing; with 3
    ''' scripts the array has 4 entries.
    ''' </summary>
    Public Function GetScripts() As Plugin.IScript()
        Dim counter As Integer = 0
        Dim myscripts(Me.Scripts.Count) As Plugin.IScript

        For counter = 0 To Me.Scripts.Count - 1
            myscripts(counter) = CType(Me.Scripts(counter).PluginObject, Plugin.IScript)
        Next

        Return myscripts
    End Function

    ''' <summary>
    ''' Sets up the popup: a background from Options.BackgroundImagePath scaled to 170 x 140, with
    ''' magenta (255, 0, 255) passed as the key colour for each bitmap, and a close bitmap placed at
    ''' (150, 10).
    ''' </summary>
    Public Sub initpopup()
        Dim basebmp As Bitmap = New Bitmap(Image.FromFile(Options.BackgroundImagePath), New Size(170, 140))
        Me.Popup.SetBackgroundBitmap(basebmp, Color.FromArgb(255, 0, 255))
        Me.Popup.SetCloseBitmap(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Close.bmp", Color.FromArgb(255, 0, 255), New Point(150, 10))
        ' The title box spans x 10 to 160; the text box spans x 15 to 155 and y 35 to 115. Both
        ' lie within the 170 x 140 background.
        Me.Popup.TitleRectangle = New Rectangle(10, 10, 150, 25)
        Me.Popup.ContentRectangle = New Rectangle(15, 35, 140, 80)

        ' ContentClick is wired here, so calling initpopup a second time would attach ShowDetails
        ' twice.
        AddHandler Popup.ContentClick, AddressOf Me.ShowDetails
        Me.tmrReminder = New System.Timers.Timer(60000)

    End Sub

    Private Sub mnuShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShow.Click
        Me.Show()
    End Sub

    Private Sub CloseButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Hide()
    End Sub


    'This handles all option changed events
    Private Sub OptionChanged(ByVal sender As Object, ByVal e As OptionChangedEventArgs)
        ' Text and background colours always go to the skin, and to the form only while SkinForm
        ' is on; turning SkinForm off restores the system control colours. Options not listed here
        ' are ignored.
        Select Case e.ChangedOption

            Case OptionEnum.TextColor
                myskin.ForeColor = Options.TextColor
                If Options.SkinForm = True Then
                    Me.ForeColor = Options.TextColor
                    Me.BackColor = Options.BackgroundColor
                End If
            Case OptionEnum.BackGroundColor
                myskin.BackColor = Options.BackgroundColor
                If Options.SkinForm = True Then
                    Me.ForeColor = Options.TextColor
                    Me.BackColor = Options.BackgroundColor
                End If
            Case OptionEnum.HighlightColor
                myskin.HighLightColor = Options.HighlightColor
            Case OptionEnum.BorderColor
                myskin.BorderColor = Options.BorderColor
            Case OptionEnum.HighlightTextColor
                myskin.HighlightTextColor = Options.HighlightTextColor
            Case OptionEnum.BackgroundImagePath
                ' The new image is scaled to the same 170 x 140 size that initpopup uses.
                Dim basebmp As Bitmap = New Bitmap(Image.FromFile(Options.BackgroundImagePath), New Size(170, 140))
                Me.Popup.SetBackgroundBitmap(basebmp, Color.FromArgb(255, 0, 255))
            Case OptionEnum.SkinForm
                If Options.SkinForm Then
                    Me.ForeColor = Options.TextColor
                    Me.BackColor = Options.BackgroundColor
                Else
                    Me.ForeColor = SystemColors.ControlText
                    Me.BackColor = SystemColors.Control
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Draws the border after normal painting, with a pen DockPadding.Bottom + 3 wide; bottom
    ''' padding 4 gives a 7-pixel pen centred on the rectangle's edge. The right and bottom edges
    ''' are pulled in by the padding.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        Dim mypen As New Pen(Options.BorderColor, DockPadding.Bottom + 3)
        pevent.Graphics.DrawRectangle(mypen, 0, 0, MyBase.ClientSize.Width - DockPadding.Right, MyBase.ClientSize.Height - DockPadding.Bottom)
    End Sub

    ''' <summary>
    ''' On success the register entry is removed from the Options menu and disposed; on failure it
    ''' stays so the user can try again.
    ''' </summary>
    Private Sub RegisterLifeRunner(ByVal sender As Object, ByVal e As EventArgs)
        If MainModule.RegisterEsellerate Then
            Me.mnuOptions.RemoveSkinnedMenuItem(mnuOptionsRegister)
            mnuOptionsRegister.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Opens the skin picker modally on this form's skin, then reactivates this window.
    ''' </summary>
    Public Sub SkinSwitch(ByVal sender As Object, ByVal e As EventArgs)
        Dim selector As New SkinSwitcher(Me.myskin)
        selector.ShowDialog()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Opens the readme in the program folder through the shell's default handler for that file
    ''' type.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
        Dim proc As ProcessStartInfo = New ProcessStartInfo(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Life Runner Readme.htm")
        ' Mono's shell execute cannot open a document, so there the desktop's opener is asked.
        If Environment.OSVersion.Platform = PlatformID.Unix Then proc = New ProcessStartInfo("xdg-open", """" & IO.Path.GetFullPath(proc.FileName) & """")
        Dim prog As New Process
        prog.StartInfo = proc
        prog.Start()
    End Sub

    ''' <summary>
    ''' A right-click on the tray icon opens the skinned tray menu.
    ''' </summary>
    Private Sub Notify_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Notify.MouseUp
        If e.Button = MouseButtons.Right Then
            ctxmnuTray.Show()
        End If
    End Sub

    Private Sub ShowPluginManager(ByVal sender As Object, ByVal e As EventArgs)
        Dim myform As New PluginManager
        myform.ShowDialog()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Builds list columns from an appointment: type name, description, date part and time of day.
    ''' </summary>
    <Obsolete()> Public Sub AddAppointment(ByVal a As Life_Runner.Appointment_Classes.Appointment)
        Dim item(3) As String
        item(0) = a.AppointmentType.Name
        item(1) = a.Description
        item(2) = a.AppointmentDate.Date
        item(3) = a.AppointmentDate.TimeOfDay.ToString
        Dim theitem As New ListViewItem(item)
    End Sub

    ''' <summary>
    ''' ShowDate runs the add dialog and returns the new appointment, which goes into the shared
    ''' AppointmentLinker list that remind scans each minute.
    ''' </summary>
    Private Sub AddNewAppointment(ByVal sender As Object, ByVal e As EventArgs)
        Dim frmnew As New Life_Runner.AddAppointment
        Dim a As Appointment = frmnew.ShowDate()
        AppointmentLinker.Appointments.Add(a)
    End Sub

    ''' <summary>
    ''' Any size change re-fits the current view to the padded client area.
    ''' </summary>
    Private Sub FrmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged, MyBase.DoneResizing
        SmartDock()
    End Sub

    Private Sub FrmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Application.Exit in Exit_Program raises Closing again under Mono; the program is then
        ' already closing.
        If LRConfig.Config.ApplicationState <> LRConfig.Config.AppState.Closing Then Exit_Program(sender, e)
    End Sub

    Private Sub ShowAbout(ByVal sender As Object, ByVal e As EventArgs)
        Dim AboutForm As New About
        AboutForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles between Silent and active; from Idle it also switches to Silent. In Silent, remind
    ''' still queues reminders and blinks, but it shows no popup, raises no Reminding event, and
    ''' skips scripts not marked RunInSilentMode.
    ''' </summary>
    Private Sub ToggleSilentMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxmnuSilent.Click
        If Options.CurrentMode <> Options.Mode.Silent Then
            LROptions.Options.CurrentMode = LROptions.Options.Mode.Silent
            Me.ctxmnuSilent.Checked = True
        Else
            Options.CurrentMode = Options.Mode.active
            Me.ctxmnuSilent.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Entering full screen saves the current size, drops the menu bar and all padding, and
    ''' maximizes the window.
    ''' </summary>
    Private Sub ctxmnuFullScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxmnuFullScreen.Click
        If Me.ctxmnuFullScreen.Checked = True Then
            ' zoomsize holds the size from before entering full screen. The menu bar comes back
            ' with the room it takes.
            Me.Size = Me.zoomsize
            Me.WindowState = FormWindowState.Normal
            Me.Menu = Me.myskin.Menu
            Me.ctxmnuFullScreen.Checked = False
        Else
            Me.zoomsize = Me.Size
            Me.Menu = Nothing
            Me.DockPadding.All = 0
            Me.WindowState = FormWindowState.Maximized
            Me.ctxmnuFullScreen.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Read from NoLoads.dat in LoadPlugins and checked by CreatePluginInterface. It is Nothing
    ''' until LoadPlugins runs, so CreatePluginInterface must not be called with Load True before
    ''' then.
    ''' </summary>
    Dim noloads As FrmMain.DoNotLoadCollection

    ''' <summary>
    ''' Setting Closing first stops FrmMain_Closing from running this again when Application.Exit
    ''' closes the form.
    ''' </summary>
    Private Sub Exit_Program(ByVal sender As Object, ByVal e As EventArgs) Handles ctxmnuexit.Click
        LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Closing

        'Compile Do Not Load List from Unloaded Plugins

        Dim plugin As IPluginInterface

        ' The list is rebuilt from scratch at each exit: every plugin unloaded now is named, and a
        ' plugin loaded now drops off. Example: a view unloaded in the plugin manager is saved
        ' with its name and View style, and stays unloaded at the next start.
        Dim CurrentNoLoads As New DoNotLoadCollection

        For Each plugin In AllPlugins
            If plugin.Status = IPluginStatus.unloaded Then
                Dim newnoload As New DoNotLoad(plugin.Name, plugin.PluginType)
                CurrentNoLoads.Add(newnoload)
            End If
        Next

        ' FileMode.Create overwrites the previous list.
        Dim LoadFile As New FileStream(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\NoLoads.dat", FileMode.Create)
        Dim LoadSerialize As New BinaryFormatter
        LoadSerialize.Serialize(LoadFile, CurrentNoLoads)
        LoadFile.Close()

        If Not Me.currentview Is Nothing Then
            Options.StartupView = Me.currentview.Name
        End If

        ' The full skin folder path is saved; the first running tick reopens it from
        ' Options.StartupSkin.
        Options.StartupSkin = myskin.SkinDirectory.FullName



        'SkinConfiguration

        Dim skinopt As New SkinConfig
        ' Skin settings are written as XML into the current skin's own folder.
        skinopt.GetOptions()
        skinopt.Serialize(myskin.SkinDirectory.ToString & "\SkinConfig.xml")

        ' Under Mono a tray icon left to the finalizer outlives the display connection.
        Me.Notify.Dispose()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Reopens the window from the tray, shows pending reminders if there are any, and enables the
    ''' full-screen item again.
    ''' </summary>
    Private Sub Notify_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Notify.DoubleClick
        Me.Show()
        If Me.RemindCollection.Count > 0 Then
            ShowDetails(Me, New EventArgs)
        End If
        Me.ctxmnuFullScreen.Enabled = True
    End Sub

    ''' <summary>
    ''' Places the current view's control at the padding's top-left corner and sizes it to the inner
    ''' client area. Example: a base client of 400 x 300 with padding 5 all round gives location (5,
    ''' 5) and size 390 x 290. Any error is swallowed, so resizing never throws from here.
    ''' </summary>
    Private Sub SmartDock()
        Try
            If Not Me.currentview Is Nothing Then
                If currentview.Status = IPluginStatus.loaded Then
                    With CType(currentview.PluginObject, Life_Runner.Plugin.IView).ViewControl
                        .Location = New Point(Me.DockPadding.Left, Me.DockPadding.Top)
                        .Size = New Size(MyBase.ClientSize.Width - Me.DockPadding.Left - Me.DockPadding.Right, MyBase.ClientSize.Height - Me.DockPadding.Top - Me.DockPadding.Bottom)
                    End With

                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' After the options dialog closes, the view control and its children are repainted so the new
    ''' settings show.
    ''' </summary>
    Private Sub ShowOptions(ByVal sender As Object, ByVal e As EventArgs)
        Dim myoptionsform As New OptionsViewer
        myoptionsform.ShowDialog()
        Me.Activate()
        If Not currentview Is Nothing AndAlso currentview.PluginObject IsNot Nothing Then
            CType(currentview.PluginObject, Life_Runner.Plugin.IView).ViewControl.Invalidate(True)
        End If
    End Sub
    ''' <summary>
    ''' Debug helper: after a Yes answer it throws an exception that nothing here catches.
    ''' </summary>
    Private Sub GenerateException(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Generate Exception (this will crash the program)?", MsgBoxStyle.YesNo, "Debugging") = MsgBoxResult.Yes Then
            Throw New Exception("This is a test exception")
        End If
    End Sub


    ''' <summary>
    ''' Load order: plugins come first so the views exist, then the startup view is chosen by name.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadPlugins()

        CheckAppointments()

        'This results in loading the startup View

        SelectView(Options.StartupView)

    End Sub

    Private Sub winshutdown(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        Exit_Program(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Stops blinking, shows the first tray image, and lists every pending appointment in a modal
    ''' dialog; RemindCollection is cleared only after that dialog closes.
    ''' </summary>
    Private Sub ShowDetails(ByVal sender As Object, ByVal e As EventArgs)
        Me._blinking = False
        Dim remwindow As New ReminderPopup(RemindCollection)

        Me.Notify.Icon = Me.BlinkList(0)

        remwindow.ShowDialog()
        Me.RemindCollection.Clear()
    End Sub

    ''' <summary>
    ''' Runs on each SecondTimer tick: idle tracking, the once-per-minute reminder check, icon
    ''' blinking, one-time startup work, and then the interface's tick event.
    ''' </summary>
    Private Sub SecondTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles SecondTimer.Tick


        ' A value of -1 turns idle tracking off. Example with IdleSeconds 300: 300 unmoved ticks
        ' in active mode switch to Idle, and the next tick with the mouse moved switches back to
        ' active and shows the welcome-back popup if reminders came in meanwhile.
        If Options.IdleSeconds <> -1 Then
            If Control.MousePosition.Equals(prevpos) Then
                If Options.CurrentMode = Options.Mode.active Then
                    countedseconds += 1
                    ' The test is for equality, so the switch happens on exactly the tick where
                    ' the count reaches the setting.
                    If countedseconds = Options.IdleSeconds Then
                        Options.CurrentMode = Options.Mode.Idle
                    End If
                End If
            Else
                If Options.CurrentMode = Options.Mode.active Then
                    countedseconds = 0
                ElseIf Options.CurrentMode = Options.Mode.Idle Then
                    Options.CurrentMode = Options.Mode.active

                    If Me.IdleAppts.Count > 0 Then
                        ' remind has put these in RemindCollection too, beside any older
                        ' unopened ones; IdleAppts only counts them for this message.
                        Me.ShowPopup("Welcome Back", "You Missed " & Me.IdleAppts.Count.ToString & " Reminders While you were away.  Click here to view them.")
                        Me.IdleAppts.Clear()
                    End If

                End If
                ' prevpos changes only when the mouse has moved, and it is the reference for the
                ' next tick's comparison.
                prevpos = Control.MousePosition
            End If
        End If

        Dim now As DateTime = Date.Now
        ' remind runs on the first tick of each new minute, wherever in it the tick falls.
        ' Reminders are matched by hour and minute only, so one check per minute covers them.
        If now.Minute <> remindedminute Then
            remindedminute = now.Minute
            remind()
        End If

        ' Steps through 0, 1, 0, 1, so the icon flips on every tick.
        If Me._blinking Then
            _blinkindex += 1
            If _blinkindex > 1 Then
                _blinkindex = 0
            End If
            Me.Notify.Icon = Me.BlinkList(_blinkindex)
        End If

        ' First tick after start: missed reminders are checked once, the state moves to Running so
        ' this does not repeat, and the saved skin folder is applied.
        If LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Starting Then
            checkmissedtime()
            LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
            myskin.SkinDirectory = New DirectoryInfo(Options.StartupSkin)
        End If

        RaiseEvent SecondTimerTickEvent(sender, e)

    End Sub


    Private Sub CheckAppointments()


    End Sub

    ''' <summary>
    ''' Shows the popup and then plays popup.wav. SND_SYNC makes PlaySound return only after the
    ''' sound ends, so the calling thread waits for it.
    ''' </summary>
    Public Sub ShowPopup(ByVal title As String, ByVal message As String)
        Me.PopupTitle = title
        Me.PopupText = message
        Me.Popup.Show(PopupTitle, PopupText, 300, 6000, 300)

        PlaySound("popup.wav", 0, SND_SYNC)
    End Sub

    Private Sub checkmissedtime()
        'here we look for events that should have gone off but didn't because life runner wasn't running at the time,
        'we then add them to the remindcollection and start reminding

        Dim missedappts As New IAppointmentCollection

        For Each a As IAppointment In AppointmentLinker.Appointments.GetAllAppointments
            For Each [Rem] As Reminder In a.Reminders
                ' Both bounds are strict, so a reminder exactly at LastShutDown or at the current
                ' instant is not counted. Exit For keeps each appointment to one entry even when
                ' several of its reminders were missed, so the popup counts appointments.
                If [Rem].RemindDate > LRConfig.Config.CurrentConfig.LastShutDown And [Rem].RemindDate < System.DateTime.Now Then
                    missedappts.Add(a)
                    Me.RemindCollection.Add(a)
                    Exit For
                End If
            Next
        Next

        ' Only a popup and tray blinking follow; no scripts run, and Reminding is not raised for
        ' missed reminders.
        If missedappts.Count > 0 Then
            Me.ShowPopup("Missed Reminders", "You Missed " & missedappts.Count.ToString & " reminders while Life Runner was not running")
            Me._blinking = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once per minute from the tick. For each appointment, every reminder dated today whose
    ''' hour and minute equal the current ones is queued, so an appointment with two such reminders
    ''' is added twice. Scripts then execute, listeners are told and the popup is shown. Options,
    ''' config and date types are written to disk on every call, whether or not anything matched.
    ''' </summary>
    Private Sub remind()
        Trace.WriteLine(Date.Now & " - Checking Appointments")

        'Reminders are compared to the current hour and minute of today only

        Dim basedate As DateTime = Date.Now

        'here is a list of all the appointments whos reminder was initiated at this particular time
        Dim newreminds As New IAppointmentCollection

        Trace.WriteLine("There are " & AppointmentLinker.Appointments.GetAllAppointments.Count.ToString & " appointments to be checked")
        For Each a As IAppointment In AppointmentLinker.Appointments.GetAllAppointments
            For Each [Rem] As Reminder In a.Reminders
                ' Example at 14:30 today: a reminder at 14:30:45 today matches, while one at 14:30
                ' yesterday or at 14:31 today does not; seconds are ignored.
                If [Rem].RemindDate.Date = DateTime.Today Then
                    If [Rem].RemindDate.Hour = basedate.Hour And [Rem].RemindDate.Minute = basedate.Minute Then

                        'Adding to newreminds is so script controls can know exacty WHAT reminder caused them otherwise they could know that 
                        'remind was called, but they would have to loop back through all the appointments to find out which reminders 
                        'were due at the time that the routine was activated

                        RemindCollection.Add(a)
                        newreminds.Add(a)

                        'here we handle any script calls associated with a reminder
                        'basically we let the plugin handle everything; the commands are added to the script's pending commands
                        'so that the scripts object is doing exactly what it should be and nothing more 

                        'scripts that are not allowed to run in idle or silent mode are skipped in that mode
                        Dim sc As Life_Runner.Plugin.ScriptCommand
                        Dim scriptplugin As IPluginInterface

                        ' Each command gets its appointment as Owner and is queued on the script
                        ' named by sc.Name. In Idle, a command with RunInIdleMode False is
                        ' skipped; in Silent, one with RunInSilentMode False is skipped; in active
                        ' mode both checks pass.
                        For Each sc In [Rem].Scripts
                            sc.Owner = a
                            scriptplugin = Me.Scripts.Item(sc.Name)
                            If scriptplugin.Status = IPluginStatus.loaded AndAlso _
                               (Not (Options.CurrentMode = Options.Mode.Idle And sc.RunInIdleMode = False)) And _
                               (Not (Options.CurrentMode = Options.Mode.Silent And sc.RunInSilentMode = False)) Then

                                CType(Me.Scripts.Item(sc.Name).PluginObject, Plugin.IScript).PendingCommands.Add(sc)
                            End If
                        Next

                        [Rem].Reminded = True

                        ' In Idle, the appointment is also counted for the welcome-back message.
                        If Options.CurrentMode = Options.Mode.Idle Then
                            IdleAppts.Add(a)
                        End If

                    End If
                End If
            Next
        Next


        If newreminds.Count > 0 Then

            ' Execute runs once for each loaded script after all of this minute's commands are
            ' queued, including scripts that have nothing pending.
            For Each scriptplugin As IPluginInterface In Me.Scripts
                If scriptplugin.Status = IPluginStatus.loaded Then
                    CType(scriptplugin.PluginObject, Plugin.IScript).Execute()
                End If
            Next


            ' In Silent mode the event and the popup are skipped, but blinking still starts.
            If Options.CurrentMode <> Options.Mode.Silent Then
                Dim e As New RemindEventArgs(newreminds)
                RaiseEvent Reminding(Me, e)
                If e.Cancel = False Then
                    ' One new reminder shows its type and description. More than one shows a count
                    ' taken from RemindCollection, which includes older unopened entries, so two
                    ' new reminders plus three unopened ones read "5".
                    If newreminds.Count = 1 Then

                        ' Title and text come from this minute's reminder, not from older
                        ' unopened ones still in RemindCollection.
                        Me.ShowPopup(newreminds.Item(0).AppointmentType.Name, newreminds.Item(0).Description)

                    ElseIf newreminds.Count > 1 Then
                        'MultipleAppointments

                        Me.ShowPopup("Multiple Reminders", "You have " & Me.RemindCollection.Count.ToString & " new reminders, Click for Details")

                    End If
                End If
            End If

            Me._blinking = True

        End If


        ' Saved every minute, whether or not anything came due.
        Options.SerializeCurrentOption()
        LRConfig.Config.SerializeCurrentConfig()
        DateTypeCollection.SerializeDateTypes(AppointmentLinker.Appointments.DateTypes, LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\DateTypes.dat")
    End Sub

    ''' <summary>
    ''' Name and style of a plugin to skip at start; it is Serializable so BinaryFormatter can write
    ''' it into NoLoads.dat.
    ''' </summary>
    <Serializable()> Friend Class DoNotLoad
        Public Name As String
        Public Type As Plugin.PluginStyle

        Public Sub New(ByVal PluginName As String, ByVal PluginType As Plugin.PluginStyle)
            Me.Name = PluginName
            Me.Type = PluginType
        End Sub
    End Class

    ''' <summary>
    ''' Typed list over CollectionBase; Exit_Program saves it whole and LoadPlugins reads it back.
    ''' </summary>
    <Serializable()> Friend Class DoNotLoadCollection
        Inherits CollectionBase
        Default Public ReadOnly Property Item(ByVal index As Integer) As DoNotLoad
            Get
                Return CType(MyBase.List(index), DoNotLoad)
            End Get
        End Property
        Public Sub Add(ByVal d As DoNotLoad)
            Me.List.Add(d)
        End Sub
        Public Sub Remove(ByVal d As DoNotLoad)
            Me.List.Remove(d)
        End Sub
        ''' <summary>
        ''' A plugin matches only when both its name and its style match, so a script and a view
        ''' with the same name are told apart. An empty list returns False.
        ''' </summary>
        Public Function IsNoLoad(ByVal plugin As IPluginInterface) As Boolean
            For Each dn As DoNotLoad In Me.List
                If dn.Name = plugin.Name And dn.Type = plugin.PluginType Then
                    Return True
                End If
            Next
            Return False
        End Function
    End Class
End Class
