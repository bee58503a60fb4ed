Imports System.IO

''' <summary>
''' Options > Select Skin: lists the folders under the install folder's Skins; the chosen one becomes
''' the skin's directory, which reloads its bitmaps and its SkinConfig.xml.
''' </summary>
Public Class SkinSwitcher
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstSkins As New ListBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Private myskin As LRSkin

    Public Sub New(ByVal s As Skinning.Skin)
        MyBase.New()
        ' CType throws InvalidCastException if s is not an LRSkin, so only that skin type can be
        ' passed.
        myskin = CType(s, LRSkin)
        Me.Text = "Select Skin"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(260, 270)
        lstSkins.SetBounds(10, 10, 240, 185)
        btnOK.Text = "OK"
        btnOK.SetBounds(95, 205, 75, 25)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(175, 205, 75, 25)
        btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {lstSkins, btnOK, btnCancel})
        ' Each subfolder of the Skins folder is one entry, listed by name; GetDirectories throws
        ' if that folder is missing.
        For Each d As DirectoryInfo In New DirectoryInfo(Life_Runner.LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Skins").GetDirectories()
            lstSkins.Items.Add(d.Name)
            ' The entry for the current skin is preselected, so OK with no change reapplies the
            ' current skin.
            If d.Name = myskin.SkinDirectory.Name Then lstSkins.SelectedIndex = lstSkins.Items.Count - 1
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, lstSkins.DoubleClick
        If lstSkins.SelectedItem Is Nothing Then Exit Sub
        ' The path is rebuilt the same way as in the listing, and the SkinDirectory setter does
        ' the saving and reloading.
        myskin.SkinDirectory = New DirectoryInfo(Life_Runner.LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Skins\" & CStr(lstSkins.SelectedItem))
        ' btnOK has no DialogResult of its own, so with no selection the dialog stays open.
        ' Setting it here closes the dialog.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
