Partial Class PluginManager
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
    Friend WithEvents lstplugins As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents btnconfig As System.Windows.Forms.Button
    Friend WithEvents btnload As System.Windows.Forms.Button
    Friend WithEvents btnUnload As System.Windows.Forms.Button
    Friend WithEvents btninstall As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAsm As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PluginManager))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstplugins = New System.Windows.Forms.ListView()
        Me.ColType = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.ColStatus = New System.Windows.Forms.ColumnHeader()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.btnconfig = New System.Windows.Forms.Button()
        Me.btnload = New System.Windows.Forms.Button()
        Me.btnUnload = New System.Windows.Forms.Button()
        Me.btninstall = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblAsm = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstplugins})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(312, 318)
        Me.Panel1.TabIndex = 0
        '
        'lstplugins
        '
        Me.lstplugins.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColType, Me.colName, Me.ColStatus})
        Me.lstplugins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstplugins.FullRowSelect = True
        Me.lstplugins.Name = "lstplugins"
        Me.lstplugins.Size = New System.Drawing.Size(310, 316)
        Me.lstplugins.TabIndex = 1
        Me.lstplugins.View = System.Windows.Forms.View.Details
        '
        'ColType
        '
        Me.ColType.Text = "Type"
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 164
        '
        'ColStatus
        '
        Me.ColStatus.Text = "Status"
        Me.ColStatus.Width = 77
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(328, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(34, 13)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(328, 16)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(200, 72)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "Description"
        '
        'btnconfig
        '
        Me.btnconfig.Location = New System.Drawing.Point(328, 216)
        Me.btnconfig.Name = "btnconfig"
        Me.btnconfig.TabIndex = 3
        Me.btnconfig.Text = "Configure"
        '
        'btnload
        '
        Me.btnload.Location = New System.Drawing.Point(328, 248)
        Me.btnload.Name = "btnload"
        Me.btnload.TabIndex = 4
        Me.btnload.Text = "Load"
        '
        'btnUnload
        '
        Me.btnUnload.Location = New System.Drawing.Point(408, 248)
        Me.btnUnload.Name = "btnUnload"
        Me.btnUnload.TabIndex = 5
        Me.btnUnload.Text = "Unload"
        '
        'btninstall
        '
        Me.btninstall.Location = New System.Drawing.Point(320, 288)
        Me.btninstall.Name = "btninstall"
        Me.btninstall.Size = New System.Drawing.Size(144, 23)
        Me.btninstall.TabIndex = 6
        Me.btninstall.Text = "Install New Plugin"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(328, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Assembly Information"
        '
        'lblAsm
        '
        Me.lblAsm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAsm.Location = New System.Drawing.Point(320, 112)
        Me.lblAsm.Name = "lblAsm"
        Me.lblAsm.Size = New System.Drawing.Size(208, 96)
        Me.lblAsm.TabIndex = 8
        '
        'PluginManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(536, 318)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblAsm, Me.Label1, Me.btninstall, Me.btnUnload, Me.btnload, Me.btnconfig, Me.lblDesc, Me.lblName, Me.Panel1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PluginManager"
        Me.Text = "Plugin Manager"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
