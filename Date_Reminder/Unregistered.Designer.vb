Partial Class Unregistered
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblbeta As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents lblDays As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnnow As System.Windows.Forms.Button
    Friend WithEvents btnlater As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblbeta = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnnow = New System.Windows.Forms.Button()
        Me.btnlater = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.lblbeta)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.btnexit)
        Me.Panel1.Controls.Add(Me.lblDays)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnnow)
        Me.Panel1.Controls.Add(Me.btnlater)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 320)
        Me.Panel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(192, 256)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 24)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "I already registered"
        '
        'lblbeta
        '
        Me.lblbeta.Location = New System.Drawing.Point(9, 181)
        Me.lblbeta.Name = "lblbeta"
        Me.lblbeta.Size = New System.Drawing.Size(264, 23)
        Me.lblbeta.TabIndex = 15
        Me.lblbeta.Text = "This is a Beta Version, it cannot be registered"
        Me.lblbeta.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(9, 101)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(168, 23)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.vendor-site.example"
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(16, 288)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.TabIndex = 13
        Me.btnexit.Text = "Exit"
        '
        'lblDays
        '
        Me.lblDays.Location = New System.Drawing.Point(1, 125)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(216, 16)
        Me.lblDays.TabIndex = 12
        Me.lblDays.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(260, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "To Register your copy of Life Runner, visit"
        '
        'btnnow
        '
        Me.btnnow.Location = New System.Drawing.Point(112, 288)
        Me.btnnow.Name = "btnnow"
        Me.btnnow.Size = New System.Drawing.Size(88, 23)
        Me.btnnow.TabIndex = 10
        Me.btnnow.Text = "Register Now"
        '
        'btnlater
        '
        Me.btnlater.Location = New System.Drawing.Point(216, 288)
        Me.btnlater.Name = "btnlater"
        Me.btnlater.Size = New System.Drawing.Size(96, 23)
        Me.btnlater.TabIndex = 9
        Me.btnlater.Text = "Register Later"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 40)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "This Product is unregistered.  Until you register your copy, you are limited to a" & _
            " 15 day, full-featured, trial version."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Unregistered
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Unregistered"
        Me.ShowInTaskbar = False
        Me.Text = "Unregistered"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
