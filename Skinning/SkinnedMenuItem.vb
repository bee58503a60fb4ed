' Draws one menu entry in one of three styles: a transparent bar button on a SkinnedMenu, an item
' inside a drop-down list, or a separator line when the text is "-". Each item owns a
' SkinnedMenuList that shows its subitems. The add, insert and remove methods keep MenuItems and
' that list in step, and the colour setters pass their values on to the list. ShowList places the
' list below a bar button or to the right of a list item, relative to ContainerForm, and shows it
' only when subitems exist. OnPaint measures the text on every paint and widens the item to fit
' the gutter, text and submenu arrow.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class SkinnedMenuItem
    Implements ISkinnedItem

    ''' <summary>
    ''' Raised from OnClick before the ordinary Click handlers run.
    ''' </summary>
    Friend Event FirstClick(ByVal sender As Object, ByVal e As EventArgs)
    Private myimage As Bitmap
    ''' <summary>
    ''' True while the mouse is over the item; OnPaint then draws the hover highlight.
    ''' </summary>
    Private selected As Boolean = False
    Private myselectable As Boolean
    Private myhighlightcolor As Color
    Friend Enum Behavior
        BarButton
        MenuItem
        MenuItemLine
    End Enum
    ''' <summary>
    ''' Default for new items; SkinnedMenu and the add and insert methods change it, except once it
    ''' is MenuItemLine.
    ''' </summary>
    Private mybehavior As Behavior = Behavior.MenuItem
    Private mysubitems As New SkinnedMenuItemCollection
    Private myContainer As Form
    ''' <summary>
    ''' Drop-down list that shows this item's subitems.
    ''' </summary>
    Private mylist As New SkinnedMenuList
    ''' <summary>
    ''' Colour requested through BackColor, kept apart from the base colour so bar buttons can stay
    ''' transparent.
    ''' </summary>
    Private bcolor As Color = Color.Gray
    Private myHTextColor As Color = Color.White
    ''' <summary>
    ''' Set by SkinnedMenu.Add; only bar buttons read it, when positioning their list.
    ''' </summary>
    Friend containermenu As SkinnedMenu

    Public Property IconImage() As Bitmap
        Get
            Return myiconimage
        End Get
        Set(ByVal Value As Bitmap)
            myiconimage = Value

        End Set
    End Property
    Public Overrides Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
        Get
            Return bcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            bcolor = Value

            ' Uses the behaviour at the moment of the set, so a colour set before the item becomes
            ' a bar button also reaches the base control.
            If mybehavior = Behavior.BarButton Then
                MyBase.BackColor = Color.Transparent

            Else
                MyBase.BackColor = Value
            End If

        End Set
    End Property

    Private mychecked As Boolean
    Public Property Checked() As Boolean
        Get
            Return mychecked
        End Get
        Set(ByVal Value As Boolean)
            mychecked = Value

        End Set
    End Property

    ''' <summary>
    ''' Read by SkinnedMenu.SwitchClick to see whether this item's list is open.
    ''' </summary>
    Friend ReadOnly Property ListForm() As SkinnedMenuList
        Get

            Return mylist
        End Get
    End Property
    Public Property ContainerForm() As Form
        Get
            Return myContainer
        End Get
        Set(ByVal Value As Form)
            myContainer = Value

        End Set
    End Property
    Public ReadOnly Property MenuItems() As SkinnedMenuItemCollection
        Get
            Return mysubitems
        End Get
    End Property

    ''' <summary>
    ''' Designer constructor; adds the item to the component container.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub
    Private Sub New()
        MyBase.New()
        ' we write to the backcolor property to create a transparent background with windows-drawn text
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()
        Me.mybehavior = Behavior.MenuItem
        Me.Size = New Size(40, 20)
        MyBase.BackColor = Color.Transparent
        ' Copies the highlight colour as it stands now; later changes reach the list through the
        ' HighLightColor setter.
        mylist.HighLightColor = Me.HighLightColor
        ' Registers this item and its list's Skin in this item's own Skin.
        myskin.Add(Me)
        myskin.Add(mylist.SkinBase, True)


    End Sub


    ''' <summary>
    ''' Builds the item through the text constructor, so "-" yields a separator, then hooks the
    ''' callback to its Click and appends the item.
    ''' </summary>
    Public Function AddSkinnedMenuItem(ByVal text As String, ByVal clickcallback As EventHandler) As SkinnedMenuItem
        Dim m As SkinnedMenuItem = GetNewItem(text, clickcallback)
        AddSkinnedMenuItem(m)
        Return m
    End Function

    Private Function GetNewItem(ByVal text As String, ByVal callback As EventHandler)
        Dim m As New SkinnedMenuItem(text)
        AddHandler m.Click, callback
        Return m
    End Function

    Public Sub AddSkinnedMenuItem(ByVal m As SkinnedMenuItem)


        ' Has no effect on separators, because ItemBehavior ignores changes once an item is
        ' MenuItemLine.
        m.ItemBehavior = Behavior.MenuItem
        mysubitems.Add(m)

        ' MenuItems and the list must hold the same items in the same order; Insert relies on this
        ' to use one index for both.
        mylist.AddSkinnedMenuItem(m)


    End Sub
    ''' <summary>
    ''' Same as the Add overload, but places the new item at index in both MenuItems and the list.
    ''' </summary>
    Public Function InsertSkinnedMenuitem(ByVal index As Integer, ByVal text As String, ByVal ClickCallback As [Delegate]) As SkinnedMenuItem


        Dim m As SkinnedMenuItem = GetNewItem(text, ClickCallback)

        InsertSkinnedMenuitem(index, m)
        Return m


    End Function


    ''' <summary>
    ''' Like AddSkinnedMenuItem, but at index in both MenuItems and the list.
    ''' </summary>
    Public Sub InsertSkinnedMenuitem(ByVal index As Integer, ByVal s As SkinnedMenuItem)
        s.ItemBehavior = Behavior.MenuItem
        mysubitems.Insert(index, s)
        mylist.InsertSkinnedMenuItem(index, s)
    End Sub
    Public Sub RemoveSkinnedMenuItem(ByVal item As SkinnedMenuItem)
        mysubitems.Remove(item)
        mylist.RemoveSkinnedMenuItem(item)
    End Sub
    ''' <summary>
    ''' Once an item is MenuItemLine, every later set is ignored, so separators keep drawing as
    ''' lines after they are added to a bar or list.
    ''' </summary>
    Friend Property ItemBehavior() As Behavior
        Get
            Return Me.mybehavior
        End Get
        Set(ByVal Value As Behavior)
            If mybehavior = Behavior.MenuItemLine Then

            Else
                Me.mybehavior = Value
            End If

        End Set
    End Property

    Public Property HighLightColor() As System.Drawing.Color Implements ISkinnable.HighLightColor
        Get
            Return myhighlightcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlightcolor = Value
            mylist.HighLightColor = Me.HighLightColor

        End Set
    End Property
    Public Sub New(ByVal text As String)
        Me.New()
        Me.Text = text
        If Me.Text = "File" Then

            Trace.WriteLine("Stop now")
        End If
        ' Runs after Me.New has set MenuItem, so the text "-" turns the item into a separator.
        If Me.Text = "-" Then
            Me.mybehavior = Behavior.MenuItemLine
        End If

    End Sub


    Sub New(ByVal text As String, ByVal filepath As String)
        MyClass.New(text)
        Me.Width = text.Length + Font.Size
        myimage = Image.FromFile(filepath)

    End Sub
    ''' <summary>
    ''' The image becomes the skin stretched over the whole background.
    ''' </summary>
    Sub New(ByVal text As String, ByVal simage As Image)
        MyClass.New(text)
        myimage = simage

    End Sub

    ''' <summary>
    ''' Base painting reads the overridden BackColor, which returns bcolor. For bar buttons, bcolor
    ''' is therefore swapped to Transparent around that call and restored afterwards, so the stored
    ''' colour survives. The skin image, if set, is then stretched over the whole item.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        If Me.mybehavior = Behavior.BarButton Then
            Dim c As Color = bcolor
            Me.bcolor = Color.Transparent
            MyBase.OnPaintBackground(pevent)
            Me.bcolor = c

        Else
            MyBase.OnPaintBackground(pevent)

        End If


        If Not myimage Is Nothing Then
            pevent.Graphics.DrawImage(myimage, New Rectangle(0, 0, Me.Width, Me.Height))
        End If

    End Sub
    Private myiconimage As Bitmap = Nothing

    ''' <summary>
    ''' Worked example: a 20-high list item with subitems whose text measures 50 wide needs 20 + 50
    ''' + 10 = 80, so a 40-wide item grows to 80. The icon then sits at (2, 2) at 16x16, the arrow
    ''' spans X 70 to 78, and the text starts at X 19.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim sz As SizeF
        sz = e.Graphics.MeasureString(Me.Text, Font)
        Dim mtextcolor As Color = Me.ForeColor

        ''''''''''''here is where we figure out how we draw our background, solid color or fillrectangle

        If Me.mybehavior <> Behavior.BarButton Then
            '' draw normally if this is a menu item

            e.Graphics.FillRectangle(New SolidBrush(Me.bcolor), New Rectangle(0, 0, Me.Width, Me.Height))
            ' Tinted 20-pixel strip on the left, where the check mark or icon goes.
            e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(100, Me.myhighlightcolor.R, Me.myhighlightcolor.G, Me.myhighlightcolor.B)), New Rectangle(0, 0, 20, Me.Height))
        End If

        ' Separators skip text, icon and arrow and draw only a 2-pixel line at Height \ 2 - 1,
        ' which is Y 9 on a 20-high item.
        If Me.mybehavior <> Behavior.MenuItemLine Then
            Dim mwidth As Integer = 0
            Dim msubitemwidth As Integer = 0
            ' Only list items reserve the 20-pixel gutter and the arrow space; bar buttons use
            ' neither.
            If Me.mybehavior = Behavior.MenuItem Then
                mwidth = 20


                If MenuItems.Count > 0 Then
                    msubitemwidth = 10
                End If
            End If
            ' check the size each time we draw it. I'd rather not do this but its less expensive than adding extra events.
            If sz.Width > Me.Width - mwidth - msubitemwidth Then
                ' Width only ever grows here; shorter text leaves the item at its current width.
                Me.Width = sz.Width + mwidth + msubitemwidth
            End If

            ' A check mark takes priority over the icon; its two lines form a tick inside the
            ' gutter.
            If Me.Checked = True Then
                Dim p As New Pen(Me.ForeColor, 2)
                e.Graphics.DrawLine(p, 1, 10, 4, 14)
                e.Graphics.DrawLine(p, 4, 14, 12, 6)
            ElseIf Not Me.myiconimage Is Nothing Then

                e.Graphics.DrawImage(myiconimage, 2, (Me.Height - 16) \ 2, 16, 16)

            End If
            ' msubitemwidth is nonzero only for list items, so bar buttons with subitems get no
            ' arrow.
            If Me.MenuItems.Count > 0 And msubitemwidth > 0 Then
                e.Graphics.FillPolygon(New SolidBrush(Me.ForeColor), New Point() {New Point(Me.Width - 10, 3), New Point(Me.Width - 2, Me.Height / 2), New Point(Me.Width - 10, Me.Height - 3)})


            End If
            ' The hover tint and border are drawn over the gutter and icon but under the text,
            ' which switches to HighlightTextColor.
            If selected = True Then

                mtextcolor = myHTextColor
                e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(100, Me.myhighlightcolor.R, Me.myhighlightcolor.G, Me.myhighlightcolor.B)), New Rectangle(0, 0, Me.Width, Me.Height))
                e.Graphics.DrawRectangle(New Pen(Me.HighLightColor), New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))

            End If
            ' X is mwidth - 1, so the text starts at 19 in list items and at -1 on bar buttons; Y
            ' centres the measured text height.
            e.Graphics.DrawString(Me.Text, Font, New SolidBrush(mtextcolor), mwidth - 1, (Me.Height - sz.Height) / 2)
        Else
            ''FILL LINE
            e.Graphics.DrawLine(New Pen(Me.ForeColor, 2), 0, Me.Height \ 2 - 1, Me.Width, Me.Height \ 2 - 1)

        End If

    End Sub

    ''' <summary>
    ''' Hover state only; SkinnedMenu also handles MouseEnter on bar buttons to switch the open
    ''' list.
    ''' </summary>
    Private Sub SkinnedMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        selected = True
        Me.Refresh()
    End Sub

    Private Sub SkinnedMenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        selected = False
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Not wired by Handles; it runs through ShowList, which passes Nothing for both arguments. A
    ''' bar button places its list just under itself: with the form at (100, 50), the menu at (0, 0)
    ''' and a 20-high button at (43, 0), the list goes to (143, 70). A list item places its list at
    ''' its own right edge. Nothing happens without subitems.
    ''' </summary>
    Private Sub SkinnedMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.MenuItems.Count > 0 Then
            Select Case Me.mybehavior
                Case Behavior.BarButton
                    mylist.Location = New System.Drawing.Point(Me.ContainerForm.Location.X + Me.containermenu.Location.X + Me.Location.X, Me.ContainerForm.Location.Y + Me.containermenu.Location.Y + Me.Location.Y + Me.Height)
                Case Behavior.MenuItem
                    mylist.Location = New System.Drawing.Point(Me.ContainerForm.Location.X + Me.Location.X + Me.Width, Me.ContainerForm.Location.Y + Me.Location.Y)
            End Select
            mylist.Show()
        End If

    End Sub

    Friend Sub HideList()
        mylist.Hide()


    End Sub
    Friend Sub ShowList()
        ' Sets TopMenu on the list, then runs the click logic that positions and shows it.
        mylist.TopMenu = True
        Me.SkinnedMenuItem_Click(Nothing, Nothing)

    End Sub


    Private mybordercolor As Color
    ''' <summary>
    ''' Also copied to the list so the drop-down uses the same border colour.
    ''' </summary>
    Public Property BorderColor() As Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor

        End Get
        Set(ByVal Value As Color)
            mybordercolor = Value
            mylist.BorderColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Also copied to the list so the drop-down uses the same text colour.
    ''' </summary>
    Public Overrides Property ForeColor() As Color Implements ISkinnable.ForeColor
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
            Me.mylist.ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Also copied to the list so its items highlight text the same way.
    ''' </summary>
    Public Property HighlightTextColor() As Color Implements ISkinnable.HighlightTextColor
        Get
            Return myHTextColor
        End Get
        Set(ByVal Value As Color)
            myHTextColor = Value
            mylist.HighlightTextColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the image does not repaint; the new image appears on the next background paint.
    ''' </summary>
    Public Property SkinImage() As Image Implements ISkinnedItem.SkinImage
        Get
            Return myimage
        End Get
        Set(ByVal Value As Image)
            myimage = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the path; nothing here loads an image from it.
    ''' </summary>
    Public Property SkinImageFileName() As String Implements ISkinnedItem.SkinImageFileName
        Get
            Return imagepath

        End Get
        Set(ByVal Value As String)
            imagepath = Value
        End Set
    End Property
    ''' <summary>
    ''' FirstClick is raised before base OnClick, so its handlers run ahead of every Click handler,
    ''' including callbacks added by GetNewItem.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        RaiseEvent FirstClick(Me, New EventArgs)
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' Holds this item and its list's Skin; SkinnedMenu.Add adds it to the bar's Skin.
    ''' </summary>
    Public ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
        Get
            Return myskin

        End Get
    End Property

    Private imagepath As String

    Private myskin As New Skin

End Class
