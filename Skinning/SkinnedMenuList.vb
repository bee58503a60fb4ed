''' <summary>
''' A form that stacks SkinnedMenuItem controls vertically inside a one-pixel border and hides
''' itself when a leaf item is clicked. Add places each item below the last one placed and grows the
''' client area. Reset clears the controls and replays Add over myitems in order without attaching
''' handlers again. Clicking an item with sub-items opens that item's own list. Clicking a leaf
''' hides this list and raises HideYourself. A parent list receives that event in HideMyself and
''' closes in turn unless the mouse is over it, so a whole chain of open lists folds up.
''' </summary>
Public Class SkinnedMenuList
    Inherits System.Windows.Forms.Form
    Implements ISkinnedItem

    ''' <summary>
    ''' Holds the item order. The form's Controls are rebuilt from this list by Reset.
    ''' </summary>
    Friend myitems As New SkinnedMenuItemCollection
    Private myhighlightcolor As Color
    Private myhighlighttextcolor As Color
    Private mybordercolor As Color
    Private myskin As New Skin
    ''' <summary>
    ''' The item placed most recently. The next item is put directly below it, and Nothing makes the
    ''' next item the first one.
    ''' </summary>
    Private last As SkinnedMenuItem
    Private maxwidth As Integer 'contains the maximum width of items in the menu
    ''' <summary>
    ''' Starts True. SwitchClick sets it to False only when a leaf item is clicked.
    ''' </summary>
    Friend DontHide As Boolean = True
    ''' <summary>
    ''' When True, losing activation hides the list (see OnDeactivate).
    ''' </summary>
    Private mytopmenu As Boolean
    Public Event HideYourself As HideYourselfEventHandler
    ''' <summary>
    ''' The item clicked last. Its open child list is hidden before the next click is handled.
    ''' </summary>
    Private currentclick As SkinnedMenuItem
    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Starts at two pixels for the top and bottom border lines. Add then grows the client
        ' height by each item's height.
        Me.Height = 2
        Me.HighLightColor = Color.Black
        ' Registers the form itself in myskin. Add later passes each item's skin to myskin as
        ' well.
        myskin.Add(Me)

    End Sub
    Public Sub New(ByVal menuitems As SkinnedMenuItemCollection)
        ' Runs the parameterless setup first, so the border height and skin exist before the items
        ' are added.
        Me.New()
        ' Going through AddSkinnedMenuItem gives each item this form as its container, attaches
        ' the click handlers and records the item in myitems.
        For Each item As SkinnedMenuItem In menuitems
            AddSkinnedMenuItem(item)
        Next
    End Sub
    Property TopMenu() As Boolean
        Get
            Return mytopmenu
        End Get
        Set(ByVal Value As Boolean)
            mytopmenu = Value
        End Set
    End Property
    Property HighLightColor() As Color Implements ISkinnable.HighLightColor
        Get
            Return myhighlightcolor
        End Get
        Set(ByVal Value As Color)
            myhighlightcolor = Value
        End Set
    End Property
    Private Sub SkinnedMenuList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Re-lays out every item from myitems. It passes create False so handlers are not attached
    ''' twice and items are not added to the list again.
    ''' </summary>
    Friend Sub Reset()
        Me.Controls.Clear()
        ' Clearing last makes the first replayed item land at (1,1) again. Setting maxwidth to
        ' Nothing stores 0.
        last = Nothing
        maxwidth = Nothing
        Me.Width = 2
        Me.Height = 2
        For Each b As SkinnedMenuItem In myitems
            ' create is False because the items are already in myitems and already have handlers.
            Me.Add(b, False)
        Next
    End Sub
    Public Sub AddSkinnedMenuItem(ByVal m As SkinnedMenuItem)
        m.ContainerForm = Me
        Me.Add(m, True)
    End Sub
    ''' <summary>
    ''' Places m one pixel in from the left edge, either at the top or right under the last item.
    ''' The width only ever grows to fit the widest item. For example, with two items 20 pixels
    ''' high, the first sits at y 1, the second at y 21, and the client height grows by 40 in total.
    ''' </summary>
    Private Overloads Sub Add(ByVal m As SkinnedMenuItem, ByVal create As Boolean)
        '=========
        if last is nothing then
            Me.ClientSize = New Size(m.Width + 1, Me.ClientSize.Height)
            m.Location = New Point(1, 1)
            maxwidth = m.Width - 2
        else
            ' A narrower item leaves the width unchanged. onactivated later stretches every item
            ' to the form width.
            if m.Width > Me.ClientSize.Width then
                Me.ClientSize = New Size(m.Width, Me.ClientSize.Height)
                maxwidth = m.Width
            end if
            m.Location = New Point(1, last.Location.Y + last.Height)
        End If
        ' Handlers are attached only on the first add, so Reset's replays don't make one click
        ' fire twice. m.ListForm must already exist here.
        If create Then
            AddHandler m.FirstClick, AddressOf Me.SwitchClick
            AddHandler m.ListForm.HideYourself, AddressOf Me.HideMyself
        End If
        '=========
        myskin.Add(m.SkinBase, True)
        m.Font = Me.Font
        If create Then myitems.Add(m)
        Me.Controls.Add(m)
        last = m
        m.Refresh()
        ' The height grows only after m is placed, so the next item's y is taken from last's
        ' position and height.
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + m.Height)
    End Sub
    Public Sub RemoveSkinnedMenuItem(ByVal m As SkinnedMenuItem)
        myitems.Remove(m)
        ' Reset re-lays out the remaining items so no gap is left where m was.
        Reset()
    End Sub
    Public Sub InsertSkinnedMenuItem(ByVal index As Integer, ByVal m As SkinnedMenuItem)
        ' Added first for its container form and handlers, then moved to index.
        AddSkinnedMenuItem(m)
        myitems.Remove(m)
        myitems.Insert(index, m)
        ' Needed because Add placed m at the bottom. Reset puts it at its new position in the list
        ' order.
        Reset()
    End Sub
    Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
        ' Only a top menu hides itself on deactivation. A list with an open child list has TopMenu
        ' set to False by SwitchClick, so handing focus to the child doesn't close it.
        If TopMenu Then
            RaiseEvent HideYourself(Me, New EventArgs)
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Handles every item's FirstClick. An item with sub-items keeps this list open and shows its
    ''' own list. A leaf hides this list and raises HideYourself, so parent lists close through
    ''' HideMyself.
    ''' </summary>
    Private Sub SwitchClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim b As SkinnedMenuItem = sender
        If currentclick IsNot Nothing AndAlso currentclick.ListForm.Visible Then currentclick.HideList()
        If b.MenuItems.Count > 0 Then
            DontHide = True
            TopMenu = False
            b.ShowList()
        Else
            TopMenu = True
            DontHide = False
            Me.Hide()
            RaiseEvent HideYourself(Me, e)
        End If
        currentclick = sender
    End Sub
    Private Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim b As SkinnedMenuItem = sender
        If b.MenuItems.Count = 0 Then
            Me.Hide()
            RaiseEvent HideYourself(Me, e)
        End If
    End Sub
    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
        ' Width - 1 and Height - 1 keep the one-pixel pen inside the form, because DrawRectangle
        ' covers one pixel more than the given size.
        pevent.Graphics.DrawRectangle(New Pen(BorderColor), New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
    End Sub
    ''' <summary>
    ''' Makes every item span the form minus one border pixel on each side. For example, a form 100
    ''' wide sets each item to 98. An item wider than the form first widens the form to that item's
    ''' width plus 2.
    ''' </summary>
    Protected Overrides Sub onactivated(ByVal e As EventArgs)
        For Each m As SkinnedMenuItem In Me.Controls
            m.Refresh()
            If m.Width > Me.Width Then Me.Width = m.Width + 2
            m.Width = Me.Width - 2
        Next
        MyBase.OnActivated(e)
    End Sub
    ''' <summary>
    ''' Receives HideYourself from a child list. If the mouse is strictly inside this form's screen
    ''' bounds, the list stays open. Otherwise it hides and raises its own HideYourself, so the
    ''' closing passes on up the chain.
    ''' </summary>
    Private Sub HideMyself(ByVal sender As Object, ByVal e As EventArgs)
        If MousePosition.X > Me.Location.X And MousePosition.X < Me.Location.X + Me.Width And MousePosition.Y > Me.Location.Y And MousePosition.Y < Me.Location.Y + Me.Height Then
        Else
            Me.Hide()
            RaiseEvent HideYourself(Me, e)
        End If
    End Sub
    Public Overrides Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.BackColor = Value
        End Set
    End Property
    Property BorderColor() As System.Drawing.Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mybordercolor = Value
        End Set
    End Property
    Public Overrides Property ForeColor() As System.Drawing.Color Implements ISkinnable.ForeColor
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.ForeColor = Value
        End Set
    End Property
    Property HighlightTextColor() As System.Drawing.Color Implements ISkinnable.HighlightTextColor
        Get
            Return myhighlighttextcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlighttextcolor = Value
        End Set
    End Property
    Public Delegate Sub HideYourselfEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Property SkinImage() As System.Drawing.Image Implements ISkinnedItem.SkinImage
        Get

        End Get
        Set(ByVal Value As System.Drawing.Image)

        End Set
    End Property

    Property SkinImageFileName() As String Implements ISkinnedItem.SkinImageFileName
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
        Get
            Return myskin
        End Get
    End Property
End Class
