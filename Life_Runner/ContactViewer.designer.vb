Partial Class ContactViewer
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents cbofield As System.Windows.Forms.ComboBox
	Friend WithEvents txtinfo As System.Windows.Forms.TextBox
	Friend WithEvents btnSearch As System.Windows.Forms.Button
	Friend WithEvents lstContacts As System.Windows.Forms.ListView
	Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstContacts = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.cbofield = New System.Windows.Forms.ComboBox
        Me.txtinfo = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuRemove = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'lstContacts
        '
        Me.lstContacts.AllowColumnReorder = True
        Me.lstContacts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lstContacts.ContextMenu = Me.ContextMenu1
        Me.lstContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstContacts.FullRowSelect = True
        Me.lstContacts.GridLines = True
        Me.lstContacts.HideSelection = False
        Me.lstContacts.Name = "lstContacts"
        Me.lstContacts.Size = New System.Drawing.Size(376, 234)
        Me.lstContacts.TabIndex = 8
        Me.lstContacts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Last Name"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "First Name"
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "City"
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Home Phone"
        Me.ColumnHeader4.Width = 90
        '
        'cbofield
        '
        Me.cbofield.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbofield.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbofield.Location = New System.Drawing.Point(8, 240)
        Me.cbofield.Name = "cbofield"
        Me.cbofield.Size = New System.Drawing.Size(121, 21)
        Me.cbofield.TabIndex = 9
        '
        'txtinfo
        '
        Me.txtinfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtinfo.Location = New System.Drawing.Point(144, 240)
        Me.txtinfo.Name = "txtinfo"
        Me.txtinfo.TabIndex = 10
        Me.txtinfo.Text = ""
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(256, 240)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "Search"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.mnuRemove})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Add New Contact"
        '
        'mnuRemove
        '
        Me.mnuRemove.Index = 1
        Me.mnuRemove.Text = "Remove Selected Contacts"
        '
        'ContactViewer
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnSearch, Me.txtinfo, Me.cbofield, Me.lstContacts})
        Me.DockPadding.Bottom = 30
        Me.Name = "ContactViewer"
        Me.Size = New System.Drawing.Size(376, 264)
        Me.ResumeLayout(False)

    End Sub

End Class
