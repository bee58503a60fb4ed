''' <summary>
''' A user control that carries the ISkinnedItem members. Its fore and back colours pass straight
''' through to the base Control. Its border and highlight colours are only kept in fields, and
''' nothing drawn here reads them. The skin image is the control's BackgroundImage.
''' </summary>
Public Class SkinnedUserControl
    Inherits System.Windows.Forms.UserControl
    Implements ISkinnedItem

    Private mybordercolor As Color
    Private myhighlightcolor As Color
    Private myhighlighttextcolor As Color
    ''' <summary>
    ''' Each instance creates its own Skin, which SkinBase returns.
    ''' </summary>
    Private myskin As New Skin

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Overrides Property BackColor() As Color Implements ISkinnable.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
        End Set
    End Property
    Property BorderColor() As Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor
        End Get
        Set(ByVal Value As Color)
            mybordercolor = Value
        End Set
    End Property
    Public Overrides Property ForeColor() As Color Implements ISkinnable.ForeColor
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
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
    Property HighlightTextColor() As Color Implements ISkinnable.HighlightTextColor
        Get
            Return myhighlighttextcolor
        End Get
        Set(ByVal Value As Color)
            myhighlighttextcolor = Value
        End Set
    End Property

    ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
        Get
            Return myskin
        End Get

    End Property
    Property SkinImage() As System.Drawing.Image Implements ISkinnedItem.SkinImage
        Get
            ' Reads and writes BackgroundImage directly, so the image is drawn with the control's
            ' BackgroundImageLayout.
            Return Me.BackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me.BackgroundImage = Value
        End Set
    End Property

    Property SkinImageFileName() As String Implements ISkinnedItem.SkinImageFileName
        Get

        End Get
        Set(ByVal Value As String)


        End Set
    End Property
End Class
