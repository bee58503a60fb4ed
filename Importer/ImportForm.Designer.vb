Partial Class ImportForm
    Inherits System.Windows.Forms.Form

#Region " Dispose "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
#Region " Windows Form Designer generated code "

    Friend WithEvents btnimport As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chktemp As System.Windows.Forms.CheckBox
    Friend WithEvents txtfile As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ImportForm))
        Me.txtfile = New System.Windows.Forms.TextBox
        Me.btnimport = New System.Windows.Forms.Button
        Me.chktemp = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtfile
        '
        Me.txtfile.Location = New System.Drawing.Point(0, 16)
        Me.txtfile.Name = "txtfile"
        Me.txtfile.Size = New System.Drawing.Size(248, 20)
        Me.txtfile.TabIndex = 0
        Me.txtfile.Text = ""
        '
        'btnimport
        '
        Me.btnimport.Location = New System.Drawing.Point(168, 48)
        Me.btnimport.Name = "btnimport"
        Me.btnimport.TabIndex = 1
        Me.btnimport.Text = "Browse"
        '
        'chktemp
        '
        Me.chktemp.Location = New System.Drawing.Point(8, 48)
        Me.chktemp.Name = "chktemp"
        Me.chktemp.Size = New System.Drawing.Size(152, 32)
        Me.chktemp.TabIndex = 2
        Me.chktemp.Text = "Temporary Import (events will not be saved)"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(168, 88)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(80, 88)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'ImportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(248, 118)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnOK, Me.chktemp, Me.btnimport, Me.txtfile})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ImportForm"
        Me.Text = "Import XML List"
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
