Partial Class RGBPicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents hsRed As System.Windows.Forms.HScrollBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.hsRed = New System.Windows.Forms.HScrollBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.hsGreen = New System.Windows.Forms.HScrollBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.HsBlue = New System.Windows.Forms.HScrollBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.hsAlpha = New System.Windows.Forms.HScrollBar
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Red"
        '
        'hsRed
        '
        Me.hsRed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.hsRed.Location = New System.Drawing.Point(8, 72)
        ' A user reaches Maximum - LargeChange + 1, which is 255.
        Me.hsRed.Maximum = 264
        Me.hsRed.Name = "hsRed"
        Me.hsRed.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Green"
        '
        'hsGreen
        '
        Me.hsGreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.hsGreen.Location = New System.Drawing.Point(8, 120)
        Me.hsGreen.Maximum = 264
        Me.hsGreen.Name = "hsGreen"
        Me.hsGreen.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Blue"
        '
        'HsBlue
        '
        Me.HsBlue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HsBlue.Location = New System.Drawing.Point(8, 168)
        Me.HsBlue.Maximum = 264
        Me.HsBlue.Name = "HsBlue"
        Me.HsBlue.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Aplha"
        '
        'hsAlpha
        '
        Me.hsAlpha.Location = New System.Drawing.Point(8, 24)
        Me.hsAlpha.Maximum = 264
        Me.hsAlpha.Name = "hsAlpha"
        Me.hsAlpha.TabIndex = 9
        '
        'RGBPicker
        '
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.hsAlpha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.HsBlue)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.hsGreen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.hsRed)
        Me.Name = "RGBPicker"
        Me.Size = New System.Drawing.Size(96, 184)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents hsGreen As System.Windows.Forms.HScrollBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HsBlue As System.Windows.Forms.HScrollBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents hsAlpha As System.Windows.Forms.HScrollBar
End Class
