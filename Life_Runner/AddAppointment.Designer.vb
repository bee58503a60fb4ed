Partial Class AddAppointment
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents imlTypes As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkduration As System.Windows.Forms.CheckBox
    Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnimage As System.Windows.Forms.Button
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstrepeat As System.Windows.Forms.ListBox
    Friend WithEvents numinterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents chkStop As System.Windows.Forms.CheckBox
    Friend WithEvents dtpStop As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkEvent As System.Windows.Forms.CheckBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents txtPerson As System.Windows.Forms.TextBox
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents treeReminders As System.Windows.Forms.TreeView
    Friend WithEvents BtnAddReminder As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveReminder As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents cntAll As Life_Runner.ContactViewer
    Friend WithEvents cntAdded As Life_Runner.ContactViewer
    Friend WithEvents btnaddcontacts As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AddAppointment))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.imlTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker
        Me.chkduration = New System.Windows.Forms.CheckBox
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnimage = New System.Windows.Forms.Button
        Me.dtpTime = New System.Windows.Forms.DateTimePicker
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lstrepeat = New System.Windows.Forms.ListBox
        Me.numinterval = New System.Windows.Forms.NumericUpDown
        Me.chkRepeat = New System.Windows.Forms.CheckBox
        Me.chkStop = New System.Windows.Forms.CheckBox
        Me.dtpStop = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.chkEvent = New System.Windows.Forms.CheckBox
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.txtPerson = New System.Windows.Forms.TextBox
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblDetails = New System.Windows.Forms.Label
        Me.treeReminders = New System.Windows.Forms.TreeView
        Me.BtnAddReminder = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnRemoveReminder = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cntAdded = New Life_Runner.ContactViewer
        Me.cntAll = New Life_Runner.ContactViewer
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.btnaddcontacts = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numinterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Location = New System.Drawing.Point(344, 352)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.Location = New System.Drawing.Point(432, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'imlTypes
        '
        Me.imlTypes.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlTypes.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlTypes.ImageStream = CType(resources.GetObject("imlTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTypes.TransparentColor = System.Drawing.Color.Transparent
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(522, 346)
        Me.TabControl1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label9, Me.dtpEndDate, Me.chkduration, Me.dtpEndTime, Me.Label8, Me.Label5, Me.Label4, Me.btnimage, Me.dtpTime, Me.GroupBox2, Me.Label3, Me.Label2, Me.Label1, Me.dtpDate, Me.chkEvent, Me.txtNote, Me.txtPerson, Me.cboType})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(514, 320)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Date and Time"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(89, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "End Date"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Location = New System.Drawing.Point(81, 64)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.TabIndex = 42
        '
        'chkduration
        '
        Me.chkduration.Location = New System.Drawing.Point(385, 64)
        Me.chkduration.Name = "chkduration"
        Me.chkduration.Size = New System.Drawing.Size(104, 16)
        Me.chkduration.TabIndex = 41
        Me.chkduration.Text = "No Duration"
        '
        'dtpEndTime
        '
        Me.dtpEndTime.CustomFormat = "hh:mm tt"
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndTime.Location = New System.Drawing.Point(297, 64)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = True
        Me.dtpEndTime.Size = New System.Drawing.Size(72, 20)
        Me.dtpEndTime.TabIndex = 40
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(297, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "End Time"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(297, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Start Time"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(89, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Start Date"
        '
        'btnimage
        '
        Me.btnimage.Location = New System.Drawing.Point(241, 104)
        Me.btnimage.Name = "btnimage"
        Me.btnimage.Size = New System.Drawing.Size(16, 16)
        Me.btnimage.TabIndex = 36
        '
        'dtpTime
        '
        Me.dtpTime.CustomFormat = "hh:mm tt"
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTime.Location = New System.Drawing.Point(297, 24)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.ShowUpDown = True
        Me.dtpTime.Size = New System.Drawing.Size(72, 20)
        Me.dtpTime.TabIndex = 35
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6, Me.lstrepeat, Me.numinterval, Me.chkRepeat, Me.chkStop, Me.dtpStop})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(488, 104)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Repeat"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(40, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Stop repeating on"
        '
        'lstrepeat
        '
        Me.lstrepeat.Items.AddRange(New Object() {"Days", "Weeks", "Months", "Years"})
        Me.lstrepeat.Location = New System.Drawing.Point(224, 16)
        Me.lstrepeat.Name = "lstrepeat"
        Me.lstrepeat.Size = New System.Drawing.Size(120, 56)
        Me.lstrepeat.TabIndex = 5
        '
        'numinterval
        '
        Me.numinterval.Location = New System.Drawing.Point(168, 32)
        Me.numinterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numinterval.Name = "numinterval"
        Me.numinterval.Size = New System.Drawing.Size(56, 20)
        Me.numinterval.TabIndex = 4
        Me.numinterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkRepeat
        '
        Me.chkRepeat.Location = New System.Drawing.Point(16, 32)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(152, 24)
        Me.chkRepeat.TabIndex = 3
        Me.chkRepeat.Text = "Repeat this event every"
        '
        'chkStop
        '
        Me.chkStop.Checked = True
        Me.chkStop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStop.Location = New System.Drawing.Point(8, 64)
        Me.chkStop.Name = "chkStop"
        Me.chkStop.Size = New System.Drawing.Size(120, 16)
        Me.chkStop.TabIndex = 2
        Me.chkStop.Text = "Stop Repeating on"
        Me.chkStop.Visible = False
        '
        'dtpStop
        '
        Me.dtpStop.Location = New System.Drawing.Point(144, 80)
        Me.dtpStop.Name = "dtpStop"
        Me.dtpStop.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Note"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(273, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Description"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Event Catagory"
        '
        'dtpDate
        '
        Me.dtpDate.Location = New System.Drawing.Point(81, 24)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dtpDate.TabIndex = 29
        Me.dtpDate.Value = New Date(2002, 12, 31, 0, 0, 0, 0)
        '
        'chkEvent
        '
        Me.chkEvent.Location = New System.Drawing.Point(385, 24)
        Me.chkEvent.Name = "chkEvent"
        Me.chkEvent.Size = New System.Drawing.Size(96, 24)
        Me.chkEvent.TabIndex = 28
        Me.chkEvent.Text = "All Day Event"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(9, 144)
        Me.txtNote.MaxLength = 500
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(496, 56)
        Me.txtNote.TabIndex = 27
        Me.txtNote.Text = ""
        '
        'txtPerson
        '
        Me.txtPerson.Location = New System.Drawing.Point(273, 104)
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.Size = New System.Drawing.Size(232, 20)
        Me.txtPerson.TabIndex = 26
        Me.txtPerson.Text = ""
        '
        'cboType
        '
        Me.cboType.Location = New System.Drawing.Point(9, 104)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(232, 21)
        Me.cboType.TabIndex = 25
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDetails, Me.treeReminders, Me.BtnAddReminder, Me.Label7, Me.btnRemoveReminder})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(514, 320)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Reminders"
        '
        'lblDetails
        '
        Me.lblDetails.Location = New System.Drawing.Point(8, 232)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(488, 40)
        Me.lblDetails.TabIndex = 35
        '
        'treeReminders
        '
        Me.treeReminders.ImageIndex = -1
        Me.treeReminders.Location = New System.Drawing.Point(8, 40)
        Me.treeReminders.Name = "treeReminders"
        Me.treeReminders.SelectedImageIndex = -1
        Me.treeReminders.Size = New System.Drawing.Size(496, 192)
        Me.treeReminders.TabIndex = 34
        '
        'BtnAddReminder
        '
        Me.BtnAddReminder.Location = New System.Drawing.Point(376, 272)
        Me.BtnAddReminder.Name = "BtnAddReminder"
        Me.BtnAddReminder.Size = New System.Drawing.Size(112, 23)
        Me.BtnAddReminder.TabIndex = 33
        Me.BtnAddReminder.Text = "Add new reminder"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Current Reminders"
        '
        'btnRemoveReminder
        '
        Me.btnRemoveReminder.Location = New System.Drawing.Point(256, 272)
        Me.btnRemoveReminder.Name = "btnRemoveReminder"
        Me.btnRemoveReminder.Size = New System.Drawing.Size(112, 32)
        Me.btnRemoveReminder.TabIndex = 31
        Me.btnRemoveReminder.Text = "Remove Selected Reminder"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnaddcontacts, Me.cntAdded, Me.cntAll, Me.Splitter1})
        CType(Me.TabPage3, System.Windows.Forms.ScrollableControl).DockPadding.Bottom = 30
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(514, 320)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Contacts"
        '
        'cntAdded
        '
        Me.cntAdded.Dock = System.Windows.Forms.DockStyle.Fill
        CType(Me.cntAdded, System.Windows.Forms.ScrollableControl).DockPadding.Bottom = 30
        Me.cntAdded.Location = New System.Drawing.Point(0, 147)
        Me.cntAdded.Name = "cntAdded"
        Me.cntAdded.Size = New System.Drawing.Size(514, 143)
        Me.cntAdded.TabIndex = 1
        '
        'cntAll
        '
        Me.cntAll.Dock = System.Windows.Forms.DockStyle.Top
        CType(Me.cntAll, System.Windows.Forms.ScrollableControl).DockPadding.Bottom = 30
        Me.cntAll.Location = New System.Drawing.Point(0, 3)
        Me.cntAll.Name = "cntAll"
        Me.cntAll.Size = New System.Drawing.Size(514, 144)
        Me.cntAll.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(514, 3)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'btnaddcontacts
        '
        Me.btnaddcontacts.Location = New System.Drawing.Point(8, 296)
        Me.btnaddcontacts.Name = "btnaddcontacts"
        Me.btnaddcontacts.TabIndex = 3
        Me.btnaddcontacts.Text = "Add"
        '
        'AddAppointment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(522, 376)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.btnCancel, Me.btnOK})
        CType(Me, System.Windows.Forms.ScrollableControl).DockPadding.Bottom = 30
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddAppointment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Event"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.numinterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
