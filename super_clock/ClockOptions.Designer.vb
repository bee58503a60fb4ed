Partial Class ClockOptions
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

    Friend WithEvents rdoCountdown As System.Windows.Forms.RadioButton
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents chknext As System.Windows.Forms.CheckBox
    Friend WithEvents chkdate As System.Windows.Forms.CheckBox
    Friend WithEvents rdoShowTime As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.rdoShowTime = New System.Windows.Forms.RadioButton
        Me.rdoCountdown = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkdate = New System.Windows.Forms.CheckBox
        Me.chknext = New System.Windows.Forms.CheckBox
        Me.btnFont = New System.Windows.Forms.Button
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoShowTime
        '
        Me.rdoShowTime.Checked = True
        Me.rdoShowTime.Location = New System.Drawing.Point(8, 16)
        Me.rdoShowTime.Name = "rdoShowTime"
        Me.rdoShowTime.TabIndex = 0
        Me.rdoShowTime.TabStop = True
        Me.rdoShowTime.Text = "Current Time"
        '
        'rdoCountdown
        '
        Me.rdoCountdown.Location = New System.Drawing.Point(8, 48)
        Me.rdoCountdown.Name = "rdoCountdown"
        Me.rdoCountdown.Size = New System.Drawing.Size(152, 24)
        Me.rdoCountdown.TabIndex = 1
        Me.rdoCountdown.Text = "Countdown to next Event"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoCountdown, Me.rdoShowTime})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 80)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display"
        '
        'chkdate
        '
        Me.chkdate.Location = New System.Drawing.Point(16, 104)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.TabIndex = 3
        Me.chkdate.Text = "Show Date"
        '
        'chknext
        '
        Me.chknext.Location = New System.Drawing.Point(16, 136)
        Me.chknext.Name = "chknext"
        Me.chknext.Size = New System.Drawing.Size(112, 24)
        Me.chknext.TabIndex = 4
        Me.chknext.Text = "Show Next Event"
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(8, 168)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.TabIndex = 5
        Me.btnFont.Text = "Select Font"
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(56, 240)
        Me.btnok.Name = "btnok"
        Me.btnok.TabIndex = 6
        Me.btnok.Text = "OK"
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(136, 240)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.TabIndex = 7
        Me.btncancel.Text = "Cancel"
        '
        'ClockOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(216, 266)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btncancel, Me.btnok, Me.btnFont, Me.chknext, Me.chkdate, Me.GroupBox1})
        Me.Name = "ClockOptions"
        Me.Text = "ClockOptions"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
