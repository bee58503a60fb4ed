''' <summary>
''' Help > About: the program's name and version and the registration state.
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As New Label
    Friend WithEvents btnOK As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = "About Life Runner"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(320, 170)
        Dim config As Life_Runner.LRConfig.ConfigClass = Life_Runner.LRConfig.Config.CurrentConfig
        ' Shows the full version string, whereas the FrmMain title keeps only the major and minor
        ' parts.
        Dim info As String = "Life Runner" & ControlChars.CrLf & "Version " & Application.ProductVersion & ControlChars.CrLf & ControlChars.CrLf
        If MainModule.Registered Then
            info &= "Registered to: " & config.Username & ControlChars.CrLf & "Serial Number: " & config.ProductKey
        Else
            info &= "Unregistered"
        End If
        lblInfo.Text = info
        ' The label ends at y=105, leaving a 5-pixel gap above the button at y=110. The 320-wide
        ' client leaves 10 pixels on each side.
        lblInfo.SetBounds(10, 10, 300, 95)
        btnOK.Text = "OK"
        btnOK.SetBounds(235, 110, 75, 25)
        ' Setting DialogResult closes the modal dialog that ShowAbout opens, with no Click handler
        ' needed; AcceptButton lets Enter do the same.
        btnOK.DialogResult = DialogResult.OK
        Me.AcceptButton = btnOK
        Me.Controls.AddRange(New Control() {lblInfo, btnOK})
    End Sub

End Class
