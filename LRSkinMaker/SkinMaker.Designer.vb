Partial Class SkinMaker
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
    Friend WithEvents picButton As System.Windows.Forms.PictureBox
    Friend WithEvents Rgbbuttons As RGBPicker
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents picGradient As System.Windows.Forms.PictureBox
    Friend WithEvents rgbColor1 As RGBPicker
    Friend WithEvents rgbcolor2 As RGBPicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents picback As System.Windows.Forms.PictureBox
    Friend WithEvents btnBackImage As System.Windows.Forms.Button
    Friend WithEvents btnbackcolor As System.Windows.Forms.Button
    Friend WithEvents BtnHighlightBackColor As System.Windows.Forms.Button
    Friend WithEvents btnHightlightColor As System.Windows.Forms.Button
    Friend WithEvents BtnTitleColor As System.Windows.Forms.Button
    Friend WithEvents BtnBorderColor As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.picButton = New System.Windows.Forms.PictureBox()
        Me.Rgbbuttons = New RGBPicker()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.picGradient = New System.Windows.Forms.PictureBox()
        Me.rgbColor1 = New RGBPicker()
        Me.rgbcolor2 = New RGBPicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.picback = New System.Windows.Forms.PictureBox()
        Me.btnBackImage = New System.Windows.Forms.Button()
        Me.btnbackcolor = New System.Windows.Forms.Button()
        Me.BtnHighlightBackColor = New System.Windows.Forms.Button()
        Me.btnHightlightColor = New System.Windows.Forms.Button()
        Me.BtnTitleColor = New System.Windows.Forms.Button()
        Me.BtnBorderColor = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'picButton
        '
        Me.picButton.Location = New System.Drawing.Point(304, 40)
        Me.picButton.Name = "picButton"
        Me.picButton.Size = New System.Drawing.Size(16, 16)
        Me.picButton.TabIndex = 0
        Me.picButton.TabStop = False
        '
        'Rgbbuttons
        '
        Me.Rgbbuttons.Alpha = True
        Me.Rgbbuttons.Color = System.Drawing.Color.Empty
        Me.Rgbbuttons.Location = New System.Drawing.Point(288, 80)
        Me.Rgbbuttons.Name = "Rgbbuttons"
        Me.Rgbbuttons.Size = New System.Drawing.Size(96, 184)
        Me.Rgbbuttons.TabIndex = 1
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(80, 384)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(192, 20)
        Me.txtname.TabIndex = 2
        Me.txtname.Text = "NewSkin"
        '
        'btnok
        '
        Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.Location = New System.Drawing.Point(288, 384)
        Me.btnok.Name = "btnok"
        Me.btnok.TabIndex = 3
        Me.btnok.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(376, 384)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(296, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Button Color"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 384)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Skin Name"
        '
        'picGradient
        '
        Me.picGradient.Location = New System.Drawing.Point(16, 40)
        Me.picGradient.Name = "picGradient"
        Me.picGradient.Size = New System.Drawing.Size(100, 20)
        Me.picGradient.TabIndex = 7
        Me.picGradient.TabStop = False
        '
        'rgbColor1
        '
        Me.rgbColor1.Alpha = False
        Me.rgbColor1.Color = System.Drawing.Color.Empty
        Me.rgbColor1.Location = New System.Drawing.Point(8, 72)
        Me.rgbColor1.Name = "rgbColor1"
        Me.rgbColor1.Size = New System.Drawing.Size(96, 136)
        Me.rgbColor1.TabIndex = 8
        '
        'rgbcolor2
        '
        Me.rgbcolor2.Alpha = False
        Me.rgbcolor2.Color = System.Drawing.Color.Empty
        Me.rgbcolor2.Location = New System.Drawing.Point(136, 72)
        Me.rgbcolor2.Name = "rgbcolor2"
        Me.rgbcolor2.Size = New System.Drawing.Size(96, 136)
        Me.rgbcolor2.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Title Bar and Menu Bar"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(456, 381)
        Me.TabControl1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.picButton)
        Me.TabPage1.Controls.Add(Me.Rgbbuttons)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.rgbColor1)
        Me.TabPage1.Controls.Add(Me.rgbcolor2)
        Me.TabPage1.Controls.Add(Me.picGradient)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(448, 355)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Title Bar and Menu Bar"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.picback)
        Me.TabPage2.Controls.Add(Me.btnBackImage)
        Me.TabPage2.Controls.Add(Me.btnbackcolor)
        Me.TabPage2.Controls.Add(Me.BtnHighlightBackColor)
        Me.TabPage2.Controls.Add(Me.btnHightlightColor)
        Me.TabPage2.Controls.Add(Me.BtnTitleColor)
        Me.TabPage2.Controls.Add(Me.BtnBorderColor)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(448, 355)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Colors"
        '
        'picback
        '
        Me.picback.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picback.Location = New System.Drawing.Point(192, 64)
        Me.picback.Name = "picback"
        Me.picback.Size = New System.Drawing.Size(248, 192)
        Me.picback.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picback.TabIndex = 16
        Me.picback.TabStop = False
        '
        'btnBackImage
        '
        Me.btnBackImage.Location = New System.Drawing.Point(320, 24)
        Me.btnBackImage.Name = "btnBackImage"
        Me.btnBackImage.Size = New System.Drawing.Size(120, 23)
        Me.btnBackImage.TabIndex = 15
        Me.btnBackImage.Text = "Background Image"
        '
        'btnbackcolor
        '
        Me.btnbackcolor.Location = New System.Drawing.Point(8, 24)
        Me.btnbackcolor.Name = "btnbackcolor"
        Me.btnbackcolor.Size = New System.Drawing.Size(112, 23)
        Me.btnbackcolor.TabIndex = 14
        Me.btnbackcolor.Text = "Background Color"
        '
        'BtnHighlightBackColor
        '
        Me.BtnHighlightBackColor.Location = New System.Drawing.Point(8, 152)
        Me.BtnHighlightBackColor.Name = "BtnHighlightBackColor"
        Me.BtnHighlightBackColor.Size = New System.Drawing.Size(112, 23)
        Me.BtnHighlightBackColor.TabIndex = 13
        Me.BtnHighlightBackColor.Text = "Text Highlight"
        '
        'btnHightlightColor
        '
        Me.btnHightlightColor.Location = New System.Drawing.Point(8, 120)
        Me.btnHightlightColor.Name = "btnHightlightColor"
        Me.btnHightlightColor.Size = New System.Drawing.Size(112, 23)
        Me.btnHightlightColor.TabIndex = 12
        Me.btnHightlightColor.Text = "Highlight Color"
        '
        'BtnTitleColor
        '
        Me.BtnTitleColor.Location = New System.Drawing.Point(8, 88)
        Me.BtnTitleColor.Name = "BtnTitleColor"
        Me.BtnTitleColor.Size = New System.Drawing.Size(112, 23)
        Me.BtnTitleColor.TabIndex = 11
        Me.BtnTitleColor.Text = "Text Color "
        '
        'BtnBorderColor
        '
        Me.BtnBorderColor.Location = New System.Drawing.Point(8, 56)
        Me.BtnBorderColor.Name = "BtnBorderColor"
        Me.BtnBorderColor.Size = New System.Drawing.Size(112, 24)
        Me.BtnBorderColor.TabIndex = 10
        Me.BtnBorderColor.Text = "Border Color"
        '
        'SkinMaker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 406)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.txtname)
        Me.Controls.Add(Me.Label2)
        Me.DockPadding.Bottom = 25
        Me.Name = "SkinMaker"
        Me.Text = "SkinMaker"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
