Partial Class Setup
    Inherits Life_Runner.Plugin.ScriptOptionControl

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components) Is Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtfile = New System.Windows.Forms.TextBox()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtfile
        '
        Me.txtfile.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtfile.Name = "txtfile"
        Me.txtfile.Size = New System.Drawing.Size(392, 20)
        Me.txtfile.TabIndex = 0
        Me.txtfile.Text = ""
        '
        'btnbrowse
        '
        Me.btnbrowse.Location = New System.Drawing.Point(312, 32)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.TabIndex = 1
        Me.btnbrowse.Text = "Browse"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 40)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Choose a file to open.  The default program assiciated with that file will be use" & _
        "d to open it"
        '
        'Setup
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.btnbrowse, Me.txtfile})
        Me.Name = "Setup"
        Me.Size = New System.Drawing.Size(392, 64)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtfile As System.Windows.Forms.TextBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
