Partial Class AddScript
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If Not currentopt Is Nothing Then
      Me.Controls.Remove(currentopt)
		End If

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
  Friend WithEvents grpset As System.Windows.Forms.GroupBox
  Friend WithEvents lstScripts As System.Windows.Forms.ListBox
  Friend WithEvents chkSilent As System.Windows.Forms.CheckBox
  Friend WithEvents chkIdle As System.Windows.Forms.CheckBox
  Friend WithEvents btnok As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AddScript))
    Me.grpset = New System.Windows.Forms.GroupBox
    Me.lstScripts = New System.Windows.Forms.ListBox
    Me.chkIdle = New System.Windows.Forms.CheckBox
    Me.chkSilent = New System.Windows.Forms.CheckBox
    Me.btnok = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'grpset
    '
    Me.grpset.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grpset.Location = New System.Drawing.Point(0, 121)
    Me.grpset.Name = "grpset"
    Me.grpset.Size = New System.Drawing.Size(416, 153)
    Me.grpset.TabIndex = 3
    Me.grpset.TabStop = False
    Me.grpset.Text = "Options"
    '
    'lstScripts
    '
    Me.lstScripts.Dock = System.Windows.Forms.DockStyle.Top
    Me.lstScripts.Name = "lstScripts"
    Me.lstScripts.Size = New System.Drawing.Size(416, 121)
    Me.lstScripts.TabIndex = 2
    '
    'chkIdle
    '
    Me.chkIdle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chkIdle.Checked = True
    Me.chkIdle.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkIdle.Location = New System.Drawing.Point(8, 280)
    Me.chkIdle.Name = "chkIdle"
    Me.chkIdle.Size = New System.Drawing.Size(360, 24)
    Me.chkIdle.TabIndex = 4
    Me.chkIdle.Text = "Run this script in idle mode"
    '
    'chkSilent
    '
    Me.chkSilent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chkSilent.Checked = True
    Me.chkSilent.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkSilent.Location = New System.Drawing.Point(8, 312)
    Me.chkSilent.Name = "chkSilent"
    Me.chkSilent.Size = New System.Drawing.Size(360, 24)
    Me.chkSilent.TabIndex = 5
    Me.chkSilent.Text = "Run this script in silent mode"
    '
    'btnok
    '
    Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnok.Location = New System.Drawing.Point(256, 344)
    Me.btnok.Name = "btnok"
    Me.btnok.TabIndex = 6
    Me.btnok.Text = "OK"
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.Location = New System.Drawing.Point(336, 344)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.TabIndex = 7
    Me.btnCancel.Text = "Cancel"
    '
    'AddScript
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(416, 374)
    Me.ControlBox = False
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnok, Me.chkSilent, Me.chkIdle, Me.grpset, Me.lstScripts})
    Me.DockPadding.Bottom = 100
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "AddScript"
    Me.Text = "AddScript"
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
