''' <summary>
''' Declares fields for a parent control, dock padding and a dock style from its own enum; the
''' constructor accepts a parent and style but leaves the fields unset.
''' </summary>
Public Class SmartDock
    Private mypadding As System.Windows.Forms.ScrollableControl.DockPaddingEdges
    Private myparent As System.Windows.Forms.Control
    Enum DockStyle
        None
        Top
        Botton
        Left
        Right
        Fill
    End Enum
    Private mystyle As DockStyle
    Sub New(ByVal Parent As System.Windows.Forms.Control, ByVal style As DockStyle)
    End Sub
End Class
