Imports Skinning
Partial Class AppointmentDetails
    Inherits Skinning.SkinnedUserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tabgeneral As System.Windows.Forms.TabPage
    Friend WithEvents picType As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents tabreminders As System.Windows.Forms.TabPage
    Friend WithEvents ReminderViewer1 As Life_Runner.ReminderViewer
    Friend WithEvents tabcontacts As System.Windows.Forms.TabPage
    Friend WithEvents ContactViewer1 As Life_Runner.ContactViewer
    Friend WithEvents tabDetails As System.Windows.Forms.TabControl
    Friend WithEvents lblRepeat As System.Windows.Forms.Label
    Friend WithEvents btnCollapse As System.Windows.Forms.Button
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabDetails = New System.Windows.Forms.TabControl
        Me.tabgeneral = New System.Windows.Forms.TabPage
        Me.lblRepeat = New System.Windows.Forms.Label
        Me.picType = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.tabreminders = New System.Windows.Forms.TabPage
        Me.ReminderViewer1 = New Life_Runner.ReminderViewer
        Me.tabcontacts = New System.Windows.Forms.TabPage
        Me.ContactViewer1 = New Life_Runner.ContactViewer
        Me.btnCollapse = New System.Windows.Forms.Button
        Me.tabDetails.SuspendLayout()
        Me.tabgeneral.SuspendLayout()
        Me.tabreminders.SuspendLayout()
        Me.tabcontacts.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabDetails
        '
        Me.tabDetails.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabDetails.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabgeneral, Me.tabreminders, Me.tabcontacts})
        Me.tabDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabDetails.HotTrack = True
        Me.tabDetails.Location = New System.Drawing.Point(0, 20)
        Me.tabDetails.Multiline = True
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.SelectedIndex = 0
        Me.tabDetails.Size = New System.Drawing.Size(424, 252)
        Me.tabDetails.TabIndex = 9
        '
        'tabgeneral
        '
        Me.tabgeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblRepeat, Me.picType, Me.Label5, Me.Label4, Me.Label3, Me.Label2, Me.Label1, Me.lblEnd, Me.lblStart, Me.txtNote, Me.lblDescription, Me.lblType})
        Me.tabgeneral.Location = New System.Drawing.Point(4, 25)
        Me.tabgeneral.Name = "tabgeneral"
        Me.tabgeneral.Size = New System.Drawing.Size(416, 223)
        Me.tabgeneral.TabIndex = 0
        Me.tabgeneral.Text = "General"
        '
        'lblRepeat
        '
        Me.lblRepeat.AutoSize = True
        Me.lblRepeat.Location = New System.Drawing.Point(8, 104)
        Me.lblRepeat.Name = "lblRepeat"
        Me.lblRepeat.Size = New System.Drawing.Size(84, 13)
        Me.lblRepeat.TabIndex = 25
        Me.lblRepeat.Text = "Does not repeat"
        '
        'picType
        '
        Me.picType.Location = New System.Drawing.Point(8, 32)
        Me.picType.Name = "picType"
        Me.picType.Size = New System.Drawing.Size(20, 20)
        Me.picType.TabIndex = 24
        Me.picType.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Note"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(200, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Ends"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(200, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Starts"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Description"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Catagory"
        '
        'lblEnd
        '
        Me.lblEnd.Location = New System.Drawing.Point(200, 80)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(208, 32)
        Me.lblEnd.TabIndex = 18
        '
        'lblStart
        '
        Me.lblStart.Location = New System.Drawing.Point(200, 32)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(208, 24)
        Me.lblStart.TabIndex = 17
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(0, 144)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(416, 74)
        Me.txtNote.TabIndex = 16
        Me.txtNote.Text = "Note"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(8, 72)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(192, 32)
        Me.lblDescription.TabIndex = 15
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(40, 32)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(128, 16)
        Me.lblType.TabIndex = 14
        '
        'tabreminders
        '
        Me.tabreminders.Controls.AddRange(New System.Windows.Forms.Control() {Me.ReminderViewer1})
        Me.tabreminders.Location = New System.Drawing.Point(4, 25)
        Me.tabreminders.Name = "tabreminders"
        Me.tabreminders.Size = New System.Drawing.Size(416, 223)
        Me.tabreminders.TabIndex = 2
        Me.tabreminders.Text = "Reminders"
        Me.tabreminders.Visible = False
        '
        'ReminderViewer1
        '
        Me.ReminderViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReminderViewer1.Name = "ReminderViewer1"
        Me.ReminderViewer1.Size = New System.Drawing.Size(416, 223)
        Me.ReminderViewer1.TabIndex = 0
        '
        'tabcontacts
        '
        Me.tabcontacts.Controls.AddRange(New System.Windows.Forms.Control() {Me.ContactViewer1})
        Me.tabcontacts.Location = New System.Drawing.Point(4, 25)
        Me.tabcontacts.Name = "tabcontacts"
        Me.tabcontacts.Size = New System.Drawing.Size(416, 223)
        Me.tabcontacts.TabIndex = 1
        Me.tabcontacts.Text = "Contacts"
        Me.tabcontacts.Visible = False
        '
        'ContactViewer1
        '
        Me.ContactViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactViewer1.DockPadding.Bottom = 30
        Me.ContactViewer1.Name = "ContactViewer1"
        Me.ContactViewer1.Size = New System.Drawing.Size(416, 223)
        Me.ContactViewer1.TabIndex = 0
        '
        'btnCollapse
        '
        Me.btnCollapse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCollapse.Location = New System.Drawing.Point(392, 0)
        Me.btnCollapse.Name = "btnCollapse"
        Me.btnCollapse.Size = New System.Drawing.Size(30, 20)
        Me.btnCollapse.TabIndex = 10
        Me.btnCollapse.Text = ">>"
        '
        'AppointmentDetails
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCollapse, Me.tabDetails})
        Me.DockPadding.Top = 20
        Me.Name = "AppointmentDetails"
        Me.Size = New System.Drawing.Size(424, 272)
        Me.tabDetails.ResumeLayout(False)
        Me.tabgeneral.ResumeLayout(False)
        Me.tabreminders.ResumeLayout(False)
        Me.tabcontacts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
