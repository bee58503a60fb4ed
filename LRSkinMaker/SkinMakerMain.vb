' Adds a skinned menu item to the host's options menu and opens a modal SkinMaker dialog when it
' is clicked; Initialize must run before Dispose, which uses the stored base form to remove the
' item.
Imports Life_Runner.Plugin
<LRPlugin("Skin Maker", "Generate a basic color themed skin for Life Runner", "TelsaLin")> _
Public Class SkinMakerMain
    Implements Life_Runner.Plugin.IExtension
    Private mymenuitem As New Skinning.SkinnedMenuItem("Create New Skin")
    Private mybaseform As ILRControlForm
    Public Sub Initialize(ByVal params As CCParams) Implements IExtension.Initialize
        AddHandler mymenuitem.Click, AddressOf Me.Click
        params.BaseForm.OptionsMenu.AddSkinnedMenuItem(mymenuitem)
        mybaseform = params.BaseForm
    End Sub

    Public Sub SetOptions() Implements IExtension.SetOptions

    End Sub

    Public Sub Dispose() Implements IExtension.Dispose
        mybaseform.OptionsMenu.RemoveSkinnedMenuItem(mymenuitem)
        mymenuitem.Dispose()
    End Sub

    Public Sub Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only clicks from this plugin's own menu item open the dialog.
        If sender Is mymenuitem Then
            Dim skinMakerForm As New SkinMaker
            skinMakerForm.ShowDialog()
        End If
    End Sub
End Class
