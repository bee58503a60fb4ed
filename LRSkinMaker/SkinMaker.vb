' Builds a new skin folder under Skins from the template bitmaps in Skins/Blank. The constructor
' loads the current options into mSkinConfig and sets up two previews. The colour pickers and
' buttons then update those previews and the fields of mSkinConfig. On OK, the button templates
' are tinted and saved, the gradient preview is saved as the title and menu bars, the background
' image is copied in, and mSkinConfig is serialized last.
Option Strict On
Imports Life_Runner.LROptions
Public Class SkinMaker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cropped preview of the blank close.bmp, made once in the constructor and drawn under the
    ''' tint on each picButton paint.
    ''' </summary>
    Dim closeimage As Bitmap

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Colours and background image not picked keep the ones in use.
        mSkinConfig.GetOptions()
        Dim t_image As Image = Image.FromFile(IO.Path.Combine(Life_Runner.LRConfig.Config.CurrentConfig.ExecDirectory.ToString, "Skins", "Blank", "close.bmp"))
        ' Preview size is Height wide by Width/3 high. For example, a 48x16 close.bmp gives a
        ' 16x16 preview, the same size as picButton.
        Dim t_bitmap As New Bitmap(t_image.Height, CInt(t_image.Width / 3))
        Dim t_graphic As Graphics = Graphics.FromImage(t_bitmap)
        ' The source rectangle picks the top-left area of t_bitmap's size at 1:1 pixels, so only
        ' the first third of the strip is copied, unscaled.
        t_graphic.DrawImage(t_image, 0, 0, New Rectangle(0, 0, t_bitmap.Width, t_bitmap.Height), GraphicsUnit.Pixel)
        t_graphic.Dispose()
        closeimage = t_bitmap
        picButton.Image = t_bitmap


        ' Black placeholder so picGradient always holds a 100x20 image to save before any gradient
        ' color is picked.
        t_bitmap = New Bitmap(100, 20)
        t_graphic = Graphics.FromImage(t_bitmap)
        t_graphic.FillRectangle(New SolidBrush(Color.Black), New Rectangle(0, 0, 100, 20))
        t_graphic.Dispose()
        Me.picGradient.Image = t_bitmap

    End Sub

    ''' <summary>
    ''' One dialog is shared by all five colour buttons. Each handler seeds it with the matching
    ''' current option before showing it.
    ''' </summary>
    Dim colors As New ColorDialog
    ''' <summary>
    ''' Filled from the options in the constructor, changed by the colour and image handlers, then
    ''' written to disk by btnok_Click.
    ''' </summary>
    Dim mSkinConfig As New SkinConfig

    Private Sub picButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
             Handles picButton.Paint
        e.Graphics.DrawImage(closeimage, New Point(0, 0))
        ' With a fully opaque colour the fill hides the drawn image. With partial alpha the image
        ' shows through as a tint.
        e.Graphics.FillRectangle(New SolidBrush(Rgbbuttons.Color), New Rectangle(0, 0, Me.picButton.Width, Me.picButton.Height)) 'stretches image
    End Sub

    Private Sub Rgbbuttons_ColorChanged(ByVal sender As Object, ByVal e As RGBPicker.ColorChangedEventArgs) _
            Handles Rgbbuttons.ColorChanged
        ' 16x16 matches picButton, so the fill sized from picButton covers the whole bitmap.
        Dim t_bitmap As New Bitmap(16, 16)
        Dim t_graphic As Graphics = Graphics.FromImage(t_bitmap)

        t_graphic.FillRectangle(New SolidBrush(Rgbbuttons.Color), New Rectangle(0, 0, Me.picButton.Width, Me.picButton.Height)) 'stretches image
        t_graphic.Dispose()
        picButton.Image = t_bitmap

    End Sub

    ''' <summary>
    ''' Paints over the image in place, so the caller's bitmap is changed. The alpha of argbcolor
    ''' sets the blend: alpha 128 over white gives a colour halfway between white and argbcolor.
    ''' </summary>
    Private Sub TintImage(ByVal i As Image, ByVal argbcolor As Color)
        Dim g As Graphics = Graphics.FromImage(i)
        g.FillRectangle(New SolidBrush(argbcolor), New Rectangle(0, 0, i.Width, i.Height)) 'stretches image)
        g.Dispose()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' With an empty name, the folder path would be the Skins directory itself.
        If txtname.Text = "" Then
            MsgBox("You must enter a skin name")
            Exit Sub
        End If

        Dim skinDirectory As String = IO.Path.Combine(Life_Runner.LRConfig.Config.CurrentConfig.ExecDirectory.ToString, "Skins") & IO.Path.DirectorySeparatorChar
        Dim folder As String
        Dim mBitmap As Bitmap
        Dim tintColor As Color
        ' An existing folder is reused only after Yes. Its files are then overwritten by Save and
        ' by File.Copy with overwrite set.
        If System.IO.Directory.Exists(skinDirectory & txtname.Text) Then
            If MsgBox("A Skin with that Name already exists.  Overwrite?", _
            MsgBoxStyle.YesNo, "Name Conflict") = MsgBoxResult.No Then Exit Sub
        Else
            System.IO.Directory.CreateDirectory(skinDirectory & txtname.Text)
        End If
        ' Ends with a separator so file names can be appended with &.
        folder = skinDirectory & txtname.Text & IO.Path.DirectorySeparatorChar

        mBitmap = New Bitmap(IO.Path.Combine(skinDirectory, "Blank", "close.bmp"))
        ' The same tint is applied to all three button templates.
        tintColor = Rgbbuttons.Color
        TintImage(mBitmap, tintColor)
        mBitmap.Save(folder & "close.bmp")
        mBitmap.Dispose()

        mBitmap = New Bitmap(IO.Path.Combine(skinDirectory, "Blank", "minimize.bmp"))
        TintImage(mBitmap, tintColor)
        mBitmap.Save(folder & "minimize.bmp")
        mBitmap.Dispose()

        mBitmap = New Bitmap(IO.Path.Combine(skinDirectory, "Blank", "maximize.bmp"))
        TintImage(mBitmap, tintColor)
        mBitmap.Save(folder & "maximize.bmp")
        mBitmap.Dispose()

        ' Whatever picGradient holds, either the gradient or the black placeholder, is saved under
        ' both names.
        picGradient.Image.Save(folder & "TitleBar.bmp")
        picGradient.Image.Save(folder & "MenuBar.bmp")

        ' If no background image has been chosen, the one in use is copied, unless it already is
        ' this skin's own.
        Dim t_fileinfo As New System.IO.FileInfo(mSkinConfig.BackgroundImagePath)
        Dim newpath As String = folder & t_fileinfo.Name
        ' Comparing full paths skips copying a file onto itself. For example, re-saving skin Blue
        ' whose background is already Skins\Blue\back.jpg.
        If t_fileinfo.FullName <> New System.IO.FileInfo(newpath).FullName Then System.IO.File.Copy(mSkinConfig.BackgroundImagePath, newpath, True)
        mSkinConfig.BackgroundImagePath = newpath

        ' Serialized after the copy, so the saved BackgroundImagePath points inside the new
        ' folder.
        mSkinConfig.Serialize(folder & "SkinConfig.xml")

        Me.Close()

    End Sub

    Private Sub rgbColor1_ColorChanged(ByVal sender As Object, ByVal e As RGBPicker.ColorChangedEventArgs) _
      Handles rgbColor1.ColorChanged, rgbcolor2.ColorChanged
        ' Runs left to right over 100 px, from rgbColor1 to rgbcolor2. Either picker redraws the
        ' whole bar.
        Dim t_linearbrush As New Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(100, 0), rgbColor1.Color, rgbcolor2.Color)
        Dim t_bitmap As New Bitmap(100, 20)
        Dim t_graphic As Graphics = Graphics.FromImage(t_bitmap)
        t_graphic.FillRectangle(t_linearbrush, New Rectangle(0, 0, 100, 20)) 'stretches image
        t_graphic.Dispose()
        picGradient.Image = t_bitmap
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnBorderColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBorderColor.Click
        colors.Color = Life_Runner.LROptions.Options.BorderColor
        ' The dialog result is not checked, so Cancel stores the seeded value, which is the
        ' current option.
        colors.ShowDialog()
        mSkinConfig.Bordercolor = colors.Color
    End Sub

    Private Sub BtnTitleColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTitleColor.Click
        colors.Color = Life_Runner.LROptions.Options.TextColor
        colors.ShowDialog()
        mSkinConfig.Textcolor = colors.Color
    End Sub

    Private Sub btnHightlightColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHightlightColor.Click
        colors.Color = Life_Runner.LROptions.Options.HighlightColor
        colors.ShowDialog()
        mSkinConfig.Highlightcolor = colors.Color
    End Sub

    Private Sub BtnHighlightBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHighlightBackColor.Click
        colors.Color = Life_Runner.LROptions.Options.HighlightTextColor
        colors.ShowDialog()
        mSkinConfig.HighlightTextcolor = colors.Color
    End Sub

    Private Sub btnbackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbackcolor.Click
        colors.Color = Life_Runner.LROptions.Options.BackgroundColor
        colors.ShowDialog()
        mSkinConfig.Backgroundcolor = colors.Color
    End Sub

    Private Sub btnBackImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackImage.Click
        Dim t_file As New OpenFileDialog
        t_file.Filter = "Image Files|*.bmp;*.jpg;*.gif"
        If t_file.ShowDialog() = DialogResult.OK Then
            If t_file Is "" Then Exit Sub
            ' The chosen path is kept as is here. btnok_Click copies the file into the skin
            ' folder.
            mSkinConfig.BackgroundImagePath = t_file.FileName
            picback.Image = Bitmap.FromFile(t_file.FileName)
        End If
    End Sub
End Class
