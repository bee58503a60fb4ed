Partial Class setdate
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

	Friend WithEvents dtpMonth As System.Windows.Forms.DateTimePicker
	Friend WithEvents btnok As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents chkback As System.Windows.Forms.CheckBox
	Friend WithEvents chkIcons As System.Windows.Forms.CheckBox

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'This call is required by the Windows Form Designer.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.dtpMonth = New System.Windows.Forms.DateTimePicker
		Me.btnok = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.chkback = New System.Windows.Forms.CheckBox
		Me.chkIcons = New System.Windows.Forms.CheckBox
		Me.SuspendLayout()
		'
		'dtpMonth
		'
		Me.dtpMonth.CustomFormat = "MMMM - yyyy"
		Me.dtpMonth.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpMonth.Location = New System.Drawing.Point(24, 40)
		Me.dtpMonth.Name = "dtpMonth"
		Me.dtpMonth.Size = New System.Drawing.Size(120, 20)
		Me.dtpMonth.TabIndex = 0
		'
		'btnok
		'
		Me.btnok.Location = New System.Drawing.Point(176, 40)
		Me.btnok.Name = "btnok"
		Me.btnok.TabIndex = 1
		Me.btnok.Text = "OK"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(125, 13)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Choose a month to print"
		'
		'chkback
		'
		Me.chkback.Location = New System.Drawing.Point(16, 64)
		Me.chkback.Name = "chkback"
		Me.chkback.Size = New System.Drawing.Size(120, 24)
		Me.chkback.TabIndex = 3
		Me.chkback.Text = "Print Background"
		'
		'chkIcons
		'
		Me.chkIcons.Location = New System.Drawing.Point(16, 88)
		Me.chkIcons.Name = "chkIcons"
		Me.chkIcons.Size = New System.Drawing.Size(128, 24)
		Me.chkIcons.TabIndex = 4
		Me.chkIcons.Text = "Print Catagory Icons"
		'
		'setdate
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(264, 110)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkIcons, Me.chkback, Me.Label1, Me.btnok, Me.dtpMonth})
		Me.Name = "setdate"
		Me.Text = "setdate"
		Me.ResumeLayout(False)

	End Sub

End Class
