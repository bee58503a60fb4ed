Partial Public Class ReminderViewer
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

    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents treeReminders As System.Windows.Forms.TreeView
    Friend WithEvents lbldetails As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.treeReminders = New System.Windows.Forms.TreeView
        Me.lbldetails = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.SuspendLayout()
        '
        'treeReminders
        '
        Me.treeReminders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeReminders.ImageIndex = -1
        Me.treeReminders.Name = "treeReminders"
        Me.treeReminders.SelectedImageIndex = -1
        Me.treeReminders.Size = New System.Drawing.Size(232, 160)
        Me.treeReminders.TabIndex = 0
        '
        'lbldetails
        '
        Me.lbldetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbldetails.Location = New System.Drawing.Point(0, 168)
        Me.lbldetails.Name = "lbldetails"
        Me.lbldetails.Size = New System.Drawing.Size(232, 40)
        Me.lbldetails.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 160)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(232, 8)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'ReminderViewer
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.treeReminders, Me.Splitter1, Me.lbldetails})
        Me.Name = "ReminderViewer"
        Me.Size = New System.Drawing.Size(232, 208)
        Me.ResumeLayout(False)

    End Sub

End Class
