Imports eSellerate = ESELLERATECONTROL300Lib

''' <summary>
''' "I already registered": asks for the user name and serial number and checks them with the
''' same licence call Main uses. Only a valid answer stores them in the config.
''' </summary>
Public Class Register
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblName As New Label
    Friend WithEvents txtName As New TextBox
    Friend WithEvents lblSerial As New Label
    Friend WithEvents txtSerial As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    ''' <summary>
    ''' Becomes True only after a valid serial. Cancel or closing the window leaves it False.
    ''' </summary>
    Private registered As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.Text = "Register Life Runner"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(320, 150)
        lblName.Text = "User Name"
        lblName.SetBounds(10, 15, 90, 20)
        txtName.SetBounds(100, 12, 210, 20)
        lblSerial.Text = "Serial Number"
        lblSerial.SetBounds(10, 45, 90, 20)
        txtSerial.SetBounds(100, 42, 210, 20)
        btnOK.Text = "Register"
        btnOK.SetBounds(150, 80, 75, 25)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(235, 80, 75, 25)
        btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {lblName, txtName, lblSerial, txtSerial, btnOK, btnCancel})
    End Sub

    Public Function ShowRegister() As Boolean
        ' ShowDialog blocks until the form closes, so registered is final when it is returned.
        ShowDialog()
        Return registered
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim loader As New eSellerate.eSellerClass()
        ' Only a result of -1 counts as invalid; any other result is accepted. The arguments are
        ' the serial, the user name, an empty string and the publisher key.
        If loader.ValidateSerialNumber(txtSerial.Text, txtName.Text, "", "PUBLISHER_KEY_PLACEHOLDER") = -1 Then
            MsgBox("The serial number is not valid.", MsgBoxStyle.Exclamation, "Life Runner")
        Else
            ' Name and serial are saved in the current config, and the shared MainModule flag is
            ' set.
            Life_Runner.LRConfig.Config.CurrentConfig.Username = txtName.Text
            Life_Runner.LRConfig.Config.CurrentConfig.ProductKey = txtSerial.Text
            MainModule.Registered = True
            registered = True
        End If
        ' Close runs on both branches, so a rejected serial also ends the dialog, and the user
        ' must reopen it to try again.
        Me.Close()
    End Sub

End Class
