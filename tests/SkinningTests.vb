Imports System.Reflection
Imports Skinning

Public Class SkinningTests

    <Fact>
    Public Sub MenuItemListsSubItemsAndSkinPushesColours()
        Dim file As New SkinnedMenuItem("File")
        Dim clicked As Boolean = False
        ' The overload that takes text and a handler returns the item it creates, so the caller
        ' can keep a reference to it.
        Dim open As SkinnedMenuItem = file.AddSkinnedMenuItem("Open", Sub(sender, e) clicked = True)
        file.AddSkinnedMenuItem(New SkinnedMenuItem("Exit"))
        Assert.Equal(2, file.MenuItems.Count)
        Assert.Same(open, file.MenuItems(0))
        Assert.Equal("Exit", file.MenuItems(1).Text)

        Dim s As New Skin
        ' Colours set on the skin afterwards reach every item added to it. With False, nothing is
        ' applied at the time of adding.
        s.Add(file, False)
        s.ForeColor = Color.Red
        s.HighLightColor = Color.Blue
        Assert.Equal(Color.Red, file.ForeColor)
        Assert.Equal(Color.Blue, file.HighLightColor)
        Dim late As New SkinnedMenuItem("Late")
        ' Passing True gives the late item the skin's current colours at once, with no need to set
        ' them again.
        s.Add(late, True)
        Assert.Equal(Color.Red, late.ForeColor)
    End Sub

    <Fact>
    Public Sub InsertedItemIsListedAndItsClickClosesTheList()
        Dim file As New SkinnedMenuItem("File")
        Dim print As New SkinnedMenuItem("Print")
        Dim clicked As Boolean = False
        AddHandler print.Click, Sub(sender, e) clicked = True
        ' The insert at index 0 comes before Exit is added, so the list reads Print, Exit.
        file.InsertSkinnedMenuitem(0, print)
        file.AddSkinnedMenuItem(New SkinnedMenuItem("Exit"))
        Assert.Equal(New String() {"Print", "Exit"}, file.MenuItems.Cast(Of SkinnedMenuItem).Select(Function(m) m.Text).ToArray())
        Dim list As Form = print.ContainerForm
        ' Both sub-items share one drop-down list form, the parent's container.
        Assert.Same(file.MenuItems(1).ContainerForm, list)
        list.Show()
        ' OnClick is protected, so reflection raises Click the way a real click would, running
        ' both the test handler and the item's own closing of the list.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(print, New Object() {EventArgs.Empty})
        Assert.True(clicked)
        Assert.False(list.Visible)
        list.Dispose()
    End Sub

    <Fact>
    Public Sub EdgeDragsResizeTheFormFromItsOwnThread()
        ' Another thread's use of the form then throws, as .NET does under a debugger.
        Control.CheckForIllegalCrossThreadCalls = True
        Using f As New SkinnedForm
            Dim press As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
            ' Each call passes the same left-button press at client point (0,0); the form's edge
            ' test relies on Cursor.Position instead.
            Dim mouse As Action(Of String) = Sub(name) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {press})
            Try
                f.StartPosition = FormStartPosition.Manual
                f.Location = New Point(100, 100)
                f.Show()
                Application.DoEvents()
                Dim width As Integer = f.Width
                ' The cursor hovers at fromX, 50 px below the form's top, and the button is
                ' pressed. The cursor then moves to toX, and messages are pumped for up to one
                ' second until the width changes.
                Dim drag As Action(Of Integer, Integer) = Sub(fromX, toX)
                                                              Cursor.Position = New Point(fromX, 150)
                                                              mouse("OnMouseMove")
                                                              mouse("OnMouseDown")
                                                              Cursor.Position = New Point(toX, 150)
                                                              Dim until As Date = Date.Now.AddSeconds(1)
                                                              While f.Width = width AndAlso Date.Now < until
                                                                  Application.DoEvents() : Threading.Thread.Sleep(10)
                                                              End While
                                                          End Sub
                ' The left edge does not resize: the form keeps its size.
                drag(101, 40)
                mouse("OnMouseUp")
                Assert.Equal(width, f.Width)
                ' The form follows the cursor before the button is let go.
                drag(100 + width - 1, 100 + width + 60)
                Assert.Equal(width + 60, f.Width)
            Finally
                ' Releasing the button and switching the cross-thread check back off keeps later
                ' tests clear of both.
                mouse("OnMouseUp")
                Control.CheckForIllegalCrossThreadCalls = False
            End Try
        End Using
    End Sub

End Class
