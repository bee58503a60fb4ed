Partial Class CalenderGrid
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Dim c As CalenderItem


            If Not (components Is Nothing) Then
                components.Dispose()
                For Each c In myControls
                    c.Dispose()
                Next
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub 'Dispose

#Region " Component Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Iconlist As System.Windows.Forms.ImageList
    Friend WithEvents PrintCalender As System.Drawing.Printing.PrintDocument
    Friend WithEvents PDialogue As System.Windows.Forms.PrintDialog
    Friend WithEvents PreviewCalender As System.Windows.Forms.PrintPreviewDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CalenderGrid))
        Me.Iconlist = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintCalender = New System.Drawing.Printing.PrintDocument
        Me.PDialogue = New System.Windows.Forms.PrintDialog
        Me.PreviewCalender = New System.Windows.Forms.PrintPreviewDialog
        '
        'Iconlist
        '
        Me.Iconlist.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.Iconlist.ImageSize = New System.Drawing.Size(16, 16)
        Me.Iconlist.ImageStream = CType(resources.GetObject("Iconlist.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Iconlist.TransparentColor = System.Drawing.Color.Transparent
        '
        'PreviewCalender
        '
        Me.PreviewCalender.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PreviewCalender.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PreviewCalender.ClientSize = New System.Drawing.Size(400, 300)
        Me.PreviewCalender.Document = Me.PrintCalender
        Me.PreviewCalender.Enabled = True
        Me.PreviewCalender.Icon = CType(resources.GetObject("PreviewCalender.Icon"), System.Drawing.Icon)
        Me.PreviewCalender.Location = New System.Drawing.Point(323, 17)
        Me.PreviewCalender.MaximumSize = New System.Drawing.Size(0, 0)
        Me.PreviewCalender.Name = "PreviewCalender"
        Me.PreviewCalender.Opacity = 1
        Me.PreviewCalender.TransparencyKey = System.Drawing.Color.Empty
        Me.PreviewCalender.Visible = False
        '
        'CalenderGrid
        '
        Me.Name = "CalenderGrid"

    End Sub

#End Region
End Class
