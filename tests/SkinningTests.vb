Imports Skinning

Public Class SkinningTests

    <Fact>
    Public Sub MenuItemListsSubItemsAndSkinPushesColours()
        Dim file As New SkinnedMenuItem("File")
        Dim clicked As Boolean = False
        Dim open As SkinnedMenuItem = file.AddSkinnedMenuItem("Open", Sub(sender, e) clicked = True)
        file.AddSkinnedMenuItem(New SkinnedMenuItem("Exit"))
        Assert.Equal(2, file.MenuItems.Count)
        Assert.Same(open, file.MenuItems(0))
        Assert.Equal("Exit", file.MenuItems(1).Text)

        Dim s As New Skin
        s.Add(file, False)
        s.ForeColor = Color.Red
        s.HighLightColor = Color.Blue
        Assert.Equal(Color.Red, file.ForeColor)
        Assert.Equal(Color.Blue, file.HighLightColor)
        Dim late As New SkinnedMenuItem("Late")
        s.Add(late, True)
        Assert.Equal(Color.Red, late.ForeColor)
    End Sub

End Class
