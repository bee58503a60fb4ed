Imports System.IO
Imports System.Reflection
Imports Date_Reminder
Imports Life_Runner

' The main window's Options menu: Preferences and Select Skin.
Public Class MenuTests

    <Fact>
    Public Sub PreferencesApplyAtOnceAndSelectSkinLoadsTheChosenSkinsColours()
        Dim folder As DirectoryInfo = ProgramTests.InstallFolder()
        ' Default's colours, as the last run's switch away from Default saved them.
        Dim defaultConfig As String = Path.Combine(folder.FullName, "Skins", "Default", "SkinConfig.xml")
        LROptions.Options.TextColor = Color.Black
        Dim saved As New LROptions.SkinConfig
        saved.GetOptions()
        saved.Serialize(defaultConfig)
        Dim defaultBefore As String = File.ReadAllText(defaultConfig)

        ' A second skin folder with its own colours, the startup skin saved at the last exit.
        Dim green As DirectoryInfo = folder.CreateSubdirectory("Skins").CreateSubdirectory("Green")
        For Each f As FileInfo In New DirectoryInfo(Path.Combine(folder.FullName, "Skins", "Default")).GetFiles("*.bmp")
            f.CopyTo(Path.Combine(green.FullName, f.Name))
        Next
        Dim greenConfig As New LROptions.SkinConfig
        greenConfig.GetOptions()
        greenConfig.Textcolor = Color.DarkGreen
        greenConfig.Serialize(Path.Combine(green.FullName, "SkinConfig.xml"))
        greenConfig.SetOptions()
        LROptions.Options.StartupSkin = green.FullName

        ' The first tick of a start switches to the startup skin and leaves Default's colours alone.
        Table()
        LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Starting
        Dim main As New FrmMain
        GetType(FrmMain).GetMethod("SecondTimerTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, New Object() {main, EventArgs.Empty})
        Assert.Equal("Green", main.myskin.SkinDirectory.Name)
        Assert.Equal(defaultBefore, File.ReadAllText(defaultConfig))

        ' Preferences: the idle seconds and the text colour reach the options and the skin.
        Dim prefs As New OptionsViewer
        prefs.numIdleSeconds.Value = 90
        Assert.Equal(90, LROptions.Options.IdleSeconds)
        LROptions.Options.TextColor = Color.Maroon
        Assert.Equal(Color.Maroon, main.myskin.ForeColor)
        Assert.Equal(Color.Maroon, main.myskin.TitleBar.ForeColor)

        ' Select Skin: Default's colours come back, and the skin left behind keeps the colours it had.
        Dim switcher As New SkinSwitcher(main.myskin)
        switcher.Show()
        switcher.lstSkins.SelectedItem = "Default"
        switcher.btnOK.PerformClick()
        Assert.Equal("Default", main.myskin.SkinDirectory.Name)
        Assert.Equal(Color.Black.ToArgb, LROptions.Options.TextColor.ToArgb)
        Assert.Equal(Color.Black.ToArgb, main.myskin.ForeColor.ToArgb)
        Dim greenBack As New LROptions.SkinConfig
        greenBack.Deserialize(Path.Combine(green.FullName, "SkinConfig.xml"))
        Assert.Equal(Color.Maroon.ToArgb, greenBack.Textcolor.ToArgb)

        LROptions.Options.IdleSeconds = -1
        LROptions.Options.TextColor = Color.Black
        main.Dispose()
    End Sub

End Class
