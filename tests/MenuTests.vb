Imports System.IO
Imports Date_Reminder
Imports Life_Runner

' The main window's Options menu: Preferences and Select Skin.
Public Class MenuTests

    <Fact>
    Public Sub PreferencesApplyAtOnceAndSelectSkinLoadsTheChosenSkinsColours()
        Dim folder As DirectoryInfo = ProgramTests.InstallFolder()
        LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
        Dim main As New FrmMain

        ' Preferences: the idle seconds and the text colour reach the options and the skin.
        Dim prefs As New OptionsViewer
        prefs.numIdleSeconds.Value = 90
        Assert.Equal(90, LROptions.Options.IdleSeconds)
        LROptions.Options.TextColor = Color.Maroon
        Assert.Equal(Color.Maroon, main.myskin.ForeColor)
        Assert.Equal(Color.Maroon, main.myskin.TitleBar.ForeColor)

        ' A second skin folder with its own colours.
        Dim green As DirectoryInfo = folder.CreateSubdirectory("Skins").CreateSubdirectory("Green")
        For Each f As FileInfo In New DirectoryInfo(Path.Combine(folder.FullName, "Skins", "Default")).GetFiles("*.bmp")
            f.CopyTo(Path.Combine(green.FullName, f.Name))
        Next
        Dim greenConfig As New LROptions.SkinConfig
        greenConfig.GetOptions()
        greenConfig.Textcolor = Color.DarkGreen
        greenConfig.Serialize(Path.Combine(green.FullName, "SkinConfig.xml"))

        Dim switcher As New SkinSwitcher(main.myskin)
        switcher.Show()
        switcher.lstSkins.SelectedItem = "Green"
        switcher.btnOK.PerformClick()
        Assert.Equal("Green", main.myskin.SkinDirectory.Name)
        Assert.Equal(Color.DarkGreen.ToArgb, LROptions.Options.TextColor.ToArgb)
        Assert.Equal(Color.DarkGreen.ToArgb, main.myskin.ForeColor.ToArgb)
        ' The skin left behind keeps the colours it had.
        Dim defaultConfig As New LROptions.SkinConfig
        defaultConfig.Deserialize(Path.Combine(folder.FullName, "Skins", "Default", "SkinConfig.xml"))
        Assert.Equal(Color.Maroon.ToArgb, defaultConfig.Textcolor.ToArgb)

        LROptions.Options.IdleSeconds = -1
        LROptions.Options.TextColor = Color.Black
        main.Dispose()
    End Sub

End Class
