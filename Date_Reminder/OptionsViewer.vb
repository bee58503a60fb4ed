Imports Life_Runner.LROptions

''' <summary>
''' Options > Preferences: edits the shared Options. Each change is written to Options at once, which
''' raises OptionChanged for the main window and the views.
''' </summary>
Public Class OptionsViewer
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnTextColor As New Button
    Friend WithEvents btnBackgroundColor As New Button
    Friend WithEvents btnHighlightColor As New Button
    Friend WithEvents btnHighlightTextColor As New Button
    Friend WithEvents btnBorderColor As New Button
    Friend WithEvents txtBackgroundImage As New TextBox
    Friend WithEvents btnBrowse As New Button
    Friend WithEvents numIdleSeconds As New NumericUpDown
    Friend WithEvents chkSkinForm As New CheckBox
    Friend WithEvents btnClose As New Button
    ''' <summary>
    ''' Index order must match the buttons array and ShowColors: 0 text, 1 background, 2 highlight,
    ''' 3 highlight text, 4 border.
    ''' </summary>
    Private swatches(4) As Panel

    Public Sub New()
        MyBase.New()
        Me.Text = "Preferences"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(360, 320)
        ' y is the top of the current row, and each row adds 32. The colour rows start at 10, 42,
        ' 74, 106 and 138, so the image row is at 170, the idle row at 202 and the checkbox at
        ' 234.
        Dim y As Integer = 10
        ' Button i and swatches(i) are laid out side by side, so this order must match the swatch
        ' indexes.
        Dim buttons() As Button = {btnTextColor, btnBackgroundColor, btnHighlightColor, btnHighlightTextColor, btnBorderColor}
        For i As Integer = 0 To 4
            buttons(i).SetBounds(10, y, 170, 25)
            swatches(i) = New Panel
            swatches(i).BorderStyle = BorderStyle.FixedSingle
            swatches(i).SetBounds(190, y, 40, 25)
            Me.Controls.Add(buttons(i))
            Me.Controls.Add(swatches(i))
            y += 32
        Next
        btnTextColor.Text = "Text Color"
        btnBackgroundColor.Text = "Background Color"
        btnHighlightColor.Text = "Highlight Color"
        btnHighlightTextColor.Text = "Highlight Text Color"
        btnBorderColor.Text = "Border Color"
        ShowColors()
        Dim lblImage As New Label
        lblImage.Text = "Background Image"
        lblImage.SetBounds(10, y + 4, 110, 20)
        txtBackgroundImage.SetBounds(120, y, 150, 20)
        txtBackgroundImage.Text = Options.BackgroundImagePath
        ' ReadOnly means the path changes only through Browse, which writes Options at the same
        ' time.
        txtBackgroundImage.ReadOnly = True
        btnBrowse.Text = "Browse..."
        btnBrowse.SetBounds(275, y, 75, 23)
        y += 32
        Dim lblIdle As New Label
        lblIdle.Text = "Idle Seconds (-1 off)"
        lblIdle.SetBounds(10, y + 4, 130, 20)
        ' Minimum and Maximum are set before Value because NumericUpDown throws for a value
        ' outside its range. With the default Minimum of 0, a stored -1 would fail. 86400 seconds
        ' is one day.
        numIdleSeconds.Minimum = -1
        numIdleSeconds.Maximum = 86400
        ' The ValueChanged handler is already wired, so a change here writes the same value back
        ' to Options.
        numIdleSeconds.Value = Options.IdleSeconds
        numIdleSeconds.SetBounds(145, y, 80, 20)
        y += 32
        chkSkinForm.Text = "Skin the form"
        ' Setting Checked can likewise raise CheckedChanged, which writes the same value back.
        chkSkinForm.Checked = Options.SkinForm
        chkSkinForm.SetBounds(10, y, 200, 22)
        btnClose.Text = "Close"
        ' Close sits at a fixed position rather than at the running y.
        btnClose.SetBounds(275, 262, 75, 25)
        ' There is no save step, because every control has already written its value to Options.
        btnClose.DialogResult = DialogResult.OK
        Me.AcceptButton = btnClose
        Me.Controls.AddRange(New Control() {lblImage, txtBackgroundImage, btnBrowse, lblIdle, numIdleSeconds, chkSkinForm, btnClose})
    End Sub

    Private Sub ShowColors()
        swatches(0).BackColor = Options.TextColor
        swatches(1).BackColor = Options.BackgroundColor
        swatches(2).BackColor = Options.HighlightColor
        swatches(3).BackColor = Options.HighlightTextColor
        swatches(4).BackColor = Options.BorderColor
    End Sub

    ''' <summary>
    ''' On cancel the current colour is returned, so the caller still assigns the option, with its
    ''' old value.
    ''' </summary>
    Private Function PickColor(ByVal current As Color) As Color
        Dim d As New ColorDialog
        d.Color = current
        If d.ShowDialog = DialogResult.OK Then Return d.Color
        Return current
    End Function

    ''' <summary>
    ''' The Else branch covers btnBorderColor, the only remaining sender among the five handled
    ''' Click events.
    ''' </summary>
    Private Sub ColorButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTextColor.Click, btnBackgroundColor.Click, btnHighlightColor.Click, btnHighlightTextColor.Click, btnBorderColor.Click
        If sender Is btnTextColor Then
            Options.TextColor = PickColor(Options.TextColor)
        ElseIf sender Is btnBackgroundColor Then
            Options.BackgroundColor = PickColor(Options.BackgroundColor)
        ElseIf sender Is btnHighlightColor Then
            Options.HighlightColor = PickColor(Options.HighlightColor)
        ElseIf sender Is btnHighlightTextColor Then
            Options.HighlightTextColor = PickColor(Options.HighlightTextColor)
        Else
            Options.BorderColor = PickColor(Options.BorderColor)
        End If
        ' All five swatches are repainted from Options, not just the one that changed.
        ShowColors()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Dim d As New OpenFileDialog
        d.Filter = "Images|*.bmp;*.jpg;*.jpeg;*.gif;*.png|All Files|*.*"
        ' Cancelling the file dialog leaves both the option and the text box as they were.
        If d.ShowDialog = DialogResult.OK Then
            Options.BackgroundImagePath = d.FileName
            txtBackgroundImage.Text = d.FileName
        End If
    End Sub

    Private Sub numIdleSeconds_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numIdleSeconds.ValueChanged
        ' Each spinner step writes at once; no Apply is needed.
        Options.IdleSeconds = CInt(numIdleSeconds.Value)
    End Sub

    Private Sub chkSkinForm_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSkinForm.CheckedChanged
        Options.SkinForm = chkSkinForm.Checked
    End Sub

End Class
