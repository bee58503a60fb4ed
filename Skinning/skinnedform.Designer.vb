Partial Public Class SkinnedForm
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

   ' Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   ' NOTE: The following procedure is required by the Windows Form Designer
   ' It can be modified using the Windows Form Designer.
   ' Do not modify it using the code editor.
   Friend WithEvents mainpanel As System.Windows.Forms.Panel
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.mainpanel = New System.Windows.Forms.Panel()
      Me.SuspendLayout()
      '
      'mainpanel
      '
      Me.mainpanel.BackColor = System.Drawing.SystemColors.Control
      Me.mainpanel.Location = New System.Drawing.Point(3, 0)
      Me.mainpanel.Name = "mainpanel"
      Me.mainpanel.Size = New System.Drawing.Size(286, 263)
      Me.mainpanel.TabIndex = 0
      '
      'SkinnedForm
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(292, 266)
      MyBase.Controls.Add(Me.mainpanel)
      MyBase.DockPadding.Bottom = 3
      MyBase.DockPadding.Left = 3
      MyBase.DockPadding.Right = 3
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
      Me.Name = "SkinnedForm"
      Me.Text = "SkinnedForm"
      Me.ResumeLayout(False)

   End Sub

End Class
