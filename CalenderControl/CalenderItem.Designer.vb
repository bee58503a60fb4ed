Partial Class CalenderItem
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

    Friend WithEvents LblDay As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.LblDay = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LblDay
        '
        Me.LblDay.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblDay.Location = New System.Drawing.Point(1, 1)
        Me.LblDay.Name = "LblDay"
        Me.LblDay.Size = New System.Drawing.Size(134, 13)
        Me.LblDay.TabIndex = 0
        Me.LblDay.Text = "Label1"
        '
        'CalenderItem
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblDay})
        Me.DockPadding.All = 1
        Me.Name = "CalenderItem"
        Me.Size = New System.Drawing.Size(136, 120)

        Me.ResumeLayout(False)

    End Sub 'InitializeComponent

#End Region
End Class
