''' <summary>
''' Label that fills itself with a highlight colour and swaps its text colour with a stored
''' highlight text colour while the pointer is over it. The mouse enter and leave handlers each swap
''' the two colours and repaint, so a matching pair of calls returns the label to its original
''' colours.
''' </summary>
Public Class SkinnedLabel
   Inherits System.Windows.Forms.Label
   Implements ISkinnedItem


   Overrides Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
      Get
         Return MyBase.BackColor
      End Get
      Set(ByVal Value As System.Drawing.Color)
         MyBase.BackColor = Value
      End Set
   End Property
   Property BorderColor() As System.Drawing.Color Implements ISkinnable.BorderColor
      Get

      End Get
      Set(ByVal Value As System.Drawing.Color)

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
   ''' <summary>
   ''' Backed by the label's own Image, so the base Label painting draws the skin image.
   ''' </summary>
   Public Property [SkinImage]() As System.Drawing.Image Implements ISkinnedItem.SkinImage
      Get
         Return MyBase.Image
      End Get
      Set(ByVal Value As System.Drawing.Image)
         MyBase.Image = Value
      End Set
   End Property
   Public Property [SkinImageFileName]() As String Implements ISkinnedItem.SkinImageFileName
      Get

      End Get
      Set(ByVal Value As String)

      End Set
   End Property


   Dim highlighted As Boolean = False

   Protected Overrides Sub OnPaint(ByVal e As Windows.Forms.PaintEventArgs)
      If highlighted Then
         ' The fill comes before the base paint so the label's text and image draw on top of the
         ' highlight.
         e.Graphics.FillRectangle(New SolidBrush(myhighlightcolor), New Rectangle(0, 0, Me.Width, Me.Height))
      End If
      MyBase.OnPaint(e)
   End Sub

   Private Sub swaphighlight()
      ' With ForeColor black and HighlightTextColor white, entering makes the text white and
      ' stores black; leaving swaps them back.
      Dim temp As Drawing.Color = Me.HighlightTextColor
      Me.HighlightTextColor = Me.ForeColor
      Me.ForeColor = temp
   End Sub


   Private Sub SkinnedLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
      highlighted = True

      swaphighlight()
      Me.Refresh()
   End Sub

   Private Sub SkinnedLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
      highlighted = False
      swaphighlight()
      Me.Refresh()
   End Sub
   Dim myskin As New Skin

   ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
      Get
         Return myskin
      End Get
   End Property
End Class
