Imports Life_Runner
Imports LRSkinMaker
Imports System.Reflection

' Skin Maker (LRSkinMaker): Create New Skin's OK writes Skins\<name>; Select Skin loads it through LRSkin.
Public Class SkinMakerTests

    ' One run of the Skin Maker form: button colour, text colour and background image, then OK.
    Private Shared Sub MakeSkin(ByVal name As String, ByVal buttons As Color, ByVal text As Color, ByVal back As String)
        Using f As New SkinMaker
            f.Show()
            f.Controls.Find("txtname", True)(0).Text = name
            CType(f.Controls.Find("Rgbbuttons", True)(0), RGBPicker).Color = buttons
            CType(f.Controls.Find("rgbColor1", True)(0), RGBPicker).Color = Color.Navy
            CType(f.Controls.Find("rgbcolor2", True)(0), RGBPicker).Color = Color.Yellow
            ' What the Colors tab's colour and file dialogs store.
            Dim cfg As LROptions.SkinConfig = CType(GetType(SkinMaker).GetField("mSkinConfig", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), LROptions.SkinConfig)
            cfg.Textcolor = text
            cfg.BackgroundImagePath = back
            CType(f.Controls.Find("btnok", True)(0), Button).PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub OkWritesASkinThatSelectSkinLoadsAndApplies()
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim exec As IO.DirectoryInfo = LRConfig.Config.CurrentConfig.ExecDirectory
        Dim before As New LROptions.SkinConfig
        before.GetOptions()
        Try
            ' The install folder's Skins\Blank buttons: three 16x16 frames side by side, 24-bit.
            Dim blank As String = IO.Directory.CreateDirectory(IO.Path.Combine(dir, "Skins", "Blank")).FullName
            For Each n As String In New String() {"close", "minimize", "maximize"}
                Dim b As New Bitmap(48, 16, Imaging.PixelFormat.Format24bppRgb)
                Graphics.FromImage(b).Clear(Color.White)
                b.Save(IO.Path.Combine(blank, n & ".bmp"), Imaging.ImageFormat.Bmp)
            Next
            Dim back As New Bitmap(20, 20)
            Graphics.FromImage(back).Clear(Color.Blue)
            back.Save(IO.Path.Combine(dir, "back.bmp"), Imaging.ImageFormat.Bmp)
            LRConfig.Config.CurrentConfig.ExecDirectory = New IO.DirectoryInfo(dir)

            MakeSkin("First", Color.White, Color.Black, IO.Path.Combine(dir, "back.bmp"))
            MakeSkin("Second", Color.Red, Color.Green, IO.Path.Combine(dir, "back.bmp"))
            Dim second As String = IO.Path.Combine(dir, "Skins", "Second")
            For Each n As String In New String() {"close.bmp", "minimize.bmp", "maximize.bmp", "TitleBar.bmp", "MenuBar.bmp", "back.bmp", "SkinConfig.xml"}
                Assert.True(IO.File.Exists(IO.Path.Combine(second, n)), n)
            Next

            Using host As New Form
                ' The start applies the saved skin, First; Select Skin then changes to Second.
                Dim first As New IO.DirectoryInfo(IO.Path.Combine(dir, "Skins", "First"))
                Dim skin As New Date_Reminder.LRSkin(first, host)
                skin.SkinDirectory = first
                skin.SkinDirectory = New IO.DirectoryInfo(second)
                Assert.Equal(Color.Red.ToArgb, CType(skin.TitleBar.CloseButton.SkinImage, Bitmap).GetPixel(40, 8).ToArgb)
                ' The title bar is the Navy to Yellow gradient.
                Dim title As Bitmap = CType(skin.TitleBar.SkinImage, Bitmap)
                Assert.True(title.GetPixel(0, 10).B > 120 AndAlso title.GetPixel(99, 10).R > 250)
                Assert.Equal(Color.Green.ToArgb, LROptions.Options.TextColor.ToArgb)
                ' A colour not picked keeps the one in use.
                Assert.Equal(before.Backgroundcolor.ToArgb, LROptions.Options.BackgroundColor.ToArgb)
                Assert.Equal(IO.Path.Combine(second, "back.bmp"), LROptions.Options.BackgroundImagePath)
            End Using
            ' Made again over the skin in use, keeping its background, Second is saved whole.
            ProgramTests.Answer("Yes")
            MakeSkin("Second", Color.Red, Color.Orange, LROptions.Options.BackgroundImagePath)
            Dim again As New LROptions.SkinConfig
            again.Deserialize(IO.Path.Combine(second, "SkinConfig.xml"))
            Assert.Equal(Color.Orange.ToArgb, again.Textcolor.ToArgb)
        Finally
            LRConfig.Config.CurrentConfig.ExecDirectory = exec
            before.SetOptions()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A user presses End on a slider.
    Private Shared Sub PressEnd(ByVal bar As Control)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, New Object() {New KeyEventArgs(Keys.End)})
    End Sub

    <Fact>
    Public Sub SlidersReportTheNewColourWithItsAlphaUpToFullIntensity()
        Using f As New Form
            Dim tint As New RGBPicker With {.Alpha = True}
            Dim plain As New RGBPicker
            plain.Left = 100
            f.Controls.AddRange(New Control() {tint, plain})
            f.Show()
            Dim got As New List(Of Color)
            AddHandler tint.ColorChanged, Sub(sender, e) got.Add(e.Color)
            AddHandler plain.ColorChanged, Sub(sender, e) got.Add(e.Color)
            ' A half-transparent colour keeps its alpha.
            tint.Color = Color.FromArgb(128, 10, 20, 30)
            Assert.Equal(Color.FromArgb(128, 10, 20, 30), tint.Color)
            got.Clear()
            PressEnd(tint.Controls("hsRed"))
            Assert.Equal(New Color() {Color.FromArgb(128, 255, 20, 30)}, got)
            Assert.Equal(got(0), tint.Color)
            ' A picker without alpha gives opaque colours.
            got.Clear()
            PressEnd(plain.Controls("hsGreen"))
            Assert.Equal(New Color() {Color.FromArgb(255, 0, 255, 0)}, got)
        End Using
    End Sub

End Class
