Partial Public Class scfrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnutray As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents TimerShow As System.Windows.Forms.Timer
    Friend WithEvents lblNextEvent As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnutray = New System.Windows.Forms.ContextMenu
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.TimerShow = New System.Windows.Forms.Timer(Me.components)
        Me.lblNextEvent = New System.Windows.Forms.Label
        Me.btnNew = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mnutray
        '
        Me.mnutray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "Exit"
        '
        'TimerShow
        '
        Me.TimerShow.Enabled = True
        Me.TimerShow.Interval = 50
        '
        'lblNextEvent
        '
        Me.lblNextEvent.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNextEvent.Name = "lblNextEvent"
        Me.lblNextEvent.Size = New System.Drawing.Size(304, 16)
        Me.lblNextEvent.TabIndex = 0
        Me.lblNextEvent.Text = "Label1"
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(0, 16)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 16)
        Me.btnNew.TabIndex = 1
        Me.btnNew.Text = "New"
        '
        'scfrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.DodgerBlue
        Me.ClientSize = New System.Drawing.Size(304, 32)
        Me.ContextMenu = Me.mnutray
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnNew, Me.lblNextEvent})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "scfrmMain"
        Me.Opacity = 0.75
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmMain"
        Me.ResumeLayout(False)

    End Sub

End Class
