Partial Class Appointment_DetailsForm
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
  Friend WithEvents btnEdit As System.Windows.Forms.Button
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnDelete As System.Windows.Forms.Button
  Friend WithEvents AppointmentDetails1 As Life_Runner.AppointmentDetails
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Appointment_DetailsForm))
    Me.btnEdit = New System.Windows.Forms.Button
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnDelete = New System.Windows.Forms.Button
    Me.AppointmentDetails1 = New Life_Runner.AppointmentDetails
    Me.SuspendLayout()
    '
    'btnEdit
    '
    Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEdit.Location = New System.Drawing.Point(16, 264)
    Me.btnEdit.Name = "btnEdit"
    Me.btnEdit.Size = New System.Drawing.Size(104, 24)
    Me.btnEdit.TabIndex = 5
    Me.btnEdit.Text = "Edit Appointment"
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.Location = New System.Drawing.Point(352, 264)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.TabIndex = 6
    Me.btnOK.Text = "OK"
    '
    'btnDelete
    '
    Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnDelete.Location = New System.Drawing.Point(128, 264)
    Me.btnDelete.Name = "btnDelete"
    Me.btnDelete.Size = New System.Drawing.Size(112, 23)
    Me.btnDelete.TabIndex = 7
    Me.btnDelete.Text = "Delete Appointment"
    '
    'AppointmentDetails1
    '
    Me.AppointmentDetails1.AutoScroll = True
    Me.AppointmentDetails1.Collapsable = False
    Me.AppointmentDetails1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.AppointmentDetails1.Name = "AppointmentDetails1"
    Me.AppointmentDetails1.Size = New System.Drawing.Size(440, 263)
    Me.AppointmentDetails1.TabIndex = 8
    '
    'Appointment_DetailsForm
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(440, 288)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.AppointmentDetails1, Me.btnDelete, Me.btnOK, Me.btnEdit})
    Me.DockPadding.Bottom = 25
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Appointment_DetailsForm"
    Me.ShowInTaskbar = False
    Me.Text = "Event Details"
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
