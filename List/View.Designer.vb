<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class filterdate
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

    Friend WithEvents dtpbefore As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpafter As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkfilterbefore As System.Windows.Forms.CheckBox
    Friend WithEvents chfilterafter As System.Windows.Forms.CheckBox
    Friend WithEvents btnFilter As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtpbefore = New System.Windows.Forms.DateTimePicker
        Me.dtpafter = New System.Windows.Forms.DateTimePicker
        Me.chkfilterbefore = New System.Windows.Forms.CheckBox
        Me.chfilterafter = New System.Windows.Forms.CheckBox
        Me.btnFilter = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'dtpbefore
        '
        Me.dtpbefore.Location = New System.Drawing.Point(0, 48)
        Me.dtpbefore.Name = "dtpbefore"
        Me.dtpbefore.TabIndex = 0
        '
        'dtpafter
        '
        Me.dtpafter.Location = New System.Drawing.Point(0, 104)
        Me.dtpafter.Name = "dtpafter"
        Me.dtpafter.TabIndex = 1
        '
        'chkfilterbefore
        '
        Me.chkfilterbefore.Location = New System.Drawing.Point(8, 24)
        Me.chkfilterbefore.Name = "chkfilterbefore"
        Me.chkfilterbefore.Size = New System.Drawing.Size(152, 24)
        Me.chkfilterbefore.TabIndex = 2
        Me.chkfilterbefore.Text = "Filter out events before :"
        '
        'chfilterafter
        '
        Me.chfilterafter.Location = New System.Drawing.Point(8, 80)
        Me.chfilterafter.Name = "chfilterafter"
        Me.chfilterafter.Size = New System.Drawing.Size(160, 24)
        Me.chfilterafter.TabIndex = 3
        Me.chfilterafter.Text = "Filter out events after"
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(224, 96)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.TabIndex = 4
        Me.btnFilter.Text = "Filter"
        '
        'filterdate
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnFilter, Me.chfilterafter, Me.chkfilterbefore, Me.dtpafter, Me.dtpbefore})
        Me.Name = "filterdate"
        Me.Size = New System.Drawing.Size(304, 128)
        Me.ResumeLayout(False)

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class List_View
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

    Friend WithEvents lstappts As System.Windows.Forms.ListView
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents coltime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents MyDetails As Life_Runner.AppointmentDetails
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstappts = New System.Windows.Forms.ListView
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colDesc = New System.Windows.Forms.ColumnHeader
        Me.colDate = New System.Windows.Forms.ColumnHeader
        Me.coltime = New System.Windows.Forms.ColumnHeader
        Me.btnadd = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.MyDetails = New Life_Runner.AppointmentDetails
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.SuspendLayout()
        '
        'lstappts
        '
        Me.lstappts.BackColor = System.Drawing.SystemColors.Window
        Me.lstappts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colType, Me.colDesc, Me.colDate, Me.coltime})
        Me.lstappts.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstappts.FullRowSelect = True
        Me.lstappts.HideSelection = False
        Me.lstappts.Name = "lstappts"
        Me.lstappts.Size = New System.Drawing.Size(416, 207)
        Me.lstappts.TabIndex = 0
        Me.lstappts.View = System.Windows.Forms.View.Details
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 89
        '
        'colDesc
        '
        Me.colDesc.Text = "Description"
        Me.colDesc.Width = 185
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        Me.colDate.Width = 87
        '
        'coltime
        '
        Me.coltime.Text = "Time"
        Me.coltime.Width = 89
        '
        'btnadd
        '
        Me.btnadd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnadd.Location = New System.Drawing.Point(8, 448)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(128, 23)
        Me.btnadd.TabIndex = 4
        Me.btnadd.Text = "Add New Event"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(144, 448)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(128, 23)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "Delete Selected Event"
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Location = New System.Drawing.Point(280, 448)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(128, 23)
        Me.btnEdit.TabIndex = 6
        Me.btnEdit.Text = "Edit Selected Event"
        '
        'MyDetails
        '
        Me.MyDetails.Collapsable = False
        Me.MyDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MyDetails.DockPadding.Top = 20
        Me.MyDetails.Location = New System.Drawing.Point(0, 207)
        Me.MyDetails.Name = "MyDetails"
        Me.MyDetails.Size = New System.Drawing.Size(416, 240)
        Me.MyDetails.TabIndex = 8
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 204)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(416, 3)
        Me.Splitter1.TabIndex = 9
        Me.Splitter1.TabStop = False
        '
        'List_View
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Splitter1, Me.lstappts, Me.MyDetails, Me.btnEdit, Me.btnDelete, Me.btnadd})
        Me.DockPadding.Bottom = 25
        Me.Name = "List_View"
        Me.Size = New System.Drawing.Size(416, 472)
        Me.ResumeLayout(False)

    End Sub

End Class
