' Builds a horizontal menu bar on a form. AddMenuItem turns each SkinnedMenuItem into a bar
' button, places it to the right of the previous one, and wires its MouseEnter and Click events to
' this bar. A click opens that button's drop-down list through StartClick. While a list is open,
' moving onto another button switches the open list through SwitchClick; both handlers share
' currentclick. An optional skin image is stretched into a fixed-height background bitmap, which
' is rebuilt whenever the bar is resized.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class SkinnedMenu
    Implements ISkinnedItem
    ''' <summary>
    ''' Last item laid out by Add; the next item is placed to its right.
    ''' </summary>
    Private last As SkinnedMenuItem
    Private mybuttons As SkinnedMenuItemCollection
    ''' <summary>
    ''' Bar button whose list was last opened by StartClick or last entered by the mouse;
    ''' SwitchClick reads it to find the list that may need closing.
    ''' </summary>
    Private currentclick As SkinnedMenuItem
    Private myhigh As Color
    Private myImage As Bitmap
    Private myskin As New Skin
    ''' <summary>
    ''' Height of the generated background bitmap, independent of the control's own Height.
    ''' </summary>
    Private Const BHEIGHT As Integer = 20


    ''' <summary>
    ''' Add copies this form to each item, and bar buttons read its Location when placing their
    ''' lists, so set it before adding items; items added earlier keep the old value.
    ''' </summary>
    Private myContainer As Form
    Public Property ContainerForm() As Form
        Get
            Return Me.myContainer

        End Get
        Set(ByVal Value As Form)
            Me.myContainer = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the control's own colour and exists to satisfy ISkinnable.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)

            MyBase.BackColor = Value

        End Set
    End Property

    ''' <summary>
    ''' Stored only; nothing in this class passes it on to the items.
    ''' </summary>
    Public Property HighLightColor() As System.Drawing.Color Implements ISkinnable.HighLightColor
        Get
            Return myhigh
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.myhigh = Value

        End Set
    End Property
    Public ReadOnly Property MenuItems() As SkinnedMenuItemCollection
        Get
            Return mybuttons
        End Get
    End Property
    Public Property SkinImage() As Image Implements ISkinnedItem.SkinImage
        Get
            Return myImage

        End Get
        Set(ByVal Value As Image)
            myImage = Value
            ' Rebuilds the background at the current width; setting Nothing makes GetPic fail and
            ' return Nothing, which clears the background.
            Me.BackgroundImage = Me.GetPic
        End Set
    End Property
    ''' <summary>
    ''' Behaviour is set to BarButton before Add, so the item paints transparently and opens its
    ''' list below itself; a "-" separator stays MenuItemLine because ItemBehavior ignores the
    ''' change. MouseEnter lets an open list follow the mouse, and Click opens the list.
    ''' </summary>
    Public Sub AddMenuItem(ByVal item As SkinnedMenuItem)
        item.ItemBehavior = SkinnedMenuItem.Behavior.BarButton
        mybuttons.Add(item)
        Me.Add(item)
        AddHandler item.MouseEnter, AddressOf SwitchClick
        AddHandler item.Click, AddressOf StartClick
    End Sub

    ''' <summary>
    ''' Places the item with a 3-pixel gap after the last one, at full bar height. For example, a
    ''' first item 40 wide sits at X 0, the second at X 43, and if the second is 50 wide the third
    ''' goes to X 96. Also gives the item links back to this bar and its form.
    ''' </summary>
    Private Sub Add(ByVal m As SkinnedMenuItem)
        myskin.Add(m.SkinBase, True)
        m.ContainerForm = Me.ContainerForm
        m.containermenu = Me
        m.Font = Me.Font
        If last Is Nothing Then
            m.Location = New Point(0, 0)
        Else
            m.Location = New Point(last.Location.X + last.Width + 3, 0)

        End If
        m.Height = Me.Height
        last = m
        Me.Controls.Add(m)
        m.Refresh()

    End Sub


    ''' <summary>
    ''' Pops up the sender's ContextMenu; the sender must be a Button with a ContextMenu set, or the
    ''' cast or the Show call throws.
    ''' </summary>
    Public Sub OnButtonDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim here As Button = CType(sender, Button)

        ' The point is in the button's own coordinates: just below its bottom-left corner.
        here.ContextMenu.Show(here, New Point(0, here.Height))

    End Sub


    Public Sub New(ByVal thisContainer As Form)
        MyClass.New()
        myContainer = thisContainer


    End Sub
    ''' <summary>
    ''' Loads the skin from a file and builds the background at the width the control has right
    ''' after construction; SizeChanged rebuilds it later.
    ''' </summary>
    Public Sub New(ByVal thisContainer As Form, ByVal skinImagePath As String)
        MyClass.New(thisContainer)
        Me.myImage = Image.FromFile(skinImagePath)
        Me.BackgroundImage = Me.GetPic
    End Sub
    ''' <summary>
    ''' Only reachable through the public constructors, which all supply a form; the item collection
    ''' is created here, before any AddMenuItem call uses it.
    ''' </summary>
    Private Sub New()

        MyBase.New()


        'This call is required by the Windows.Forms Form Designer.

        InitializeComponent()

        mybuttons = New SkinnedMenuItemCollection

    End Sub

    ''' <summary>
    ''' MouseEnter handler for bar buttons. It switches lists only when the recorded button's list
    ''' is showing, so hovering does nothing until a click has opened a list. Either way, the
    ''' entered button becomes currentclick. Entering the same button while its list is open hides
    ''' and reopens that list.
    ''' </summary>
    Public Sub SwitchClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim m As SkinnedMenuItem = CType(sender, SkinnedMenuItem)
        If Not Me.currentclick Is Nothing Then
            If currentclick.ListForm.Visible = True Then
                Me.currentclick.HideList()
                m.ShowList()
            End If
        End If
        Me.currentclick = m

    End Sub
    ''' <summary>
    ''' Click handler: records the button and opens its list; nothing is shown if the button has no
    ''' subitems.
    ''' </summary>
    Public Sub StartClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.currentclick = CType(sender, SkinnedMenuItem)
        CType(sender, SkinnedMenuItem).ShowList()

    End Sub

    Public Function GetRegion() As Region
        ' Passes opaque magenta (255, 0, 255) as the colour argument, the same colour that
        ' convertalpha looks for.
        Return SkinningFunctions.BitmapToRegion(myImage, Color.FromArgb(255, 255, 0, 255))
    End Function
    ''' <summary>
    ''' Stretches myImage to the bar's width by BHEIGHT; a 300-wide bar gets a 300x20 bitmap
    ''' whatever the source size. If myImage is Nothing or Width is 0, the Bitmap or DrawImage call
    ''' throws and the empty Catch makes the function return Nothing.
    ''' </summary>
    Public Function GetPic() As Bitmap
        Try
            Dim skinpic As New Bitmap(Me.Width, SkinnedMenu.BHEIGHT)
            Dim grafix As Graphics = Graphics.FromImage(skinpic)
            grafix.DrawImage(myImage, New Rectangle(0, 0, Me.Width, SkinnedMenu.BHEIGHT))
            grafix.Dispose()
            Return skinpic

        Catch

        End Try
    End Function
    ''' <summary>
    ''' Keeps the background matched to the new width; skipped when no skin image is set.
    ''' </summary>
    Private Sub SkinnedMenu_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Not myImage Is Nothing Then
            Me.BackgroundImage = Me.GetPic

        End If
    End Sub

    ''' <summary>
    ''' Returns a new bitmap of the same size and leaves the input unchanged. Only pixels that
    ''' exactly equal opaque magenta are drawn as magenta with alpha 1; every other pixel is drawn
    ''' in its own colour.
    ''' </summary>
    Public Function convertalpha(ByVal mimage As Bitmap) As Bitmap

        Dim grafix As Graphics
        Dim retbmp As New Bitmap(mimage.Width, mimage.Height)
        grafix = Graphics.FromImage(retbmp)
        Dim xindex, yindex As Integer
        Dim pixelcolor As Color

        For yindex = 0 To mimage.Height - 1
            For xindex = 0 To mimage.Width - 1
                pixelcolor = mimage.GetPixel(xindex, yindex)
                If pixelcolor.Equals(Color.FromArgb(255, 255, 0, 255)) Then
                    Using p As New Pen(Color.FromArgb(1, 255, 0, 255))
                        grafix.DrawLine(p, xindex, yindex, xindex, yindex)
                    End Using
                Else
                    Using p As New Pen(mimage.GetPixel(xindex, yindex))
                        grafix.DrawLine(p, xindex, yindex, xindex, yindex)
                    End Using

                End If
            Next

        Next
        grafix.Dispose()
        Return retbmp
    End Function
    Private mybordercolor As Color
    ''' <summary>
    ''' Stored only; the bar does not draw a border with it.
    ''' </summary>
    Public Property BorderColor() As Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor

        End Get
        Set(ByVal Value As Color)
            mybordercolor = Value

        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the control's own colour and exists to satisfy ISkinnable.
    ''' </summary>
    Public Overrides Property ForeColor() As System.Drawing.Color Implements ISkinnable.ForeColor
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.ForeColor = Value

        End Set
    End Property
    Private myhighlighttextcolor As Color
    Public Property HighlightTextColor() As Color Implements ISkinnable.HighlightTextColor
        Get
            Return myhighlighttextcolor
        End Get
        Set(ByVal Value As Color)
            myhighlighttextcolor = Value
        End Set
    End Property

    Public Property SkinImageFileName() As String Implements ISkinnedItem.SkinImageFileName
        Get


        End Get
        Set(ByVal Value As String)


        End Set
    End Property

    ''' <summary>
    ''' Skin that collects the SkinBase of every item added through Add.
    ''' </summary>
    Public ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
        Get
            Return myskin
        End Get
    End Property
End Class
