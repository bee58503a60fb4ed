''' <summary>
''' Shown by Main while the options, config and appointments load; hidden before the main window runs.
''' </summary>
Public Class Splash
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTitle As New Label
    Friend WithEvents lblLoading As New Label

    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        ' Without a control box there is no close button, so the user cannot dismiss the splash.
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 120)
        Me.Text = "Life Runner"
        lblTitle.Text = "Life Runner"
        lblTitle.Font = New Font(Me.Font.FontFamily, 20, FontStyle.Bold)
        lblTitle.SetBounds(10, 15, 280, 45)
        lblTitle.TextAlign = ContentAlignment.MiddleCenter
        lblLoading.Text = "Loading..."
        lblLoading.SetBounds(10, 70, 280, 30)
        lblLoading.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lblTitle)
        Me.Controls.Add(lblLoading)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' Refresh paints the labels at once instead of waiting for the message loop, so the text
        ' is visible while loading runs.
        Me.Refresh()
    End Sub

End Class
