Partial Class CalenderSubItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Life_Runner.LRConfig.Config.ApplicationState = Life_Runner.LRConfig.Config.AppState.Running Then
                For Each collection As CalenderSubItemCollection In Me.mybinds
                    collection.Remove(Me)
                Next
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Iconlist As System.Windows.Forms.ImageList
    Friend WithEvents mytext As System.Windows.Forms.Label
    Friend WithEvents TipDetails As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CalenderSubItem))
        Me.Iconlist = New System.Windows.Forms.ImageList(Me.components)
        Me.mytext = New System.Windows.Forms.Label
        Me.TipDetails = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Iconlist
        '
        Me.Iconlist.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.Iconlist.ImageSize = New System.Drawing.Size(16, 16)
        Me.Iconlist.ImageStream = CType(resources.GetObject("Iconlist.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Iconlist.TransparentColor = System.Drawing.Color.Transparent
        '
        'mytext
        '
        Me.mytext.BackColor = System.Drawing.Color.Transparent
        Me.mytext.Location = New System.Drawing.Point(17, 0)
        Me.mytext.Name = "mytext"
        Me.mytext.Size = New System.Drawing.Size(135, 16)
        Me.mytext.TabIndex = 0
        Me.mytext.Text = "Label1"
        '
        'CalenderSubItem
        '
        Me.Controls.Add(Me.mytext)
        Me.Name = "CalenderSubItem"
        Me.Size = New System.Drawing.Size(152, 16)
        Me.ResumeLayout(False)

    End Sub

End Class
