<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StripChart
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbRange0 = New System.Windows.Forms.RadioButton()
        Me.rbRange1 = New System.Windows.Forms.RadioButton()
        Me.rbRange2 = New System.Windows.Forms.RadioButton()
        Me.rbRange3 = New System.Windows.Forms.RadioButton()
        Me.rbRange4 = New System.Windows.Forms.RadioButton()
        Me.rbRange5 = New System.Windows.Forms.RadioButton()
        Me.rbRange6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbAuto = New System.Windows.Forms.RadioButton()
        Me.rbUser = New System.Windows.Forms.RadioButton()
        Me.tbYMax = New System.Windows.Forms.TextBox()
        Me.tbYMin = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.rbOutputShort = New System.Windows.Forms.RadioButton()
        Me.rbOutputHalf = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbRange0)
        Me.GroupBox1.Controls.Add(Me.rbRange1)
        Me.GroupBox1.Controls.Add(Me.rbRange2)
        Me.GroupBox1.Controls.Add(Me.rbRange3)
        Me.GroupBox1.Controls.Add(Me.rbRange4)
        Me.GroupBox1.Controls.Add(Me.rbRange5)
        Me.GroupBox1.Controls.Add(Me.rbRange6)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 190)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Time Window"
        '
        'rbRange0
        '
        Me.rbRange0.AutoSize = True
        Me.rbRange0.Location = New System.Drawing.Point(10, 20)
        Me.rbRange0.Name = "rbRange0"
        Me.rbRange0.Size = New System.Drawing.Size(69, 17)
        Me.rbRange0.TabIndex = 0
        Me.rbRange0.Tag = "0"
        Me.rbRange0.Text = "2 minutes"
        '
        'rbRange1
        '
        Me.rbRange1.AutoSize = True
        Me.rbRange1.Location = New System.Drawing.Point(10, 43)
        Me.rbRange1.Name = "rbRange1"
        Me.rbRange1.Size = New System.Drawing.Size(75, 17)
        Me.rbRange1.TabIndex = 1
        Me.rbRange1.Tag = "1"
        Me.rbRange1.Text = "10 minutes"
        '
        'rbRange2
        '
        Me.rbRange2.AutoSize = True
        Me.rbRange2.Location = New System.Drawing.Point(10, 66)
        Me.rbRange2.Name = "rbRange2"
        Me.rbRange2.Size = New System.Drawing.Size(75, 17)
        Me.rbRange2.TabIndex = 2
        Me.rbRange2.Tag = "2"
        Me.rbRange2.Text = "30 minutes"
        '
        'rbRange3
        '
        Me.rbRange3.AutoSize = True
        Me.rbRange3.Location = New System.Drawing.Point(10, 89)
        Me.rbRange3.Name = "rbRange3"
        Me.rbRange3.Size = New System.Drawing.Size(54, 17)
        Me.rbRange3.TabIndex = 3
        Me.rbRange3.Tag = "3"
        Me.rbRange3.Text = "1 hour"
        '
        'rbRange4
        '
        Me.rbRange4.AutoSize = True
        Me.rbRange4.Location = New System.Drawing.Point(10, 112)
        Me.rbRange4.Name = "rbRange4"
        Me.rbRange4.Size = New System.Drawing.Size(59, 17)
        Me.rbRange4.TabIndex = 4
        Me.rbRange4.Tag = "4"
        Me.rbRange4.Text = "2 hours"
        '
        'rbRange5
        '
        Me.rbRange5.AutoSize = True
        Me.rbRange5.Location = New System.Drawing.Point(10, 135)
        Me.rbRange5.Name = "rbRange5"
        Me.rbRange5.Size = New System.Drawing.Size(59, 17)
        Me.rbRange5.TabIndex = 5
        Me.rbRange5.Tag = "5"
        Me.rbRange5.Text = "4 hours"
        '
        'rbRange6
        '
        Me.rbRange6.AutoSize = True
        Me.rbRange6.Location = New System.Drawing.Point(10, 158)
        Me.rbRange6.Name = "rbRange6"
        Me.rbRange6.Size = New System.Drawing.Size(62, 17)
        Me.rbRange6.TabIndex = 6
        Me.rbRange6.Tag = "6"
        Me.rbRange6.Text = "All data"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAuto)
        Me.GroupBox2.Controls.Add(Me.rbUser)
        Me.GroupBox2.Controls.Add(Me.tbYMax)
        Me.GroupBox2.Controls.Add(Me.tbYMin)
        Me.GroupBox2.Location = New System.Drawing.Point(172, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(180, 110)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Temperature Scale"
        '
        'rbAuto
        '
        Me.rbAuto.AutoSize = True
        Me.rbAuto.Location = New System.Drawing.Point(10, 20)
        Me.rbAuto.Name = "rbAuto"
        Me.rbAuto.Size = New System.Drawing.Size(72, 17)
        Me.rbAuto.TabIndex = 0
        Me.rbAuto.Text = "Automatic"
        '
        'rbUser
        '
        Me.rbUser.AutoSize = True
        Me.rbUser.Location = New System.Drawing.Point(10, 43)
        Me.rbUser.Name = "rbUser"
        Me.rbUser.Size = New System.Drawing.Size(143, 17)
        Me.rbUser.TabIndex = 1
        Me.rbUser.Text = "User defined, max / min:"
        '
        'tbYMax
        '
        Me.tbYMax.Location = New System.Drawing.Point(28, 70)
        Me.tbYMax.Name = "tbYMax"
        Me.tbYMax.Size = New System.Drawing.Size(60, 20)
        Me.tbYMax.TabIndex = 2
        '
        'tbYMin
        '
        Me.tbYMin.Location = New System.Drawing.Point(100, 70)
        Me.tbYMin.Name = "tbYMin"
        Me.tbYMin.Size = New System.Drawing.Size(60, 20)
        Me.tbYMin.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.rbOutputShort)
        Me.GroupBox3.Controls.Add(Me.rbOutputHalf)
        Me.GroupBox3.Location = New System.Drawing.Point(172, 128)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(180, 74)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Load Strip"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(10, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Show load"
        '
        'rbOutputShort
        '
        Me.rbOutputShort.AutoSize = True
        Me.rbOutputShort.Checked = True
        Me.rbOutputShort.Location = New System.Drawing.Point(10, 45)
        Me.rbOutputShort.Name = "rbOutputShort"
        Me.rbOutputShort.Size = New System.Drawing.Size(50, 17)
        Me.rbOutputShort.TabIndex = 1
        Me.rbOutputShort.Text = "Short"
        '
        'rbOutputHalf
        '
        Me.rbOutputHalf.AutoSize = True
        Me.rbOutputHalf.Location = New System.Drawing.Point(80, 45)
        Me.rbOutputHalf.Name = "rbOutputHalf"
        Me.rbOutputHalf.Size = New System.Drawing.Size(78, 17)
        Me.rbOutputHalf.TabIndex = 2
        Me.rbOutputHalf.Text = "Half height"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(12, 210)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(340, 200)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(196, 420)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(277, 420)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'StripChart
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 455)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StripChart"
        Me.Text = "Strip Chart Set-Up"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbRange0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange6 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAuto As System.Windows.Forms.RadioButton
    Friend WithEvents rbUser As System.Windows.Forms.RadioButton
    Friend WithEvents tbYMax As System.Windows.Forms.TextBox
    Friend WithEvents tbYMin As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents rbOutputShort As System.Windows.Forms.RadioButton
    Friend WithEvents rbOutputHalf As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
End Class
