Partial Class FrmMain
    Inherits Skinning.SkinnedForm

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

    Friend WithEvents Notify As System.Windows.Forms.NotifyIcon
    Friend WithEvents ctxgrid As System.Windows.Forms.ContextMenu
    Friend WithEvents TimerReminder As System.Windows.Forms.Timer
    Friend WithEvents SecondTimer As System.Windows.Forms.Timer
    Friend WithEvents ctxtray As System.Windows.Forms.ContextMenu
    Friend WithEvents ctxmnuFullScreen As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuSilent As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuexit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents NotifyIcons As System.Windows.Forms.ImageList
    Friend WithEvents mnuShow As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmMain))
        Me.Notify = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ctxtray = New System.Windows.Forms.ContextMenu
        Me.ctxmnuFullScreen = New System.Windows.Forms.MenuItem
        Me.ctxmnuSilent = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.ctxmnuexit = New System.Windows.Forms.MenuItem
        Me.mnuShow = New System.Windows.Forms.MenuItem
        Me.ctxgrid = New System.Windows.Forms.ContextMenu
        Me.TimerReminder = New System.Windows.Forms.Timer(Me.components)
        Me.SecondTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'Notify
        '
        Me.Notify.Icon = CType(resources.GetObject("Notify.Icon"), System.Drawing.Icon)
        Me.Notify.Text = "Life Runner"
        Me.Notify.Visible = True
        '
        'ctxtray
        '
        Me.ctxtray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ctxmnuFullScreen, Me.ctxmnuSilent, Me.MenuItem10, Me.ctxmnuexit, Me.mnuShow})
        '
        'ctxmnuFullScreen
        '
        Me.ctxmnuFullScreen.Index = 0
        Me.ctxmnuFullScreen.Text = "Full Screen"
        '
        'ctxmnuSilent
        '
        Me.ctxmnuSilent.Index = 1
        Me.ctxmnuSilent.Text = "Silent Mode"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "-"
        '
        'ctxmnuexit
        '
        Me.ctxmnuexit.Index = 3
        Me.ctxmnuexit.Text = "Exit"
        '
        'mnuShow
        '
        Me.mnuShow.Index = 4
        Me.mnuShow.Text = "Show"
        '
        'TimerReminder
        '
        Me.TimerReminder.Enabled = True
        Me.TimerReminder.Interval = 60000
        '
        'SecondTimer
        '
        Me.SecondTimer.Enabled = True
        Me.SecondTimer.Interval = 1000
        '
        'NotifyIcons
        '
        Me.NotifyIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.NotifyIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.NotifyIcons.ImageStream = CType(resources.GetObject("NotifyIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.NotifyIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BorderColor = System.Drawing.SystemColors.HotTrack
        MyBase.ClientSize = New System.Drawing.Size(300, 300)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(100, 40)
        Me.Name = "FrmMain"
        Me.Text = "Life Runner Beta 6"
        Me.ResumeLayout(False)

    End Sub

End Class
