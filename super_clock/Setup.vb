' Lets the user pick a file through a standard open dialog and turns the chosen path into a "File
' Opener" script command. The command's description says the file opens with its default program.
Imports System.Windows.Forms

Public Class Setup
    Inherits Life_Runner.Plugin.ScriptOptionControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        Dim file As New OpenFileDialog
        If file.ShowDialog() = DialogResult.OK Then
            txtfile.Text = file.FileName
        End If
    End Sub

    Public Overrides Function GetCommand() As Life_Runner.Plugin.ScriptCommand
        ' Returning Nothing means no command is built while the path box is empty.
        If txtfile.Text = "" Then
            MsgBox("You must select a file to open")
            Return Nothing
        End If
        Dim command As New Life_Runner.Plugin.ScriptCommand("File Opener", txtfile.Text)
        command.UserDescription = "Opening file " & txtfile.Text & " with default program"
        Return command
    End Function
End Class
