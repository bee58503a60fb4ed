Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Date_Reminder
Imports Life_Runner

' The program (Date_Reminder): the licence path of Sub Main and the plug-in loading of the main window.
Public Class ProgramTests

    ' Runs action on the first tick that finds a visible open form that matches.
    Private Shared Sub WhenShown(ByVal matches As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        Dim tmr As New Timer
        tmr.Interval = 200
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.Visible AndAlso matches(f) Then
                                         tmr.Stop()
                                         action(f)
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ' Runs action on the first tick that finds an open form of type T.
    Friend Shared Sub WhenOpen(Of T As Form)(ByVal action As Action(Of T))
        WhenShown(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T)))
    End Sub

    ' Clicks the button of that text on the next message box.
    Friend Shared Sub Answer(ByVal button As String)
        WhenShown(Function(f) TypeOf f.AcceptButton Is Button AndAlso CType(f.AcceptButton, Button).Text = button, Sub(f) f.AcceptButton.PerformClick())
    End Sub

    ' An install folder with the program's skin and art, as the build lays it out.
    Friend Shared Function InstallFolder() As DirectoryInfo
        Dim folder As DirectoryInfo = CoreTests.TempFolder()
        Dim source As String = AppDomain.CurrentDomain.BaseDirectory
        For Each name As String In New String() {"blank.bmp", "Close.bmp"}
            File.Copy(Path.Combine(source, name), Path.Combine(folder.FullName, name))
        Next
        Dim skin As DirectoryInfo = folder.CreateSubdirectory("Skins").CreateSubdirectory("Default")
        For Each f As FileInfo In New DirectoryInfo(Path.Combine(source, "Skins", "Default")).GetFiles()
            f.CopyTo(Path.Combine(skin.FullName, f.Name))
        Next
        folder.CreateSubdirectory("Plugins")
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LROptions.Options.BackgroundImagePath = Path.Combine(folder.FullName, "blank.bmp")
        Return folder
    End Function

    <Fact>
    Public Sub RefusedSerialShowsTheTrialDialogUntilFifteenDaysHavePassed()
        Dim folder As DirectoryInfo = InstallFolder()
        Dim configFile As String = Path.Combine(folder.FullName, "Config.dat")
        ' A fresh install's Config.dat, naming this folder, for Main to read back.
        LRConfig.Config.CurrentConfig = New LRConfig.ConfigClass
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        LRConfig.Config.SerializeCurrentConfig()
        ' The program's table was made when Mono first met MainModule, maybe for another folder.
        MainModule.myAppointments.SavePath = folder.FullName

        ' Sub Main: the licence call refuses, so the Unregistered dialog shows the days left;
        ' Register Now is not paid, so the dialog stays; Exit ends the program.
        Dim daysShown As String = Nothing
        Dim stayedAfterPurchase As Boolean = False
        WhenOpen(Of Unregistered)(Sub(u)
                                      daysShown = u.lblDays.Text
                                      u.btnnow.PerformClick()
                                      stayedAfterPurchase = Not u.IsDisposed
                                      u.btnexit.PerformClick()
                                  End Sub)
        MainModule.Main(New String() {})
        Application.DoEvents()
        Assert.Equal("15 Days remaining", daysShown)
        Assert.True(stayedAfterPurchase)
        Assert.False(MainModule.Registered)
        Assert.Null(MainModule.MainForm)

        ' Config.dat made 20 days ago: saving it again keeps its age, and Register Later is off.
        LRConfig.Config.CurrentConfig.ExecDirectory = folder
        File.SetLastWriteTime(configFile, Date.Today.AddDays(-20))
        LRConfig.Config.SerializeCurrentConfig()
        Dim laterEnabled As Boolean = True
        WhenOpen(Of Unregistered)(Sub(u)
                                      daysShown = u.lblDays.Text
                                      laterEnabled = u.btnlater.Enabled
                                      u.btnexit.PerformClick()
                                  End Sub)
        Assert.False(New Unregistered().ShowUnregistered())
        Assert.Equal("0 Days remaining", daysShown)
        Assert.False(laterEnabled)
    End Sub

    <Fact>
    Public Sub PluginsAreSortedByKindAndTheNoLoadListKeepsOneUnloaded()
        Dim folder As DirectoryInfo = InstallFolder()
        File.Copy(GetType(super_clock.FileOpener).Assembly.Location, Path.Combine(folder.FullName, "Plugins", "superclock.dll"))
        Dim noLoads As New FrmMain.DoNotLoadCollection
        noLoads.Add(New FrmMain.DoNotLoad("Clock View", Plugin.PluginStyle.View))
        Using fs As New FileStream(Path.Combine(folder.FullName, "NoLoads.dat"), FileMode.Create)
            Dim bf As New BinaryFormatter
            bf.Serialize(fs, noLoads)
        End Using

        Dim main As New FrmMain
        MainModule.MainForm = main
        main.Show()
        Assert.Equal("Clock View", main.Views(0).Name)
        Assert.Equal(IPluginStatus.unloaded, main.Views(0).Status)
        Assert.Equal(0, main.mnuView.MenuItems.Count)
        Assert.Equal(New String() {"Email Sender", "File Opener"}, New String() {main.Scripts(0).Name, main.Scripts(1).Name})
        Assert.Equal(IPluginStatus.loaded, main.Scripts(1).Status)
        Assert.IsType(Of super_clock.FileOpener)(main.Scripts(1).PluginObject)
        Assert.Equal("Tray Popup", main.Extensions(0).Name)
        Assert.Equal(Plugin.PluginStyle.Extension, main.Extensions(0).PluginType)
        Assert.Equal(4, main.AllPlugins.Count)

        ' File > Exit keeps what is unloaded now unloaded at the next start.
        main.Scripts(1).Unload()
        main.ctxmnuexit.PerformClick()
        Application.DoEvents()
        main.Extensions(0).Unload()
        main.Dispose()
        Dim nextStart As New FrmMain
        nextStart.Show()
        Assert.Equal(IPluginStatus.unloaded, nextStart.Scripts.Item("File Opener").Status)
        Assert.Equal(IPluginStatus.loaded, nextStart.Scripts.Item("Email Sender").Status)
        Assert.Equal(IPluginStatus.unloaded, nextStart.Views.Item("Clock View").Status)
        nextStart.Extensions(0).Unload()
        nextStart.Dispose()
    End Sub

End Class
