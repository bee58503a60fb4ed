Partial Class LRPlugin
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The view leaves the shared appointment table and the form's clock.
            RemoveHandler Life_Runner.AppointmentLinker.Appointments.NewAppointmentAdded, AddressOf Addnewappt
            If baseform IsNot Nothing Then RemoveHandler baseform.SecondTimerTick, AddressOf tick
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbldate As System.Windows.Forms.Label
    Friend WithEvents lblnext As System.Windows.Forms.Label
    Friend WithEvents lbltoday As System.Windows.Forms.Label
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbldate = New System.Windows.Forms.Label
        Me.lblnext = New System.Windows.Forms.Label
        Me.lbltoday = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Today"
        '
        'lbldate
        '
        Me.lbldate.AutoSize = True
        Me.lbldate.BackColor = System.Drawing.Color.Transparent
        Me.lbldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldate.Location = New System.Drawing.Point(8, 48)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(78, 13)
        Me.lbldate.TabIndex = 2
        Me.lbldate.Text = "Date and Time"
        '
        'lblnext
        '
        Me.lblnext.AutoSize = True
        Me.lblnext.BackColor = System.Drawing.Color.Transparent
        Me.lblnext.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnext.Location = New System.Drawing.Point(8, 72)
        Me.lblnext.Name = "lblnext"
        Me.lblnext.Size = New System.Drawing.Size(91, 19)
        Me.lblnext.TabIndex = 3
        Me.lblnext.Text = "Next Event:"
        '
        'lbltoday
        '
        Me.lbltoday.AutoSize = True
        Me.lbltoday.BackColor = System.Drawing.Color.Transparent
        Me.lbltoday.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltoday.Location = New System.Drawing.Point(16, 120)
        Me.lbltoday.Name = "lbltoday"
        Me.lbltoday.Size = New System.Drawing.Size(81, 13)
        Me.lbltoday.TabIndex = 4
        Me.lbltoday.Text = "Today's Events"
        '
        'LRPlugin
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbltoday, Me.lblnext, Me.lbldate, Me.Label1})
        Me.Name = "LRPlugin"
        Me.Size = New System.Drawing.Size(352, 432)
        Me.ResumeLayout(False)

    End Sub

End Class
