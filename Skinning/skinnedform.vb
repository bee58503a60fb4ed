' Gives a form a custom frame: a skinned title bar and menu are stacked at the top of the base
' form, and an inner panel fills the rest of the client area and takes controls, client size and
' dock padding through shadowed members. Mouse handlers on the title bar drag the form. Margin
' tests compare the cursor with the base padding to pick a resize cursor and edge. A mouse-down
' starts a 50 ms timer that sizes the form toward the cursor; mouse-up applies the final size,
' lays out the panel, bar and menu, and raises DoneResizing.
Imports System.Timers

Partial Public Class SkinnedForm
   Implements ISkinnedItem

   ''' <summary>
   ''' Raised at the end of each resizecontrols pass: after maximizing, when a drag resize ends, and
   ''' on any resize that happens while no drag is under way.
   ''' </summary>
   Public Event DoneResizing(ByVal sender As Object, ByVal e As EventArgs)

   Private Declare Auto Function GetDC Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr
   Private Declare Auto Function InvalidateRect Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal r As Rectangle, ByVal nerase As Boolean) As Boolean

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call

      ' Setup title bar
      Dim newtb As New Skinning.SkinnedTitleBar
      ' Setting TitleBar hooks the drag and minimize handlers and adds the bar's height to the
      ' base top padding; it comes before the menu so the menu can be placed beneath it.
      Me.TitleBar = newtb

      ' Setup border color

      Me.BorderColor = System.Drawing.SystemColors.WindowFrame
      Me.SkinBase.Add(Me)

      ' Setup menu control
      Dim newmenu As New Skinning.SkinnedMenu(Me)
      ' The menu's height is also added to the top padding, so the top padding grows by the bar
      ' height plus the menu height.
      Me.Menu = newmenu

      ' The resize timer's ticks run on this form's thread, which alone may size the form.
      TimerResize.SynchronizingObject = Me

      ' resize mainpanel
      Me.mainpanel.Size = New Drawing.Size(MyBase.ClientSize.Width - MyBase.DockPadding.Left - MyBase.DockPadding.Right, MyBase.ClientSize.Height - MyBase.DockPadding.Top - MyBase.DockPadding.Bottom)
      ' move control
      Me.mainpanel.Location = New Drawing.Point(MyBase.DockPadding.Left, MyBase.DockPadding.Top)


   End Sub

   ' Size and place from before maximizing; Mono reports a maximized borderless form as Normal.
   Private normalBounds As Rectangle
   ''' <summary>
   ''' A non-empty normalBounds marks the form as maximized by this method even when WindowState
   ''' reads Normal, so either sign sends the call down the restore path.
   ''' </summary>
   Protected Sub ToggleMaximize(ByVal sender As Object, ByVal e As EventArgs)
      If Me.WindowState = FormWindowState.Maximized OrElse Not normalBounds.IsEmpty Then
         ' Hidden and shown again, the window is let go by a window manager that maximized it.
         Me.Hide()
         Me.WindowState = FormWindowState.Normal
         Me.Show()
         ' Bounds are restored after Show so the saved size and place replace whatever the window
         ' came back with; clearing normalBounds lets the next call maximize again.
         Me.Bounds = normalBounds
         normalBounds = Rectangle.Empty
         Exit Sub
      End If

      If Me.WindowState = FormWindowState.Normal Then
         normalBounds = Me.Bounds
         Me.WindowState = FormWindowState.Maximized

      End If

      ' Only the maximize path lays out here; on the restore path, OnResize runs resizecontrols
      ' when the bounds change and no drag is in progress.
      resizecontrols()
   End Sub

   Protected Sub Minimize(ByVal sender As Object, ByVal e As EventArgs)

      Me.WindowState = FormWindowState.Minimized
   End Sub

   Dim moving As Boolean = False
   Dim distance As Size
   Public Sub mdown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
      If e.Button = Windows.Forms.MouseButtons.Left Then
         moving = True
         ' Stores the cursor's offset from the form's top-left corner in screen coordinates: with
         ' the form at (100, 50) and the cursor at (130, 60) the offset is (30, 10), and mover
         ' then places the form at (170, 70) when the cursor reaches (200, 80).
         distance = New Size(MousePosition.X - Me.Location.X, MousePosition.Y - Me.Location.Y)
      End If
   End Sub

   Private Sub SkinnedForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
      ' Losing activation ends a drag resize, so later timer ticks stop changing the size even if
      ' the mouse-up is never seen here.
      resizing = False
   End Sub


   Dim mousepos As mouselocation = mouselocation.None
   Dim resizing As Boolean = False

   ''' <summary>
   ''' Sorts the cursor into a mouselocation edge by the margin tests and sets the matching cursor.
   ''' While a resize drag runs, the edge stays frozen, so the timer keeps sizing along the edge
   ''' where the drag began. Right is tested before Left, and no top edge is detected.
   ''' </summary>
   Private Sub SkinnedForm_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
      If resizing Then
         Exit Sub
      End If

      Dim position As System.Drawing.Point = MousePosition
      Dim newerpos As mouselocation
      If (InRightMargin()) Then
         If (InBottomMargin()) Then
            newerpos = mouselocation.BottomRight
            Me.Cursor = Cursors.SizeNWSE
         Else
            newerpos = mouselocation.Right
            Me.Cursor = Cursors.SizeWE
         End If
      ElseIf (InLeftMargin()) Then
         If (InBottomMargin()) Then
            newerpos = mouselocation.BottomLeft
            Me.Cursor = Cursors.SizeNESW
         Else
            newerpos = mouselocation.Left
            Me.Cursor = Cursors.SizeWE
         End If
      Else
         If (InBottomMargin()) Then
            newerpos = mouselocation.Bottom
            Me.Cursor = Cursors.SizeNS
         Else
            newerpos = mouselocation.None
            Me.Cursor = Cursors.Default
         End If
      End If
      mousepos = newerpos
   End Sub

   Function InRightMargin() As Boolean
      ' Margins are the base form's padding bands, measured from the form's screen location: with
      ' Location.X 100, client width 400 and right padding 4, the cursor is in the right margin
      ' once X passes 496.
      Return MousePosition.X > Me.Location.X + (MyBase.ClientSize.Width - MyBase.DockPadding.Right)

   End Function
   Function InBottomMargin() As Boolean
      Return MousePosition.Y > Me.Location.Y + (MyBase.ClientSize.Height - MyBase.DockPadding.Bottom)


   End Function

   Function InLeftMargin() As Boolean
      Return MousePosition.X < Me.Location.X + MyBase.DockPadding.Left
   End Function

   Private Sub SkinnedForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
      ' A left press on the form's own surface, rather than on a child control, begins a resize.
      If e.Button = Windows.Forms.MouseButtons.Left Then
         ' The timer sets Rsize only on the edges it handles; elsewhere the size stays as it is.
         Rsize = Me.Size
         resizing = True
         TimerResize.Start()
      End If
   End Sub

   ''' <summary>
   ''' Handles mouse-up on the form and, through the TitleBar hookup, on the title bar, so it ends
   ''' both a drag move and a resize.
   ''' </summary>
   Public Sub mup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
      If resizing Then
         ' Resizing is still true at this point, so OnResize skips layout for this size change and
         ' resizecontrols is called explicitly next.
         Me.Size = Rsize
         ' resizecontrols raises DoneResizing.
         resizecontrols()


         Trace.WriteLine("done resizing")
      End If
      moving = False
      resizing = False
      TimerResize.Stop()
      Me.Refresh()
      ' Calls the base OnResize directly, so Resize event handlers hear of the finished size
      ' without this class's override running resizecontrols a second time.
      MyBase.OnResize(New EventArgs())

   End Sub

   ''' <summary>
   ''' Fits the inner panel into the base client area minus the base padding and stretches both bars
   ''' to the full client width: a 400 x 300 client area with padding left 4, right 4, bottom 4 and
   ''' top 44 gives a 392 x 252 panel at (4, 44).
   ''' </summary>
   Private Sub resizecontrols()
      Me.mainpanel.Size = New Drawing.Size(MyBase.ClientSize.Width - MyBase.DockPadding.Left - MyBase.DockPadding.Right, MyBase.ClientSize.Height - MyBase.DockPadding.Top - MyBase.DockPadding.Bottom)
      ' move control
      Me.mainpanel.Location = New Drawing.Point(MyBase.DockPadding.Left, MyBase.DockPadding.Top)


      If Not mytitlebar Is Nothing Then
         mytitlebar.Width = MyBase.ClientSize.Width
      End If

      If Not mymenu Is Nothing Then
         mymenu.Width = MyBase.ClientSize.Width
      End If

      RaiseEvent DoneResizing(Me, New EventArgs())
   End Sub

   ''' <summary>
   ''' Borderless form whose back colour is also its transparency key, so only the 3-pixel ForeColor
   ''' rectangle drawn in OnPaint shows.
   ''' </summary>
   Private Class BorderForm
      Inherits Form


      Public Sub New()
         SetStyle(ControlStyles.SupportsTransparentBackColor, True)
         Me.FormBorderStyle = FormBorderStyle.None
         Me.BackColor = System.Drawing.Color.Transparent
         Me.TransparencyKey = System.Drawing.Color.Transparent

      End Sub


      Protected Overrides Sub OnPaint(ByVal e As Windows.Forms.PaintEventArgs)
         MyBase.OnPaint(e)
         Dim mypen As New Drawing.Pen(Me.ForeColor, 3)
         ' Width and height are cut by 3 to keep the right and bottom strokes of the thick pen
         ' inside the form.
         e.Graphics.DrawRectangle(mypen, New Drawing.Rectangle(0, 0, Me.Width - 3, Me.Height - 3))

      End Sub
   End Class
   Dim myborderform As BorderForm
   Dim screengraphics As System.Drawing.Graphics

   Public Sub mover(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
      If moving Then

         Me.Location = New Point(MousePosition.X - distance.Width, MousePosition.Y - distance.Height)
      End If
   End Sub

   Private Sub SkinnedForm_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
      If resizing Then
         Exit Sub
      End If
      mousepos = mouselocation.None
      Me.Cursor = Cursors.Default
   End Sub

   Public Enum mouselocation
      Right
      Left
      Bottom
      BottomLeft
      BottomRight
      None
   End Enum

   ''' <summary>
   ''' Ticks every 50 ms; the Elapsed handler does nothing unless a resize drag is active.
   ''' </summary>
   Dim WithEvents TimerResize As New System.Timers.Timer(50)

   Private Sub timerResize_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerResize.Elapsed
      If Not resizing Then
         Exit Sub
      End If

      ' The size follows the cursor's distance from the form's top-left corner: with the form at
      ' (100, 50) and the cursor at (600, 450), BottomRight gives 500 x 400, Bottom gives the
      ' current width x 400, and Right gives 500 x the current height.
      Select Case mousepos
         Case Is = mouselocation.Bottom
            Rsize = New Size(Me.Width, MousePosition.Y - Me.Location.Y)
         Case Is = mouselocation.BottomRight
            Rsize = New Size(MousePosition.X - Me.Location.X, MousePosition.Y - Me.Location.Y)

         Case Is = mouselocation.Right
            Rsize = New Size(MousePosition.X - Me.Location.X, Me.Height)

      End Select

      ' Applied on every tick, so the form tracks the cursor live while OnResize defers the layout
      ' of the panel and bars to mouse-up.
      Me.Size = Rsize

   End Sub
   Dim mybordercolor As System.Drawing.Color
   Dim Rsize As System.Drawing.Size
   Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
      MyBase.OnPaint(pevent)
      ' The pen is as wide as the bottom padding plus 3 and is centred on the outline, so with
      ' padding 4 it spreads 3.5 pixels to each side of a rectangle ending at the client width
      ' minus 4 and the client height minus 4.
      Dim myPen As New Pen(Me.BorderColor, MyBase.DockPadding.Bottom + 3)
      pevent.Graphics.DrawRectangle(myPen, New Rectangle(0, 0, MyBase.ClientSize.Width - MyBase.DockPadding.Right, MyBase.ClientSize.Height - MyBase.DockPadding.Bottom))

   End Sub

   Private Sub SkinnedForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
      ' Rechecking on every move keeps the resize cursor in step as the pointer crosses the
      ' margins; the check reads MousePosition, so the empty arguments go unused.
      SkinnedForm_MouseEnter(Me, Nothing)
   End Sub


   Overrides Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
      Get
         Return MyBase.BackColor
      End Get
      Set(ByVal Value As System.Drawing.Color)
         MyBase.BackColor = Value
      End Set
   End Property

   ''' <summary>
   ''' Only stored here; OnPaint reads it to draw the frame.
   ''' </summary>
   Public Property BorderColor() As System.Drawing.Color Implements ISkinnable.BorderColor
      Get
         Return mybordercolor
      End Get
      Set(ByVal Value As System.Drawing.Color)
         mybordercolor = Value

      End Set
   End Property

   Overrides Property ForeColor() As System.Drawing.Color Implements ISkinnable.ForeColor
      Get
         Return MyBase.ForeColor
      End Get
      Set(ByVal Value As System.Drawing.Color)
         MyBase.ForeColor = Value
      End Set
   End Property
   Dim myhighlightcolor As System.Drawing.Color
   Property [HighLightColor]() As System.Drawing.Color Implements ISkinnable.HighLightColor
      Get
         Return myhighlightcolor
      End Get
      Set(ByVal Value As System.Drawing.Color)
         myhighlightcolor = Value
      End Set
   End Property
   Dim myhtextcolor As System.Drawing.Color

   Public Property [HighlightTextColor]() As System.Drawing.Color Implements ISkinnable.HighlightTextColor
      Get
         Return myhtextcolor
      End Get
      Set(ByVal Value As System.Drawing.Color)
         myhtextcolor = Value
      End Set
   End Property
   Dim myimage As System.Drawing.Image

   Public Property [SkinImage]() As System.Drawing.Image Implements ISkinnedItem.SkinImage
      Get
         Return myimage
      End Get
      Set(ByVal Value As System.Drawing.Image)
         myimage = Value
      End Set
   End Property
   Public Property [SkinImageFileName]() As String Implements ISkinnedItem.SkinImageFileName
      Get

      End Get
      Set(ByVal Value As String)

      End Set
   End Property


   Dim myskin As New Skin

   Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
      MyBase.OnResize(e)

      If Not resizing Then
         resizecontrols()
      End If
   End Sub


   Private Sub mainpanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles mainpanel.Paint
      If Not SkinImage Is Nothing Then
         ' ClientSize here is the shadowed one, the inner panel's size, so the skin image is
         ' stretched over the whole panel.
         e.Graphics.DrawImage(SkinImage, New Rectangle(0, 0, ClientSize.Width, ClientSize.Height))
      End If

   End Sub

   Public ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
      Get
         Return myskin
      End Get
   End Property
   Public Property TitleBar() As SkinnedTitleBar
      Get
         Return mytitlebar
      End Get
      Set(ByVal Value As SkinnedTitleBar)
         ' Replacing the bar moves the mouse and minimize hookups to the new bar and swaps the old
         ' bar's height in the top padding for the new one's.
         If Not mytitlebar Is Nothing Then

            RemoveHandler mytitlebar.MouseDown, AddressOf mdown
            RemoveHandler mytitlebar.MouseUp, AddressOf mup
            RemoveHandler mytitlebar.MouseMove, AddressOf mover
            RemoveHandler mytitlebar.MinimizeButton.Click, AddressOf Minimize
            MyBase.DockPadding.Top -= mytitlebar.Height
            MyBase.Controls.Remove(mytitlebar)
         End If
         mytitlebar = Value

         AddHandler mytitlebar.MouseDown, AddressOf mdown
         AddHandler mytitlebar.MouseUp, AddressOf mup
         AddHandler mytitlebar.MouseMove, AddressOf mover
         AddHandler mytitlebar.MinimizeButton.Click, AddressOf Minimize
         mytitlebar.Location = New System.Drawing.Point(0, 0)
         mytitlebar.Width = MyBase.ClientSize.Width
         MyBase.DockPadding.Top += mytitlebar.Height
         MyBase.Controls.Add(mytitlebar)
      End Set
   End Property

   Dim mytitlebar As SkinnedTitleBar


   Dim mymenu As SkinnedMenu
   Public Property Menu() As SkinnedMenu
      Get
         If Me.DesignMode Then
            Return Nothing
         End If
         Return mymenu
      End Get
      Set(ByVal Value As SkinnedMenu)
         If Not mymenu Is Nothing Then
            MyBase.Controls.Remove(mymenu)
            myskin.Remove(mymenu.SkinBase)
            MyBase.DockPadding.Top -= mymenu.Height
         End If
         mymenu = Value
         ' Nothing takes the menu bar away.
         If mymenu Is Nothing Then Exit Property
         ' The menu's skin joins this form's skin, and the setter removes it again when the menu
         ' is replaced.
         myskin.Add(mymenu.SkinBase, True)
         ' The menu sits at y equal to the current title bar's height, or at the top when there is
         ' no bar.
         If mytitlebar Is Nothing Then
            mymenu.Location = New System.Drawing.Point(0, 0)
         Else
            mymenu.Location = New System.Drawing.Point(0, mytitlebar.Height)
         End If
         mymenu.Width = MyBase.ClientSize.Width
         MyBase.DockPadding.Top += mymenu.Height
         MyBase.Controls.Add(mymenu)
      End Set
   End Property


   ''' <summary>
   ''' Shadows the form's Controls so callers add controls to the inner panel, while the title bar
   ''' and menu are added through MyBase.Controls and stay outside it.
   ''' </summary>
   ReadOnly Property [Controls]() As System.Windows.Forms.Control.ControlCollection
      Get

         Return Me.mainpanel.Controls
      End Get

   End Property

   Overloads Property [ClientSize]() As System.Drawing.Size
      Get

         Return Me.mainpanel.Size

      End Get

      Set(ByVal Value As Size)
         ' Reading gives the panel size; setting adds the base padding back, so asking for 392 x
         ' 252 with padding 4, 4, 44, 4 sets the base client size to 400 x 300.
         MyBase.ClientSize = New Size(Value.Width + MyBase.DockPadding.Left + MyBase.DockPadding.Right, Value.Height + MyBase.DockPadding.Bottom + MyBase.DockPadding.Top)
      End Set

   End Property
   ReadOnly Property [DockPadding]() As System.Windows.Forms.ScrollableControl.DockPaddingEdges

      Get

         ' Exposes the inner panel's padding; the frame layout uses MyBase.DockPadding, which this
         ' property does not change.
         Return Me.mainpanel.DockPadding

      End Get

   End Property

End Class
