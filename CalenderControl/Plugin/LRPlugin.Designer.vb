Namespace Plugin
    Partial Class LRPlugin
        Inherits System.Windows.Forms.UserControl

        Friend WithEvents dtpMonth As System.Windows.Forms.DateTimePicker
        Friend WithEvents TimerRedraw As System.Windows.Forms.Timer
        Friend WithEvents Daysofweek1 As CalenderControl.daysofweek
        Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
        Friend WithEvents PanelMode As System.Windows.Forms.StatusBarPanel
        Friend WithEvents PanelNextAppt As System.Windows.Forms.StatusBarPanel
        Friend WithEvents PanelDate As System.Windows.Forms.StatusBarPanel
        Friend WithEvents PanelTime As System.Windows.Forms.StatusBarPanel
        Friend WithEvents timertime As System.Windows.Forms.Timer
        Friend WithEvents LblStatus As System.Windows.Forms.Label
        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Me.dtpMonth = New System.Windows.Forms.DateTimePicker
            Me.TimerRedraw = New System.Windows.Forms.Timer(Me.components)
            Me.Daysofweek1 = New CalenderControl.daysofweek
            Me.StatusBar = New System.Windows.Forms.StatusBar
            Me.PanelMode = New System.Windows.Forms.StatusBarPanel
            Me.PanelNextAppt = New System.Windows.Forms.StatusBarPanel
            Me.PanelDate = New System.Windows.Forms.StatusBarPanel
            Me.PanelTime = New System.Windows.Forms.StatusBarPanel
            Me.timertime = New System.Windows.Forms.Timer(Me.components)
            Me.LblStatus = New System.Windows.Forms.Label
            CType(Me.PanelMode, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PanelNextAppt, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PanelDate, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PanelTime, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'dtpMonth
            '
            Me.dtpMonth.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            Me.dtpMonth.CustomFormat = "MMMM - yyyy"
            Me.dtpMonth.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Me.dtpMonth.Location = New System.Drawing.Point(256, 436)
            Me.dtpMonth.Name = "dtpMonth"
            Me.dtpMonth.Size = New System.Drawing.Size(128, 20)
            Me.dtpMonth.TabIndex = 0
            '
            'Daysofweek1
            '
            Me.Daysofweek1.BindingGrid = Nothing
            Me.Daysofweek1.Name = "Daysofweek1"
            Me.Daysofweek1.Size = New System.Drawing.Size(640, 16)
            Me.Daysofweek1.TabIndex = 1
            '
            'StatusBar
            '
            Me.StatusBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.StatusBar.Dock = System.Windows.Forms.DockStyle.None
            Me.StatusBar.Location = New System.Drawing.Point(0, 456)
            Me.StatusBar.Name = "StatusBar"
            Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.PanelMode, Me.PanelNextAppt, Me.PanelDate, Me.PanelTime})
            Me.StatusBar.ShowPanels = True
            Me.StatusBar.Size = New System.Drawing.Size(680, 22)
            Me.StatusBar.TabIndex = 3
            Me.StatusBar.Text = "StatusBar1"
            '
            'PanelMode
            '
            Me.PanelMode.Text = "Mode"
            '
            'PanelNextAppt
            '
            Me.PanelNextAppt.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
            Me.PanelNextAppt.Text = "NextAppointment"
            Me.PanelNextAppt.Width = 387
            '
            'PanelDate
            '
            Me.PanelDate.Alignment = System.Windows.Forms.HorizontalAlignment.Right
            Me.PanelDate.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
            Me.PanelDate.MinWidth = 100
            Me.PanelDate.Text = "CurrentDate"
            '
            'PanelTime
            '
            Me.PanelTime.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
            Me.PanelTime.Text = "CurrentTime"
            Me.PanelTime.Width = 77
            '
            'timertime
            '
            Me.timertime.Enabled = True
            Me.timertime.Interval = 1000
            '
            'LblStatus
            '
            Me.LblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.LblStatus.BackColor = System.Drawing.Color.Transparent
            Me.LblStatus.Location = New System.Drawing.Point(0, 464)
            Me.LblStatus.Name = "LblStatus"
            Me.LblStatus.Size = New System.Drawing.Size(100, 16)
            Me.LblStatus.TabIndex = 4
            Me.LblStatus.Text = "Label1"
            '
            'LRPlugin
            '
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblStatus, Me.Daysofweek1, Me.dtpMonth})
            Me.DockPadding.Bottom = 40
            Me.DockPadding.Top = 16
            Me.Name = "LRPlugin"
            Me.Size = New System.Drawing.Size(600, 480)
            CType(Me.PanelMode, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PanelNextAppt, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PanelDate, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PanelTime, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
