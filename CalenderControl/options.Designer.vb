Partial Class options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then If Not (components Is Nothing) Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents chkimage As System.Windows.Forms.CheckBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkimage = New System.Windows.Forms.CheckBox
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chkimage
        '
        Me.chkimage.Location = New System.Drawing.Point(8, 8)
        Me.chkimage.Name = "chkimage"
        Me.chkimage.Size = New System.Drawing.Size(152, 24)
        Me.chkimage.TabIndex = 0
        Me.chkimage.Text = "Use Background Image"
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(208, 8)
        Me.btnok.Name = "btnok"
        Me.btnok.TabIndex = 1
        Me.btnok.Text = "OK"
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(208, 40)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.TabIndex = 2
        Me.btncancel.Text = "Cancel"
        '
        'options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 72)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btncancel, Me.btnok, Me.chkimage})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "options"
        Me.Text = "options"
        Me.ResumeLayout(False)

    End Sub

End Class
