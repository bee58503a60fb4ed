''' <summary>
''' Defines the five colours each skinnable element exposes, and extends them with a skin image, its
''' file name and a Skin object.
''' </summary>
Public Interface ISkinnable
    Property ForeColor() As Color
    Property BackColor() As Color
    Property HighLightColor() As Color
    Property HighlightTextColor() As Color
    Property BorderColor() As Color
End Interface
Public Interface ISkinnedItem
    Inherits ISkinnable
    Property SkinImageFileName() As String
    Property SkinImage() As Image
    ReadOnly Property SkinBase() As Skin
End Interface
