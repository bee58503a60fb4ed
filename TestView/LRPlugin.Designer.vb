Partial Public Class LRPlugin
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panelsubitems As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.Panelsubitems = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(192, 20)
        Me.dtpDate.TabIndex = 0
        '
        'Panelsubitems
        '
        Me.Panelsubitems.AutoScroll = True
        Me.Panelsubitems.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panelsubitems.Location = New System.Drawing.Point(48, 56)
        Me.Panelsubitems.Name = "Panelsubitems"
        Me.Panelsubitems.Size = New System.Drawing.Size(88, 56)
        Me.Panelsubitems.TabIndex = 1
        '
        'LRPlugin
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panelsubitems, Me.dtpDate})
        Me.DockPadding.Top = 20
        Me.Name = "LRPlugin"
        Me.Size = New System.Drawing.Size(192, 152)
        Me.ResumeLayout(False)

    End Sub
End Class
