' Stand-in for CustomUIControls.TaskbarNotifier, a third-party popup control that no registry
' serves. Only the members FrmMain calls: a borderless topmost window near the screen's bottom
' right that draws its background bitmap (with a transparent key colour), a title and a text,
' closes by its close bitmap or when its times have passed, and raises ContentClick when the
' text is clicked.
Namespace CustomUIControls

    Public Class TaskbarNotifier
        Inherits Form

        Public Event ContentClick As EventHandler

        Private background As Image
        Private closeImage As Image
        Private closeLocation As Point
        Private titleText As String = ""
        Private contentText As String = ""
        Private WithEvents hideTimer As New Timer

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ShowInTaskbar = False
            Me.TopMost = True
            Me.StartPosition = FormStartPosition.Manual
            Me.Size = New Size(170, 140)
        End Sub

        Public Property TitleRectangle() As Rectangle
        Public Property ContentRectangle() As Rectangle

        Public Sub SetBackgroundBitmap(ByVal image As Image, ByVal transparencyColor As Color)
            background = image
            Me.Size = image.Size
            Me.TransparencyKey = transparencyColor
            Me.Invalidate()
        End Sub

        Public Sub SetCloseBitmap(ByVal path As String, ByVal transparencyColor As Color, ByVal location As Point)
            Dim b As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(path)))
            b.MakeTransparent(transparencyColor)
            closeImage = b
            closeLocation = location
        End Sub

        ''' <summary>
        ''' Shows the popup at once; it closes after all three times have passed.
        ''' </summary>
        Public Overloads Sub Show(ByVal title As String, ByVal content As String, ByVal timeToShow As Integer, ByVal timeToStay As Integer, ByVal timeToHide As Integer)
            titleText = title
            contentText = content
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.Location = New Point(area.Right - Me.Width - 10, area.Bottom - Me.Height - 10)
            hideTimer.Stop()
            hideTimer.Interval = Math.Max(1, timeToShow + timeToStay + timeToHide)
            hideTimer.Start()
            MyBase.Show()
            Me.Invalidate()
        End Sub

        Private Sub hideTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles hideTimer.Tick
            hideTimer.Stop()
            Me.Hide()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not background Is Nothing Then e.Graphics.DrawImage(background, 0, 0, Me.Width, Me.Height)
            If Not closeImage Is Nothing Then e.Graphics.DrawImage(closeImage, closeLocation)
            Using titleFont As New Font(Me.Font, FontStyle.Bold)
                e.Graphics.DrawString(titleText, titleFont, Brushes.Black, RectangleF.op_Implicit(TitleRectangle))
            End Using
            e.Graphics.DrawString(contentText, Me.Font, Brushes.Black, RectangleF.op_Implicit(ContentRectangle))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Not closeImage Is Nothing AndAlso New Rectangle(closeLocation, closeImage.Size).Contains(e.Location) Then
                hideTimer.Stop()
                Me.Hide()
            ElseIf ContentRectangle.Contains(e.Location) Then
                hideTimer.Stop()
                Me.Hide()
                RaiseEvent ContentClick(Me, EventArgs.Empty)
            End If
        End Sub

    End Class

End Namespace
