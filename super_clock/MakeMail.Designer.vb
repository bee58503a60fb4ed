Partial Class MakeMail
    Inherits Life_Runner.Plugin.ScriptOptionControl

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.txtcc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtMessage = New System.Windows.Forms.RichTextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.BtnLoad = New System.Windows.Forms.Button
        Me.chkinfo = New System.Windows.Forms.CheckBox
        Me.chkcontacts = New System.Windows.Forms.CheckBox
        Me.lstfields = New System.Windows.Forms.ListBox
        Me.btnTest = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To :"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(64, 8)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(296, 20)
        Me.txtTo.TabIndex = 1
        Me.txtTo.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "From :"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(64, 40)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(296, 20)
        Me.txtFrom.TabIndex = 3
        Me.txtFrom.Text = ""
        '
        'txtcc
        '
        Me.txtcc.Location = New System.Drawing.Point(64, 72)
        Me.txtcc.Name = "txtcc"
        Me.txtcc.Size = New System.Drawing.Size(296, 20)
        Me.txtcc.TabIndex = 4
        Me.txtcc.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "cc : "
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(64, 104)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(296, 20)
        Me.txtSubject.TabIndex = 6
        Me.txtSubject.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Subject : "
        '
        'txtMessage
        '
        Me.txtMessage.AllowDrop = True
        Me.txtMessage.Location = New System.Drawing.Point(8, 144)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(352, 96)
        Me.txtMessage.TabIndex = 8
        Me.txtMessage.Text = "RichTextBox1"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(368, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 24)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Save Text"
        Me.btnSave.Visible = False
        '
        'BtnLoad
        '
        Me.BtnLoad.Location = New System.Drawing.Point(368, 40)
        Me.BtnLoad.Name = "BtnLoad"
        Me.BtnLoad.TabIndex = 10
        Me.BtnLoad.Text = "Load Text"
        Me.BtnLoad.Visible = False
        '
        'chkinfo
        '
        Me.chkinfo.Location = New System.Drawing.Point(16, 240)
        Me.chkinfo.Name = "chkinfo"
        Me.chkinfo.Size = New System.Drawing.Size(224, 24)
        Me.chkinfo.TabIndex = 11
        Me.chkinfo.Text = "Include Information about the event"
        '
        'chkcontacts
        '
        Me.chkcontacts.Location = New System.Drawing.Point(16, 264)
        Me.chkcontacts.Name = "chkcontacts"
        Me.chkcontacts.Size = New System.Drawing.Size(368, 24)
        Me.chkcontacts.TabIndex = 12
        Me.chkcontacts.Text = "Send a customized Email to each contact in this events contact list"
        '
        'lstfields
        '
        Me.lstfields.AllowDrop = True
        Me.lstfields.Location = New System.Drawing.Point(368, 88)
        Me.lstfields.Name = "lstfields"
        Me.lstfields.Size = New System.Drawing.Size(96, 147)
        Me.lstfields.TabIndex = 13
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(368, 304)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.TabIndex = 14
        Me.btnTest.Text = "Test"
        Me.btnTest.Visible = False
        '
        'MakeMail
        '
        Me.AutoScroll = True
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnTest, Me.lstfields, Me.chkcontacts, Me.chkinfo, Me.BtnLoad, Me.btnSave, Me.txtMessage, Me.Label4, Me.txtSubject, Me.Label3, Me.txtcc, Me.txtFrom, Me.Label2, Me.txtTo, Me.Label1})
        Me.Name = "MakeMail"
        Me.Size = New System.Drawing.Size(472, 328)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtcc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents BtnLoad As System.Windows.Forms.Button
    Friend WithEvents chkinfo As System.Windows.Forms.CheckBox
    Friend WithEvents chkcontacts As System.Windows.Forms.CheckBox
    Friend WithEvents lstfields As System.Windows.Forms.ListBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
End Class
