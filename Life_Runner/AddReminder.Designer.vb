Partial Class AddReminder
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
    Friend WithEvents dtpRemindTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpremind As System.Windows.Forms.DateTimePicker
    Friend WithEvents rdoOn As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBefore As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents lstremind As System.Windows.Forms.ListBox
    Friend WithEvents grpScripts As System.Windows.Forms.GroupBox
    Friend WithEvents LstAddedScripts As System.Windows.Forms.ListBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnAddScript As System.Windows.Forms.Button
    Friend WithEvents btnremove As System.Windows.Forms.Button
    Friend WithEvents lbldesc As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dtpRemindTime = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpremind = New System.Windows.Forms.DateTimePicker
        Me.rdoOn = New System.Windows.Forms.RadioButton
        Me.rdoBefore = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.numNumber = New System.Windows.Forms.NumericUpDown
        Me.lstremind = New System.Windows.Forms.ListBox
        Me.grpScripts = New System.Windows.Forms.GroupBox
        Me.btnremove = New System.Windows.Forms.Button
        Me.btnAddScript = New System.Windows.Forms.Button
        Me.LstAddedScripts = New System.Windows.Forms.ListBox
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.lbldesc = New System.Windows.Forms.Label
        CType(Me.numNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScripts.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtpRemindTime
        '
        Me.dtpRemindTime.CustomFormat = "hh:mm tt"
        Me.dtpRemindTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRemindTime.Location = New System.Drawing.Point(336, 72)
        Me.dtpRemindTime.Name = "dtpRemindTime"
        Me.dtpRemindTime.ShowUpDown = True
        Me.dtpRemindTime.Size = New System.Drawing.Size(72, 20)
        Me.dtpRemindTime.TabIndex = 34
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(320, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "at"
        '
        'dtpremind
        '
        Me.dtpremind.Location = New System.Drawing.Point(112, 72)
        Me.dtpremind.Name = "dtpremind"
        Me.dtpremind.TabIndex = 32
        '
        'rdoOn
        '
        Me.rdoOn.Location = New System.Drawing.Point(8, 72)
        Me.rdoOn.Name = "rdoOn"
        Me.rdoOn.Size = New System.Drawing.Size(112, 24)
        Me.rdoOn.TabIndex = 31
        Me.rdoOn.Text = "Set Reminder on"
        '
        'rdoBefore
        '
        Me.rdoBefore.Checked = True
        Me.rdoBefore.Location = New System.Drawing.Point(8, 16)
        Me.rdoBefore.Name = "rdoBefore"
        Me.rdoBefore.Size = New System.Drawing.Size(112, 24)
        Me.rdoBefore.TabIndex = 30
        Me.rdoBefore.TabStop = True
        Me.rdoBefore.Text = "Set Reminder"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(256, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "before the event"
        '
        'numNumber
        '
        Me.numNumber.Location = New System.Drawing.Point(128, 16)
        Me.numNumber.Name = "numNumber"
        Me.numNumber.Size = New System.Drawing.Size(48, 20)
        Me.numNumber.TabIndex = 27
        '
        'lstremind
        '
        Me.lstremind.Items.AddRange(New Object() {"Minutes", "Hours", "Days"})
        Me.lstremind.Location = New System.Drawing.Point(184, 8)
        Me.lstremind.Name = "lstremind"
        Me.lstremind.Size = New System.Drawing.Size(64, 43)
        Me.lstremind.TabIndex = 29
        '
        'grpScripts
        '
        Me.grpScripts.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnremove, Me.btnAddScript, Me.LstAddedScripts})
        Me.grpScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpScripts.Location = New System.Drawing.Point(0, 150)
        Me.grpScripts.Name = "grpScripts"
        Me.grpScripts.Size = New System.Drawing.Size(432, 140)
        Me.grpScripts.TabIndex = 35
        Me.grpScripts.TabStop = False
        Me.grpScripts.Text = "Scripts"
        '
        'btnremove
        '
        Me.btnremove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnremove.Location = New System.Drawing.Point(192, 24)
        Me.btnremove.Name = "btnremove"
        Me.btnremove.Size = New System.Drawing.Size(144, 23)
        Me.btnremove.TabIndex = 4
        Me.btnremove.Text = "Remove Selected Script"
        '
        'btnAddScript
        '
        Me.btnAddScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddScript.Location = New System.Drawing.Point(352, 24)
        Me.btnAddScript.Name = "btnAddScript"
        Me.btnAddScript.TabIndex = 3
        Me.btnAddScript.Text = "Add Script"
        '
        'LstAddedScripts
        '
        Me.LstAddedScripts.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LstAddedScripts.Location = New System.Drawing.Point(3, 55)
        Me.LstAddedScripts.Name = "LstAddedScripts"
        Me.LstAddedScripts.Size = New System.Drawing.Size(426, 82)
        Me.LstAddedScripts.TabIndex = 2
        '
        'btnok
        '
        Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.Location = New System.Drawing.Point(352, 296)
        Me.btnok.Name = "btnok"
        Me.btnok.TabIndex = 36
        Me.btnok.Text = "OK"
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.Location = New System.Drawing.Point(272, 296)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.TabIndex = 37
        Me.btncancel.Text = "Cancel"
        '
        'lbldesc
        '
        Me.lbldesc.Location = New System.Drawing.Point(8, 296)
        Me.lbldesc.Name = "lbldesc"
        Me.lbldesc.Size = New System.Drawing.Size(248, 40)
        Me.lbldesc.TabIndex = 38
        Me.lbldesc.Text = "Label1"
        '
        'AddReminder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(432, 350)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbldesc, Me.btncancel, Me.btnok, Me.grpScripts, Me.dtpRemindTime, Me.Label5, Me.dtpremind, Me.rdoOn, Me.rdoBefore, Me.Label4, Me.numNumber, Me.lstremind})
        Me.DockPadding.Bottom = 60
        Me.DockPadding.Top = 150
        Me.Name = "AddReminder"
        Me.Text = "AddReminder"
        CType(Me.numNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScripts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
