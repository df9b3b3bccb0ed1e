Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.EnableButton = New System.Windows.Forms.Button()
        Me.DisableButton = New System.Windows.Forms.Button()
        Me.SetSVButton = New System.Windows.Forms.Button()
        Me.DegCFButton = New System.Windows.Forms.Button()
        Me.CommSelectButton = New System.Windows.Forms.Button()
        Me.RSButton = New System.Windows.Forms.Button()
        Me.RSStartButton = New System.Windows.Forms.Button()
        Me.RSStopButton = New System.Windows.Forms.Button()
        Me.DLButton = New System.Windows.Forms.Button()
        Me.DLStopButton = New System.Windows.Forms.Button()
        Me.DLStartButton = New System.Windows.Forms.Button()
        Me.ATStopButton = New System.Windows.Forms.Button()
        Me.ATStartButton = New System.Windows.Forms.Button()
        Me.ATButton = New System.Windows.Forms.Button()
        Me.DLPauseButton = New System.Windows.Forms.Button()
        Me.RSRunningButton = New System.Windows.Forms.Button()
        Me.DLRunningButton = New System.Windows.Forms.Button()
        Me.SVTextBox = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SCButton = New System.Windows.Forms.Button()
        Me.ReStartButton = New System.Windows.Forms.Button()
        Me.HScrollBar = New System.Windows.Forms.HScrollBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadParametersFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadParametersFromControllerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveParametersToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveParametersToControllerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadFromFileThenSaveToControllerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseDecimalPoint000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoDecimalPoint000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SensorTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ATRunningButton = New System.Windows.Forms.Button()
        Me.ErrorDetectTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 19200
        '
        'EnableButton
        '
        Me.EnableButton.Location = New System.Drawing.Point(16, 68)
        Me.EnableButton.Name = "EnableButton"
        Me.EnableButton.Size = New System.Drawing.Size(79, 54)
        Me.EnableButton.TabIndex = 1
        Me.EnableButton.Text = "ENABLE"
        Me.EnableButton.UseVisualStyleBackColor = True
        '
        'DisableButton
        '
        Me.DisableButton.Location = New System.Drawing.Point(101, 68)
        Me.DisableButton.Name = "DisableButton"
        Me.DisableButton.Size = New System.Drawing.Size(80, 54)
        Me.DisableButton.TabIndex = 2
        Me.DisableButton.Text = "DISABLE"
        Me.DisableButton.UseVisualStyleBackColor = True
        '
        'SetSVButton
        '
        Me.SetSVButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetSVButton.Location = New System.Drawing.Point(187, 62)
        Me.SetSVButton.Name = "SetSVButton"
        Me.SetSVButton.Size = New System.Drawing.Size(56, 30)
        Me.SetSVButton.TabIndex = 3
        Me.SetSVButton.Text = "Set"
        Me.SetSVButton.UseVisualStyleBackColor = True
        '
        'DegCFButton
        '
        Me.DegCFButton.Location = New System.Drawing.Point(187, 95)
        Me.DegCFButton.Name = "DegCFButton"
        Me.DegCFButton.Size = New System.Drawing.Size(143, 27)
        Me.DegCFButton.TabIndex = 5
        Me.DegCFButton.Text = "not reading yet"
        Me.DegCFButton.UseVisualStyleBackColor = True
        '
        'CommSelectButton
        '
        Me.CommSelectButton.Location = New System.Drawing.Point(16, 32)
        Me.CommSelectButton.Name = "CommSelectButton"
        Me.CommSelectButton.Size = New System.Drawing.Size(164, 27)
        Me.CommSelectButton.TabIndex = 0
        Me.CommSelectButton.Text = "Select a Com Port..."
        Me.CommSelectButton.UseVisualStyleBackColor = True
        '
        'RSButton
        '
        Me.RSButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RSButton.Location = New System.Drawing.Point(335, 32)
        Me.RSButton.Name = "RSButton"
        Me.RSButton.Size = New System.Drawing.Size(147, 27)
        Me.RSButton.TabIndex = 6
        Me.RSButton.Text = "Ramp/Soak..."
        Me.RSButton.UseVisualStyleBackColor = True
        '
        'RSStartButton
        '
        Me.RSStartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RSStartButton.Location = New System.Drawing.Point(335, 65)
        Me.RSStartButton.Name = "RSStartButton"
        Me.RSStartButton.Size = New System.Drawing.Size(72, 27)
        Me.RSStartButton.TabIndex = 7
        Me.RSStartButton.Text = "START"
        Me.RSStartButton.UseVisualStyleBackColor = True
        '
        'RSStopButton
        '
        Me.RSStopButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RSStopButton.Location = New System.Drawing.Point(413, 65)
        Me.RSStopButton.Name = "RSStopButton"
        Me.RSStopButton.Size = New System.Drawing.Size(69, 27)
        Me.RSStopButton.TabIndex = 8
        Me.RSStopButton.Text = "STOP"
        Me.RSStopButton.UseVisualStyleBackColor = True
        '
        'DLButton
        '
        Me.DLButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLButton.Location = New System.Drawing.Point(488, 32)
        Me.DLButton.Name = "DLButton"
        Me.DLButton.Size = New System.Drawing.Size(169, 27)
        Me.DLButton.TabIndex = 9
        Me.DLButton.Text = "Data Log..."
        Me.DLButton.UseVisualStyleBackColor = True
        '
        'DLStopButton
        '
        Me.DLStopButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLStopButton.Location = New System.Drawing.Point(605, 65)
        Me.DLStopButton.Name = "DLStopButton"
        Me.DLStopButton.Size = New System.Drawing.Size(52, 27)
        Me.DLStopButton.TabIndex = 12
        Me.DLStopButton.Text = "STOP"
        Me.DLStopButton.UseVisualStyleBackColor = True
        '
        'DLStartButton
        '
        Me.DLStartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLStartButton.Location = New System.Drawing.Point(488, 65)
        Me.DLStartButton.Name = "DLStartButton"
        Me.DLStartButton.Size = New System.Drawing.Size(51, 27)
        Me.DLStartButton.TabIndex = 10
        Me.DLStartButton.Text = "START"
        Me.DLStartButton.UseVisualStyleBackColor = True
        '
        'ATStopButton
        '
        Me.ATStopButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ATStopButton.Location = New System.Drawing.Point(739, 65)
        Me.ATStopButton.Name = "ATStopButton"
        Me.ATStopButton.Size = New System.Drawing.Size(69, 27)
        Me.ATStopButton.TabIndex = 15
        Me.ATStopButton.Text = "STOP"
        Me.ATStopButton.UseVisualStyleBackColor = True
        '
        'ATStartButton
        '
        Me.ATStartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ATStartButton.Location = New System.Drawing.Point(661, 65)
        Me.ATStartButton.Name = "ATStartButton"
        Me.ATStartButton.Size = New System.Drawing.Size(72, 27)
        Me.ATStartButton.TabIndex = 14
        Me.ATStartButton.Text = "START"
        Me.ATStartButton.UseVisualStyleBackColor = True
        '
        'ATButton
        '
        Me.ATButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ATButton.Location = New System.Drawing.Point(661, 32)
        Me.ATButton.Name = "ATButton"
        Me.ATButton.Size = New System.Drawing.Size(147, 27)
        Me.ATButton.TabIndex = 13
        Me.ATButton.Text = "Autotune..."
        Me.ATButton.UseVisualStyleBackColor = True
        '
        'DLPauseButton
        '
        Me.DLPauseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DLPauseButton.Location = New System.Drawing.Point(538, 65)
        Me.DLPauseButton.Name = "DLPauseButton"
        Me.DLPauseButton.Size = New System.Drawing.Size(68, 27)
        Me.DLPauseButton.TabIndex = 11
        Me.DLPauseButton.Text = "PAUSE"
        Me.DLPauseButton.UseVisualStyleBackColor = True
        '
        'RSRunningButton
        '
        Me.RSRunningButton.Location = New System.Drawing.Point(335, 95)
        Me.RSRunningButton.Name = "RSRunningButton"
        Me.RSRunningButton.Size = New System.Drawing.Size(147, 26)
        Me.RSRunningButton.TabIndex = 21
        Me.RSRunningButton.Tag = ""
        Me.RSRunningButton.UseVisualStyleBackColor = True
        '
        'DLRunningButton
        '
        Me.DLRunningButton.Location = New System.Drawing.Point(487, 95)
        Me.DLRunningButton.Name = "DLRunningButton"
        Me.DLRunningButton.Size = New System.Drawing.Size(170, 26)
        Me.DLRunningButton.TabIndex = 22
        Me.DLRunningButton.Text = "Recording"
        Me.DLRunningButton.UseVisualStyleBackColor = True
        '
        'SVTextBox
        '
        Me.SVTextBox.BackColor = System.Drawing.SystemColors.InfoText
        Me.SVTextBox.Font = New System.Drawing.Font("Courier New", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SVTextBox.ForeColor = System.Drawing.Color.Red
        Me.SVTextBox.Location = New System.Drawing.Point(249, 60)
        Me.SVTextBox.Name = "SVTextBox"
        Me.SVTextBox.Size = New System.Drawing.Size(80, 35)
        Me.SVTextBox.TabIndex = 4
        Me.SVTextBox.Text = "0.0"
        Me.SVTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(251, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(76, 28)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(198, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 26)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Temp"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SCButton
        '
        Me.SCButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SCButton.Location = New System.Drawing.Point(17, 375)
        Me.SCButton.Name = "SCButton"
        Me.SCButton.Size = New System.Drawing.Size(149, 25)
        Me.SCButton.TabIndex = 16
        Me.SCButton.Text = "Strip Chart Set-Up"
        Me.SCButton.UseVisualStyleBackColor = True
        '
        'ReStartButton
        '
        Me.ReStartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReStartButton.Location = New System.Drawing.Point(172, 375)
        Me.ReStartButton.Name = "ReStartButton"
        Me.ReStartButton.Size = New System.Drawing.Size(144, 25)
        Me.ReStartButton.TabIndex = 17
        Me.ReStartButton.Text = "Restart Chart"
        Me.ReStartButton.UseVisualStyleBackColor = True
        '
        'HScrollBar
        '
        Me.HScrollBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar.LargeChange = 1
        Me.HScrollBar.Location = New System.Drawing.Point(321, 375)
        Me.HScrollBar.Maximum = 1
        Me.HScrollBar.Minimum = 1
        Me.HScrollBar.Name = "HScrollBar"
        Me.HScrollBar.Size = New System.Drawing.Size(487, 25)
        Me.HScrollBar.TabIndex = 18
        Me.HScrollBar.Value = 1
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Location = New System.Drawing.Point(17, 128)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(791, 241)
        Me.PictureBox2.TabIndex = 30
        Me.PictureBox2.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(833, 24)
        Me.MenuStrip1.TabIndex = 31
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadParametersFromFileToolStripMenuItem, Me.LoadParametersFromControllerToolStripMenuItem, Me.ToolStripSeparator2, Me.SaveParametersToFileToolStripMenuItem, Me.SaveParametersToControllerToolStripMenuItem, Me.ToolStripSeparator4, Me.LoadFromFileThenSaveToControllerToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'LoadParametersFromFileToolStripMenuItem
        '
        Me.LoadParametersFromFileToolStripMenuItem.Enabled = False
        Me.LoadParametersFromFileToolStripMenuItem.Name = "LoadParametersFromFileToolStripMenuItem"
        Me.LoadParametersFromFileToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.LoadParametersFromFileToolStripMenuItem.Text = "Load Parameters from File..."
        '
        'LoadParametersFromControllerToolStripMenuItem
        '
        Me.LoadParametersFromControllerToolStripMenuItem.Enabled = False
        Me.LoadParametersFromControllerToolStripMenuItem.Name = "LoadParametersFromControllerToolStripMenuItem"
        Me.LoadParametersFromControllerToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.LoadParametersFromControllerToolStripMenuItem.Text = "Load Parameters from Controller"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(271, 6)
        '
        'SaveParametersToFileToolStripMenuItem
        '
        Me.SaveParametersToFileToolStripMenuItem.Enabled = False
        Me.SaveParametersToFileToolStripMenuItem.Name = "SaveParametersToFileToolStripMenuItem"
        Me.SaveParametersToFileToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.SaveParametersToFileToolStripMenuItem.Text = "Save Parameters to File..."
        '
        'SaveParametersToControllerToolStripMenuItem
        '
        Me.SaveParametersToControllerToolStripMenuItem.Enabled = False
        Me.SaveParametersToControllerToolStripMenuItem.Name = "SaveParametersToControllerToolStripMenuItem"
        Me.SaveParametersToControllerToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.SaveParametersToControllerToolStripMenuItem.Text = "Save Parameters to Controller"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(271, 6)
        '
        'LoadFromFileThenSaveToControllerToolStripMenuItem
        '
        Me.LoadFromFileThenSaveToControllerToolStripMenuItem.Enabled = False
        Me.LoadFromFileThenSaveToControllerToolStripMenuItem.Name = "LoadFromFileThenSaveToControllerToolStripMenuItem"
        Me.LoadFromFileThenSaveToControllerToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.LoadFromFileThenSaveToControllerToolStripMenuItem.Text = "Load from File then Save to Controller"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(271, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseDecimalPoint000ToolStripMenuItem, Me.NoDecimalPoint000ToolStripMenuItem, Me.ToolStripSeparator3, Me.SensorTypeToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'UseDecimalPoint000ToolStripMenuItem
        '
        Me.UseDecimalPoint000ToolStripMenuItem.Enabled = False
        Me.UseDecimalPoint000ToolStripMenuItem.Name = "UseDecimalPoint000ToolStripMenuItem"
        Me.UseDecimalPoint000ToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UseDecimalPoint000ToolStripMenuItem.Text = "Use Decimal Point 000.0"
        '
        'NoDecimalPoint000ToolStripMenuItem
        '
        Me.NoDecimalPoint000ToolStripMenuItem.Enabled = False
        Me.NoDecimalPoint000ToolStripMenuItem.Name = "NoDecimalPoint000ToolStripMenuItem"
        Me.NoDecimalPoint000ToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.NoDecimalPoint000ToolStripMenuItem.Text = "No Decimal Point 000"
        Me.NoDecimalPoint000ToolStripMenuItem.ToolTipText = "Caution: Set Value Temperature will loose decimal component."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(197, 6)
        '
        'SensorTypeToolStripMenuItem
        '
        Me.SensorTypeToolStripMenuItem.Enabled = False
        Me.SensorTypeToolStripMenuItem.Name = "SensorTypeToolStripMenuItem"
        Me.SensorTypeToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SensorTypeToolStripMenuItem.Text = "Sensor Type..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'ATRunningButton
        '
        Me.ATRunningButton.Location = New System.Drawing.Point(661, 95)
        Me.ATRunningButton.Name = "ATRunningButton"
        Me.ATRunningButton.Size = New System.Drawing.Size(147, 26)
        Me.ATRunningButton.TabIndex = 32
        Me.ATRunningButton.Text = "Running"
        Me.ATRunningButton.UseVisualStyleBackColor = True
        '
        'ErrorDetectTimer
        '
        Me.ErrorDetectTimer.Interval = 2000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 412)
        Me.Controls.Add(Me.ATRunningButton)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.HScrollBar)
        Me.Controls.Add(Me.ReStartButton)
        Me.Controls.Add(Me.SCButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.SVTextBox)
        Me.Controls.Add(Me.DLRunningButton)
        Me.Controls.Add(Me.RSRunningButton)
        Me.Controls.Add(Me.DLPauseButton)
        Me.Controls.Add(Me.ATButton)
        Me.Controls.Add(Me.ATStopButton)
        Me.Controls.Add(Me.ATStartButton)
        Me.Controls.Add(Me.DLStopButton)
        Me.Controls.Add(Me.DLStartButton)
        Me.Controls.Add(Me.DLButton)
        Me.Controls.Add(Me.RSStopButton)
        Me.Controls.Add(Me.RSStartButton)
        Me.Controls.Add(Me.RSButton)
        Me.Controls.Add(Me.CommSelectButton)
        Me.Controls.Add(Me.DegCFButton)
        Me.Controls.Add(Me.SetSVButton)
        Me.Controls.Add(Me.DisableButton)
        Me.Controls.Add(Me.EnableButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "TellaNor v5m"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
