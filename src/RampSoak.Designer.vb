<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RampSoak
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RampSoak))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SaveToControllerButton = New System.Windows.Forms.Button()
        Me.LoadFromControllerButton = New System.Windows.Forms.Button()
        Me.SaveToPCButton = New System.Windows.Forms.Button()
        Me.LoadFromPCButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.setpt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ramp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.soak = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stepfunction = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.loops = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pb1 = New System.Windows.Forms.PictureBox()
        Me.pb2 = New System.Windows.Forms.PictureBox()
        Me.pb3 = New System.Windows.Forms.PictureBox()
        Me.pb4 = New System.Windows.Forms.PictureBox()
        Me.pb5 = New System.Windows.Forms.PictureBox()
        Me.pb6 = New System.Windows.Forms.PictureBox()
        Me.pb7 = New System.Windows.Forms.PictureBox()
        Me.pb8 = New System.Windows.Forms.PictureBox()
        Me.tbBand = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RBMinutes = New System.Windows.Forms.RadioButton()
        Me.RBSeconds = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(16, 104)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(116, 31)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'SaveToControllerButton
        '
        Me.SaveToControllerButton.Location = New System.Drawing.Point(16, 157)
        Me.SaveToControllerButton.Name = "SaveToControllerButton"
        Me.SaveToControllerButton.Size = New System.Drawing.Size(116, 31)
        Me.SaveToControllerButton.TabIndex = 1
        Me.SaveToControllerButton.Text = "Save to Controller"
        Me.SaveToControllerButton.UseVisualStyleBackColor = True
        '
        'LoadFromControllerButton
        '
        Me.LoadFromControllerButton.Location = New System.Drawing.Point(16, 194)
        Me.LoadFromControllerButton.Name = "LoadFromControllerButton"
        Me.LoadFromControllerButton.Size = New System.Drawing.Size(116, 31)
        Me.LoadFromControllerButton.TabIndex = 2
        Me.LoadFromControllerButton.Text = "Load from Controller"
        Me.LoadFromControllerButton.UseVisualStyleBackColor = True
        '
        'SaveToPCButton
        '
        Me.SaveToPCButton.Location = New System.Drawing.Point(15, 258)
        Me.SaveToPCButton.Name = "SaveToPCButton"
        Me.SaveToPCButton.Size = New System.Drawing.Size(116, 31)
        Me.SaveToPCButton.TabIndex = 3
        Me.SaveToPCButton.Text = "Save to File"
        Me.SaveToPCButton.UseVisualStyleBackColor = True
        '
        'LoadFromPCButton
        '
        Me.LoadFromPCButton.Location = New System.Drawing.Point(15, 295)
        Me.LoadFromPCButton.Name = "LoadFromPCButton"
        Me.LoadFromPCButton.Size = New System.Drawing.Size(116, 31)
        Me.LoadFromPCButton.TabIndex = 4
        Me.LoadFromPCButton.Text = "Load from File"
        Me.LoadFromPCButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(142, 159)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 52)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "* The Step Program" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "has been changed - " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Save to Con" & _
            "troller to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use these parameters."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 342)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 39)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Estimated Run Time:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DD:HH:MM:SS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12 minutes"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DG)
        Me.GroupBox1.Location = New System.Drawing.Point(283, 95)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(359, 234)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Step Program"
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.setpt, Me.ramp, Me.soak, Me.stepfunction, Me.loops})
        Me.DG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG.Location = New System.Drawing.Point(3, 16)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(353, 215)
        Me.DG.TabIndex = 0
        '
        'setpt
        '
        Me.setpt.Frozen = True
        Me.setpt.HeaderText = "Set Point"
        Me.setpt.Name = "setpt"
        Me.setpt.Width = 65
        '
        'ramp
        '
        Me.ramp.Frozen = True
        Me.ramp.HeaderText = "Ramp Time"
        Me.ramp.Name = "ramp"
        Me.ramp.Width = 50
        '
        'soak
        '
        Me.soak.Frozen = True
        Me.soak.HeaderText = "Soak Time"
        Me.soak.Name = "soak"
        Me.soak.Width = 50
        '
        'stepfunction
        '
        Me.stepfunction.Frozen = True
        Me.stepfunction.HeaderText = "Function"
        Me.stepfunction.Name = "stepfunction"
        '
        'loops
        '
        Me.loops.Frozen = True
        Me.loops.HeaderText = "# of Repeats"
        Me.loops.Name = "loops"
        Me.loops.Width = 50
        '
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(16, 12)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(73, 73)
        Me.pb1.TabIndex = 10
        Me.pb1.TabStop = False
        '
        'pb2
        '
        Me.pb2.Location = New System.Drawing.Point(95, 12)
        Me.pb2.Name = "pb2"
        Me.pb2.Size = New System.Drawing.Size(73, 73)
        Me.pb2.TabIndex = 11
        Me.pb2.TabStop = False
        '
        'pb3
        '
        Me.pb3.Location = New System.Drawing.Point(174, 12)
        Me.pb3.Name = "pb3"
        Me.pb3.Size = New System.Drawing.Size(73, 73)
        Me.pb3.TabIndex = 12
        Me.pb3.TabStop = False
        '
        'pb4
        '
        Me.pb4.Location = New System.Drawing.Point(253, 12)
        Me.pb4.Name = "pb4"
        Me.pb4.Size = New System.Drawing.Size(73, 73)
        Me.pb4.TabIndex = 13
        Me.pb4.TabStop = False
        '
        'pb5
        '
        Me.pb5.Location = New System.Drawing.Point(332, 12)
        Me.pb5.Name = "pb5"
        Me.pb5.Size = New System.Drawing.Size(73, 73)
        Me.pb5.TabIndex = 14
        Me.pb5.TabStop = False
        '
        'pb6
        '
        Me.pb6.Location = New System.Drawing.Point(411, 12)
        Me.pb6.Name = "pb6"
        Me.pb6.Size = New System.Drawing.Size(73, 73)
        Me.pb6.TabIndex = 15
        Me.pb6.TabStop = False
        '
        'pb7
        '
        Me.pb7.Location = New System.Drawing.Point(490, 12)
        Me.pb7.Name = "pb7"
        Me.pb7.Size = New System.Drawing.Size(73, 73)
        Me.pb7.TabIndex = 16
        Me.pb7.TabStop = False
        '
        'pb8
        '
        Me.pb8.Location = New System.Drawing.Point(569, 12)
        Me.pb8.Name = "pb8"
        Me.pb8.Size = New System.Drawing.Size(73, 73)
        Me.pb8.TabIndex = 17
        Me.pb8.TabStop = False
        '
        'tbBand
        '
        Me.tbBand.Location = New System.Drawing.Point(581, 342)
        Me.tbBand.Name = "tbBand"
        Me.tbBand.Size = New System.Drawing.Size(39, 20)
        Me.tbBand.TabIndex = 18
        Me.tbBand.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(493, 345)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Tolerance Band:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(487, 366)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 26)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "abs( PV - SV ) must be <= 3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to advance to next step"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, -1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Step 1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(92, -1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Step 2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(171, -1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Step 3"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(250, -1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Step 4"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(329, -1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Step 5"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(408, -1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Step 6"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(487, -1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Step 7"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(566, -1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Step 8"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RBMinutes)
        Me.GroupBox2.Controls.Add(Me.RBSeconds)
        Me.GroupBox2.Location = New System.Drawing.Point(283, 332)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(163, 75)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Time Units"
        '
        'RBMinutes
        '
        Me.RBMinutes.AutoSize = True
        Me.RBMinutes.Location = New System.Drawing.Point(17, 43)
        Me.RBMinutes.Name = "RBMinutes"
        Me.RBMinutes.Size = New System.Drawing.Size(62, 17)
        Me.RBMinutes.TabIndex = 1
        Me.RBMinutes.TabStop = True
        Me.RBMinutes.Text = "Minutes"
        Me.RBMinutes.UseVisualStyleBackColor = True
        '
        'RBSeconds
        '
        Me.RBSeconds.AutoSize = True
        Me.RBSeconds.Location = New System.Drawing.Point(17, 20)
        Me.RBSeconds.Name = "RBSeconds"
        Me.RBSeconds.Size = New System.Drawing.Size(67, 17)
        Me.RBSeconds.TabIndex = 0
        Me.RBSeconds.TabStop = True
        Me.RBSeconds.Text = "Seconds"
        Me.RBSeconds.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(142, 258)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 39)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Note:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The Ramp/Soak program" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "w" & _
            "ill repeat infinitely."
        Me.Label13.Visible = False
        '
        'RampSoak
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 424)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbBand)
        Me.Controls.Add(Me.pb8)
        Me.Controls.Add(Me.pb7)
        Me.Controls.Add(Me.pb6)
        Me.Controls.Add(Me.pb5)
        Me.Controls.Add(Me.pb4)
        Me.Controls.Add(Me.pb3)
        Me.Controls.Add(Me.pb2)
        Me.Controls.Add(Me.pb1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LoadFromPCButton)
        Me.Controls.Add(Me.SaveToPCButton)
        Me.Controls.Add(Me.LoadFromControllerButton)
        Me.Controls.Add(Me.SaveToControllerButton)
        Me.Controls.Add(Me.OKButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RampSoak"
        Me.Text = "RampSoak"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SaveToControllerButton As System.Windows.Forms.Button
    Friend WithEvents LoadFromControllerButton As System.Windows.Forms.Button
    Friend WithEvents SaveToPCButton As System.Windows.Forms.Button
    Friend WithEvents LoadFromPCButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents pb1 As System.Windows.Forms.PictureBox
    Friend WithEvents pb2 As System.Windows.Forms.PictureBox
    Friend WithEvents pb3 As System.Windows.Forms.PictureBox
    Friend WithEvents pb4 As System.Windows.Forms.PictureBox
    Friend WithEvents pb5 As System.Windows.Forms.PictureBox
    Friend WithEvents pb6 As System.Windows.Forms.PictureBox
    Friend WithEvents pb7 As System.Windows.Forms.PictureBox
    Friend WithEvents pb8 As System.Windows.Forms.PictureBox
    Friend WithEvents tbBand As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents setpt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ramp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents soak As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents stepfunction As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents loops As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RBMinutes As System.Windows.Forms.RadioButton
    Friend WithEvents RBSeconds As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
