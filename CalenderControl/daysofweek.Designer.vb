Partial Class daysofweek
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

    Friend WithEvents lblSun As System.Windows.Forms.Label
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents lblWednesday As System.Windows.Forms.Label
    Friend WithEvents lblTues As System.Windows.Forms.Label
    Friend WithEvents lblSat As System.Windows.Forms.Label
    Friend WithEvents lblFri As System.Windows.Forms.Label
    Friend WithEvents lblthurs As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSun = New System.Windows.Forms.Label()
        Me.lblMon = New System.Windows.Forms.Label()
        Me.lblTues = New System.Windows.Forms.Label()
        Me.lblWednesday = New System.Windows.Forms.Label()
        Me.lblthurs = New System.Windows.Forms.Label()
        Me.lblFri = New System.Windows.Forms.Label()
        Me.lblSat = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblSun
        '
        Me.lblSun.BackColor = System.Drawing.Color.Transparent
        Me.lblSun.Location = New System.Drawing.Point(0, 0)
        Me.lblSun.Name = "lblSun"
        Me.lblSun.TabIndex = 6
        Me.lblSun.Text = "Sunday"
        Me.lblSun.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMon
        '
        Me.lblMon.BackColor = System.Drawing.Color.Transparent
        Me.lblMon.Location = New System.Drawing.Point(104, 0)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.TabIndex = 5
        Me.lblMon.Text = "Monday"
        Me.lblMon.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTues
        '
        Me.lblTues.BackColor = System.Drawing.Color.Transparent
        Me.lblTues.Location = New System.Drawing.Point(208, 0)
        Me.lblTues.Name = "lblTues"
        Me.lblTues.TabIndex = 4
        Me.lblTues.Text = "Tuesday"
        Me.lblTues.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWednesday
        '
        Me.lblWednesday.BackColor = System.Drawing.Color.Transparent
        Me.lblWednesday.Location = New System.Drawing.Point(312, 0)
        Me.lblWednesday.Name = "lblWednesday"
        Me.lblWednesday.TabIndex = 3
        Me.lblWednesday.Text = "Wednesday"
        Me.lblWednesday.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblthurs
        '
        Me.lblthurs.BackColor = System.Drawing.Color.Transparent
        Me.lblthurs.Location = New System.Drawing.Point(416, 0)
        Me.lblthurs.Name = "lblthurs"
        Me.lblthurs.TabIndex = 2
        Me.lblthurs.Text = "Thursday"
        Me.lblthurs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFri
        '
        Me.lblFri.BackColor = System.Drawing.Color.Transparent
        Me.lblFri.Location = New System.Drawing.Point(520, 0)
        Me.lblFri.Name = "lblFri"
        Me.lblFri.TabIndex = 1
        Me.lblFri.Text = "Friday"
        Me.lblFri.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSat
        '
        Me.lblSat.BackColor = System.Drawing.Color.Transparent
        Me.lblSat.Location = New System.Drawing.Point(616, 0)
        Me.lblSat.Name = "lblSat"
        Me.lblSat.TabIndex = 0
        Me.lblSat.Text = "Saturday"
        Me.lblSat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'daysofweek
        '
        Me.Controls.Add(Me.lblSun)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.lblTues)
        Me.Controls.Add(Me.lblWednesday)
        Me.Controls.Add(Me.lblthurs)
        Me.Controls.Add(Me.lblFri)
        Me.Controls.Add(Me.lblSat)
        Me.Name = "daysofweek"
        Me.Size = New System.Drawing.Size(720, 16)
        Me.ResumeLayout(False)

    End Sub

End Class
