''' <summary>
''' A user control that paints a caption strip. Its background is the skin image stretched to the
''' control's width and 20 pixels high, rebuilt on every resize and whenever SkinImage is set. An
''' optional icon is drawn at the left and the control's text in 16-pixel Arial beside it. The
''' close, maximize and minimize buttons are 16-pixel SkinnedButtons laid out right to left, 18
''' pixels apart, and anchored to the right edge.
''' </summary>
Public Class SkinnedTitleBar
    Inherits System.Windows.Forms.UserControl
    Implements ISkinnedItem


    Private myCloseButton As SkinnedButton
    Private myMaxButton As SkinnedButton
    Private myMinButton As SkinnedButton
    ''' <summary>
    ''' A blank 10 by 10 bitmap, so GetPic has an image to stretch before any skin is loaded.
    ''' </summary>
    Private myimage As Bitmap = New Bitmap(10, 10)
    Private myicon As Icon
    Private myskin As New Skin

    ReadOnly Property CloseButton() As SkinnedButton
        Get
            Return myCloseButton
        End Get
    End Property
    ReadOnly Property MinimizeButton() As SkinnedButton
        Get
            Return myMinButton
        End Get
    End Property

    ReadOnly Property MaximizeButton() As SkinnedButton
        Get
            Return myMaxButton
        End Get
    End Property

    Sub New(ByVal skinfile As System.String)
        Me.New()
        ' Sets the field directly rather than SkinImage, so BackgroundImage is rebuilt only at the
        ' next resize. Image.FromFile throws if the file can't be loaded as an image.
        myimage = System.Drawing.Image.FromFile(skinfile)
    End Sub

    Property SkinImage() As System.Drawing.Image Implements ISkinnedItem.SkinImage
        Get
            Return myimage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            myimage = Value
            ' Rebuilds the background now, so the new image shows without waiting for a resize.
            Me.BackgroundImage = GetPic()
        End Set
    End Property
    ''' <summary>
    ''' Stretches myimage into a new bitmap as wide as the control and 20 pixels high. A
    ''' 300-pixel-wide bar, for example, gets a 300 by 20 background. If anything throws, such as a
    ''' zero width when the Bitmap is created, the empty Catch makes the function return Nothing and
    ''' the background is cleared.
    ''' </summary>
    Function GetPic() As Bitmap
        Try
            Dim bi As New Bitmap(Me.Width, 20)
            Dim g As Graphics = Graphics.FromImage(bi)
            g.DrawImage(myimage, New Rectangle(0, 0, Me.Width, 20))
            g.Dispose()
            Return bi
        Catch
        End Try
    End Function
    Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.new()
        ' Runs the normal setup first, then registers the control with the designer container.
        Container.Add(me)
    End Sub
    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Makes every size change repaint, so the icon and caption are redrawn at the new size.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        myCloseButton = New SkinnedButton
        With myCloseButton
            .Anchor = AnchorStyles.Right
            ' Placed from the width at construction time. With the default 150-pixel width the
            ' buttons sit at x 132, 114 and 96, and the right anchor keeps those distances to the
            ' right edge.
            .Location = New Point(Me.Width - 18, 2)
            .Size = New Size(16, 16)
        End With
        Me.Controls.Add(myCloseButton)
        myMaxButton = New SkinnedButton
        With myMaxButton
            .Anchor = AnchorStyles.Right
            .Location = New Point(Me.Width - 36, 2)
            .Size = New Size(16, 16)
        End With
        Me.Controls.Add(myMaxButton)
        myMinButton = New SkinnedButton
        With myMinButton
            .Anchor = AnchorStyles.Right
            .Location = New Point(Me.Width - 54, 2)
            .Size = New Size(16, 16)
        End With
        Me.Controls.Add(myMinButton)
    End Sub

    Private Sub SkinnedTitleBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the stretched background matching the current width.
        Me.BackgroundImage = GetPic()
    End Sub
    Property Icon() As Icon
        Get
            Return myicon
        End Get
        Set(ByVal Value As Icon)
            myicon = value
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The icon fills a 16-pixel square at (2,2). The text always starts at x 20, so the space
        ' is reserved even when there is no icon.
        If myicon IsNot Nothing Then e.Graphics.DrawIcon(myicon, New Rectangle(2, 2, 16, 16))
        ' The font and brush are created on each paint and disposed by Using.
        Using f As New Font("Arial", 16, 0, GraphicsUnit.Pixel), b As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.text, f, b, 20, 2)
        End Using
    End Sub
    Public Overrides Property BackColor() As Color Implements ISkinnable.BackColor
        Get

            Return MyBase.Backcolor
        End Get
        Set(ByVal Value As Color)
            MyBase.backcolor = value
        End Set
    End Property
    Property BorderColor() As Color Implements ISkinnable.BorderColor
        Get

        End Get
        Set(ByVal Value As Color)

        End Set
    End Property
    Public Overrides Property ForeColor() As Color Implements ISkinnable.ForeColor
        Get
            Return Mybase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor=Value
        End Set
    End Property
    Property HighLightColor() As Color Implements ISkinnable.HighLightColor
        Get

        End Get
        Set(ByVal Value As Color)

        End Set
    End Property
    Property HighlightTextColor() As Color Implements ISkinnable.HighlightTextColor
        Get

        End Get
        Set(ByVal Value As Color)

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
