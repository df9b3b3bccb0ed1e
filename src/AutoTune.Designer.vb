<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoTune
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoTune))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SetValueButton = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.StartATButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PVLabel = New System.Windows.Forms.Label()
        Me.DownloadCloseButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.DownloadButton = New System.Windows.Forms.Button()
        Me.UploadButton = New System.Windows.Forms.Button()
        Me.StopATButton = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbPB1 = New System.Windows.Forms.TextBox()
        Me.tbTI1 = New System.Windows.Forms.TextBox()
        Me.tbTD1 = New System.Windows.Forms.TextBox()
        Me.tbMR1 = New System.Windows.Forms.TextBox()
        Me.tbAR1 = New System.Windows.Forms.TextBox()
        Me.tbAR2 = New System.Windows.Forms.TextBox()
        Me.tbMR2 = New System.Windows.Forms.TextBox()
        Me.tbTD2 = New System.Windows.Forms.TextBox()
        Me.tbTI2 = New System.Windows.Forms.TextBox()
        Me.tbPB2 = New System.Windows.Forms.TextBox()
        Me.tbAR3 = New System.Windows.Forms.TextBox()
        Me.tbMR3 = New System.Windows.Forms.TextBox()
        Me.tbTD3 = New System.Windows.Forms.TextBox()
        Me.tbTI3 = New System.Windows.Forms.TextBox()
        Me.tbPB3 = New System.Windows.Forms.TextBox()
        Me.tbAR4 = New System.Windows.Forms.TextBox()
        Me.tbMR4 = New System.Windows.Forms.TextBox()
        Me.tbTD4 = New System.Windows.Forms.TextBox()
        Me.tbTI4 = New System.Windows.Forms.TextBox()
        Me.tbPB4 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbASP1 = New System.Windows.Forms.TextBox()
        Me.tbASP2 = New System.Windows.Forms.TextBox()
        Me.tbASP3 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Instruction3Button = New System.Windows.Forms.Button()
        Me.Instruction2Button = New System.Windows.Forms.Button()
        Me.Instruction1Button = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.tbLowLimit = New System.Windows.Forms.TextBox()
        Me.tbHighLimit = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tbPBand1 = New System.Windows.Forms.TextBox()
        Me.tbARBand1 = New System.Windows.Forms.TextBox()
        Me.tbPBand2 = New System.Windows.Forms.TextBox()
        Me.tbARBand2 = New System.Windows.Forms.TextBox()
        Me.tbPBand3 = New System.Windows.Forms.TextBox()
        Me.tbARBand3 = New System.Windows.Forms.TextBox()
        Me.tbPBand4 = New System.Windows.Forms.TextBox()
        Me.tbARBand4 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LabelSVOF = New System.Windows.Forms.Label()
        Me.LabelPVOF = New System.Windows.Forms.Label()
        Me.tbSVOF = New System.Windows.Forms.TextBox()
        Me.tbPVOF = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(640, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(46, 20)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Sensor Value:"
        '
        'SetValueButton
        '
        Me.SetValueButton.Location = New System.Drawing.Point(7, 39)
        Me.SetValueButton.Name = "SetValueButton"
        Me.SetValueButton.Size = New System.Drawing.Size(72, 21)
        Me.SetValueButton.TabIndex = 2
        Me.SetValueButton.Text = "Set Value:"
        Me.SetValueButton.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(90, 40)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(49, 20)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "0.0"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StartATButton
        '
        Me.StartATButton.Location = New System.Drawing.Point(6, 73)
        Me.StartATButton.Name = "StartATButton"
        Me.StartATButton.Size = New System.Drawing.Size(133, 28)
        Me.StartATButton.TabIndex = 4
        Me.StartATButton.Text = "Start Autotune"
        Me.StartATButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PVLabel)
        Me.GroupBox1.Controls.Add(Me.DownloadCloseButton)
        Me.GroupBox1.Controls.Add(Me.CloseButton)
        Me.GroupBox1.Controls.Add(Me.LoadButton)
        Me.GroupBox1.Controls.Add(Me.SaveButton)
        Me.GroupBox1.Controls.Add(Me.DownloadButton)
        Me.GroupBox1.Controls.Add(Me.UploadButton)
        Me.GroupBox1.Controls.Add(Me.StopATButton)
        Me.GroupBox1.Controls.Add(Me.StartATButton)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.SetValueButton)
        Me.GroupBox1.Location = New System.Drawing.Point(692, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(141, 404)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'PVLabel
        '
        Me.PVLabel.AutoSize = True
        Me.PVLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PVLabel.ForeColor = System.Drawing.Color.Green
        Me.PVLabel.Location = New System.Drawing.Point(110, 16)
        Me.PVLabel.Name = "PVLabel"
        Me.PVLabel.Size = New System.Drawing.Size(25, 13)
        Me.PVLabel.TabIndex = 12
        Me.PVLabel.Text = "0.0"
        '
        'DownloadCloseButton
        '
        Me.DownloadCloseButton.Location = New System.Drawing.Point(6, 360)
        Me.DownloadCloseButton.Name = "DownloadCloseButton"
        Me.DownloadCloseButton.Size = New System.Drawing.Size(133, 28)
        Me.DownloadCloseButton.TabIndex = 11
        Me.DownloadCloseButton.Text = "Download && Close"
        Me.DownloadCloseButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(6, 326)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(133, 28)
        Me.CloseButton.TabIndex = 10
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'LoadButton
        '
        Me.LoadButton.Location = New System.Drawing.Point(6, 275)
        Me.LoadButton.Name = "LoadButton"
        Me.LoadButton.Size = New System.Drawing.Size(133, 28)
        Me.LoadButton.TabIndex = 9
        Me.LoadButton.Text = "Load from File"
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(6, 241)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(133, 28)
        Me.SaveButton.TabIndex = 8
        Me.SaveButton.Text = "Save to File"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'DownloadButton
        '
        Me.DownloadButton.Location = New System.Drawing.Point(6, 191)
        Me.DownloadButton.Name = "DownloadButton"
        Me.DownloadButton.Size = New System.Drawing.Size(133, 28)
        Me.DownloadButton.TabIndex = 7
        Me.DownloadButton.Text = "Download to Device"
        Me.DownloadButton.UseVisualStyleBackColor = True
        '
        'UploadButton
        '
        Me.UploadButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UploadButton.Location = New System.Drawing.Point(6, 157)
        Me.UploadButton.Name = "UploadButton"
        Me.UploadButton.Size = New System.Drawing.Size(133, 28)
        Me.UploadButton.TabIndex = 6
        Me.UploadButton.Text = "Upload from Device"
        Me.UploadButton.UseVisualStyleBackColor = True
        '
        'StopATButton
        '
        Me.StopATButton.Location = New System.Drawing.Point(7, 107)
        Me.StopATButton.Name = "StopATButton"
        Me.StopATButton.Size = New System.Drawing.Size(133, 28)
        Me.StopATButton.TabIndex = 5
        Me.StopATButton.Text = "Stop Autotune"
        Me.StopATButton.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(640, 39)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(36, 25)
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(640, 70)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(36, 26)
        Me.PictureBox3.TabIndex = 7
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Proportional Band % - PB"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 223)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Integral Value - TI"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Derivative Value - TD"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 270)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Initial I Value% - Mr"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 294)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(116, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Initial Band Value% - Ar"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbPB1
        '
        Me.tbPB1.Location = New System.Drawing.Point(138, 197)
        Me.tbPB1.Name = "tbPB1"
        Me.tbPB1.Size = New System.Drawing.Size(56, 20)
        Me.tbPB1.TabIndex = 13
        Me.tbPB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTI1
        '
        Me.tbTI1.Location = New System.Drawing.Point(138, 220)
        Me.tbTI1.Name = "tbTI1"
        Me.tbTI1.Size = New System.Drawing.Size(56, 20)
        Me.tbTI1.TabIndex = 14
        Me.tbTI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTD1
        '
        Me.tbTD1.Location = New System.Drawing.Point(138, 243)
        Me.tbTD1.Name = "tbTD1"
        Me.tbTD1.Size = New System.Drawing.Size(56, 20)
        Me.tbTD1.TabIndex = 15
        Me.tbTD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMR1
        '
        Me.tbMR1.Location = New System.Drawing.Point(138, 267)
        Me.tbMR1.Name = "tbMR1"
        Me.tbMR1.Size = New System.Drawing.Size(56, 20)
        Me.tbMR1.TabIndex = 16
        Me.tbMR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbAR1
        '
        Me.tbAR1.Location = New System.Drawing.Point(138, 291)
        Me.tbAR1.Name = "tbAR1"
        Me.tbAR1.Size = New System.Drawing.Size(56, 20)
        Me.tbAR1.TabIndex = 17
        Me.tbAR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbAR2
        '
        Me.tbAR2.Location = New System.Drawing.Point(262, 291)
        Me.tbAR2.Name = "tbAR2"
        Me.tbAR2.Size = New System.Drawing.Size(56, 20)
        Me.tbAR2.TabIndex = 22
        Me.tbAR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMR2
        '
        Me.tbMR2.Location = New System.Drawing.Point(262, 267)
        Me.tbMR2.Name = "tbMR2"
        Me.tbMR2.Size = New System.Drawing.Size(56, 20)
        Me.tbMR2.TabIndex = 21
        Me.tbMR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTD2
        '
        Me.tbTD2.Location = New System.Drawing.Point(262, 243)
        Me.tbTD2.Name = "tbTD2"
        Me.tbTD2.Size = New System.Drawing.Size(56, 20)
        Me.tbTD2.TabIndex = 20
        Me.tbTD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTI2
        '
        Me.tbTI2.Location = New System.Drawing.Point(262, 220)
        Me.tbTI2.Name = "tbTI2"
        Me.tbTI2.Size = New System.Drawing.Size(56, 20)
        Me.tbTI2.TabIndex = 19
        Me.tbTI2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPB2
        '
        Me.tbPB2.Location = New System.Drawing.Point(262, 197)
        Me.tbPB2.Name = "tbPB2"
        Me.tbPB2.Size = New System.Drawing.Size(56, 20)
        Me.tbPB2.TabIndex = 18
        Me.tbPB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbAR3
        '
        Me.tbAR3.Location = New System.Drawing.Point(386, 291)
        Me.tbAR3.Name = "tbAR3"
        Me.tbAR3.Size = New System.Drawing.Size(56, 20)
        Me.tbAR3.TabIndex = 27
        Me.tbAR3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMR3
        '
        Me.tbMR3.Location = New System.Drawing.Point(386, 267)
        Me.tbMR3.Name = "tbMR3"
        Me.tbMR3.Size = New System.Drawing.Size(56, 20)
        Me.tbMR3.TabIndex = 26
        Me.tbMR3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTD3
        '
        Me.tbTD3.Location = New System.Drawing.Point(386, 243)
        Me.tbTD3.Name = "tbTD3"
        Me.tbTD3.Size = New System.Drawing.Size(56, 20)
        Me.tbTD3.TabIndex = 25
        Me.tbTD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTI3
        '
        Me.tbTI3.Location = New System.Drawing.Point(386, 220)
        Me.tbTI3.Name = "tbTI3"
        Me.tbTI3.Size = New System.Drawing.Size(56, 20)
        Me.tbTI3.TabIndex = 24
        Me.tbTI3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPB3
        '
        Me.tbPB3.Location = New System.Drawing.Point(386, 197)
        Me.tbPB3.Name = "tbPB3"
        Me.tbPB3.Size = New System.Drawing.Size(56, 20)
        Me.tbPB3.TabIndex = 23
        Me.tbPB3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbAR4
        '
        Me.tbAR4.Location = New System.Drawing.Point(508, 291)
        Me.tbAR4.Name = "tbAR4"
        Me.tbAR4.Size = New System.Drawing.Size(56, 20)
        Me.tbAR4.TabIndex = 32
        Me.tbAR4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMR4
        '
        Me.tbMR4.Location = New System.Drawing.Point(508, 267)
        Me.tbMR4.Name = "tbMR4"
        Me.tbMR4.Size = New System.Drawing.Size(56, 20)
        Me.tbMR4.TabIndex = 31
        Me.tbMR4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTD4
        '
        Me.tbTD4.Location = New System.Drawing.Point(508, 243)
        Me.tbTD4.Name = "tbTD4"
        Me.tbTD4.Size = New System.Drawing.Size(56, 20)
        Me.tbTD4.TabIndex = 30
        Me.tbTD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTI4
        '
        Me.tbTI4.Location = New System.Drawing.Point(508, 220)
        Me.tbTI4.Name = "tbTI4"
        Me.tbTI4.Size = New System.Drawing.Size(56, 20)
        Me.tbTI4.TabIndex = 29
        Me.tbTI4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPB4
        '
        Me.tbPB4.Location = New System.Drawing.Point(508, 197)
        Me.tbPB4.Name = "tbPB4"
        Me.tbPB4.Size = New System.Drawing.Size(56, 20)
        Me.tbPB4.TabIndex = 28
        Me.tbPB4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(568, 294)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "0.0 - 100.0%"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(568, 270)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "0.0 - 51.0%"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(568, 246)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "0 - 900 100mSec"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(568, 223)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "0 - 3600 100mSec"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(568, 200)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "0.0 - 100.0%"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(568, 181)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(108, 13)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Allowable Ranges"
        '
        'tbASP1
        '
        Me.tbASP1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbASP1.Location = New System.Drawing.Point(200, 243)
        Me.tbASP1.Name = "tbASP1"
        Me.tbASP1.Size = New System.Drawing.Size(56, 20)
        Me.tbASP1.TabIndex = 39
        Me.tbASP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbASP2
        '
        Me.tbASP2.BackColor = System.Drawing.Color.Yellow
        Me.tbASP2.Location = New System.Drawing.Point(324, 243)
        Me.tbASP2.Name = "tbASP2"
        Me.tbASP2.Size = New System.Drawing.Size(56, 20)
        Me.tbASP2.TabIndex = 40
        Me.tbASP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbASP3
        '
        Me.tbASP3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tbASP3.Location = New System.Drawing.Point(448, 243)
        Me.tbASP3.Name = "tbASP3"
        Me.tbASP3.Size = New System.Drawing.Size(56, 20)
        Me.tbASP3.TabIndex = 41
        Me.tbASP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Instruction3Button)
        Me.GroupBox2.Controls.Add(Me.Instruction2Button)
        Me.GroupBox2.Controls.Add(Me.Instruction1Button)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(299, 134)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Instructions"
        '
        'Instruction3Button
        '
        Me.Instruction3Button.Location = New System.Drawing.Point(19, 92)
        Me.Instruction3Button.Name = "Instruction3Button"
        Me.Instruction3Button.Size = New System.Drawing.Size(262, 28)
        Me.Instruction3Button.TabIndex = 2
        Me.Instruction3Button.Text = "Manual Entry of PID Values..."
        Me.Instruction3Button.UseVisualStyleBackColor = True
        '
        'Instruction2Button
        '
        Me.Instruction2Button.Location = New System.Drawing.Point(19, 58)
        Me.Instruction2Button.Name = "Instruction2Button"
        Me.Instruction2Button.Size = New System.Drawing.Size(262, 28)
        Me.Instruction2Button.TabIndex = 1
        Me.Instruction2Button.Text = "Extended Range Autotune..."
        Me.Instruction2Button.UseVisualStyleBackColor = True
        '
        'Instruction1Button
        '
        Me.Instruction1Button.Location = New System.Drawing.Point(19, 24)
        Me.Instruction1Button.Name = "Instruction1Button"
        Me.Instruction1Button.Size = New System.Drawing.Size(262, 28)
        Me.Instruction1Button.TabIndex = 0
        Me.Instruction1Button.Text = "Fast Autotune to a Single Set Point..."
        Me.Instruction1Button.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(227, 395)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(386, 13)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "Warning: ASP1 MUST BE less than ASP2 and ASP2 MUST BE less than ASP3."
        Me.Label13.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Location = New System.Drawing.Point(70, 357)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(564, 35)
        Me.GroupBox3.TabIndex = 44
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Formulas for PBands and ARBands"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(218, 19)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(111, 13)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "ARBand = PBand * Ar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(17, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(180, 13)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "PBand = (High Limit - Low Limit) * PB" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.Label30)
        Me.GroupBox5.Controls.Add(Me.tbLowLimit)
        Me.GroupBox5.Controls.Add(Me.tbHighLimit)
        Me.GroupBox5.Location = New System.Drawing.Point(324, 20)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(310, 86)
        Me.GroupBox5.TabIndex = 46
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Temperature Limits"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(81, 58)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(141, 13)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "Low Temperature Limit (C/F)"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(81, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(143, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "High Temperature Limit (C/F)"
        '
        'tbLowLimit
        '
        Me.tbLowLimit.Location = New System.Drawing.Point(18, 55)
        Me.tbLowLimit.Name = "tbLowLimit"
        Me.tbLowLimit.Size = New System.Drawing.Size(57, 20)
        Me.tbLowLimit.TabIndex = 1
        Me.tbLowLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbHighLimit
        '
        Me.tbHighLimit.Location = New System.Drawing.Point(18, 29)
        Me.tbHighLimit.Name = "tbHighLimit"
        Me.tbHighLimit.Size = New System.Drawing.Size(57, 20)
        Me.tbHighLimit.TabIndex = 0
        Me.tbHighLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(209, 266)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "ASP1"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(335, 266)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "ASP2"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(458, 266)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "ASP3"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(93, 321)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = "PBand"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(85, 338)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 13)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "ARBand"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbPBand1
        '
        Me.tbPBand1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPBand1.Location = New System.Drawing.Point(138, 321)
        Me.tbPBand1.Name = "tbPBand1"
        Me.tbPBand1.Size = New System.Drawing.Size(53, 13)
        Me.tbPBand1.TabIndex = 60
        Me.tbPBand1.Text = "PBand"
        Me.tbPBand1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbARBand1
        '
        Me.tbARBand1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbARBand1.Location = New System.Drawing.Point(138, 338)
        Me.tbARBand1.Name = "tbARBand1"
        Me.tbARBand1.Size = New System.Drawing.Size(53, 13)
        Me.tbARBand1.TabIndex = 61
        Me.tbARBand1.Text = "PBand"
        Me.tbARBand1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPBand2
        '
        Me.tbPBand2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPBand2.Location = New System.Drawing.Point(265, 321)
        Me.tbPBand2.Name = "tbPBand2"
        Me.tbPBand2.Size = New System.Drawing.Size(53, 13)
        Me.tbPBand2.TabIndex = 62
        Me.tbPBand2.Text = "PBand"
        Me.tbPBand2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbARBand2
        '
        Me.tbARBand2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbARBand2.Location = New System.Drawing.Point(265, 338)
        Me.tbARBand2.Name = "tbARBand2"
        Me.tbARBand2.Size = New System.Drawing.Size(53, 13)
        Me.tbARBand2.TabIndex = 63
        Me.tbARBand2.Text = "PBand"
        Me.tbARBand2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPBand3
        '
        Me.tbPBand3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPBand3.Location = New System.Drawing.Point(389, 319)
        Me.tbPBand3.Name = "tbPBand3"
        Me.tbPBand3.Size = New System.Drawing.Size(53, 13)
        Me.tbPBand3.TabIndex = 64
        Me.tbPBand3.Text = "PBand"
        Me.tbPBand3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbARBand3
        '
        Me.tbARBand3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbARBand3.Location = New System.Drawing.Point(389, 338)
        Me.tbARBand3.Name = "tbARBand3"
        Me.tbARBand3.Size = New System.Drawing.Size(53, 13)
        Me.tbARBand3.TabIndex = 65
        Me.tbARBand3.Text = "PBand"
        Me.tbARBand3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPBand4
        '
        Me.tbPBand4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPBand4.Location = New System.Drawing.Point(511, 321)
        Me.tbPBand4.Name = "tbPBand4"
        Me.tbPBand4.Size = New System.Drawing.Size(53, 13)
        Me.tbPBand4.TabIndex = 66
        Me.tbPBand4.Text = "PBand"
        Me.tbPBand4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbARBand4
        '
        Me.tbARBand4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbARBand4.Location = New System.Drawing.Point(511, 338)
        Me.tbARBand4.Name = "tbARBand4"
        Me.tbARBand4.Size = New System.Drawing.Size(53, 13)
        Me.tbARBand4.TabIndex = 67
        Me.tbARBand4.Text = "PBand"
        Me.tbARBand4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LabelSVOF)
        Me.GroupBox4.Controls.Add(Me.LabelPVOF)
        Me.GroupBox4.Controls.Add(Me.tbSVOF)
        Me.GroupBox4.Controls.Add(Me.tbPVOF)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Location = New System.Drawing.Point(324, 112)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(310, 66)
        Me.GroupBox4.TabIndex = 68
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Value Offsets"
        '
        'LabelSVOF
        '
        Me.LabelSVOF.AutoSize = True
        Me.LabelSVOF.Location = New System.Drawing.Point(169, 41)
        Me.LabelSVOF.Name = "LabelSVOF"
        Me.LabelSVOF.Size = New System.Drawing.Size(106, 13)
        Me.LabelSVOF.TabIndex = 5
        Me.LabelSVOF.Text = "Process Value Offset"
        '
        'LabelPVOF
        '
        Me.LabelPVOF.AutoSize = True
        Me.LabelPVOF.Location = New System.Drawing.Point(169, 20)
        Me.LabelPVOF.Name = "LabelPVOF"
        Me.LabelPVOF.Size = New System.Drawing.Size(106, 13)
        Me.LabelPVOF.TabIndex = 4
        Me.LabelPVOF.Text = "Process Value Offset"
        '
        'tbSVOF
        '
        Me.tbSVOF.Location = New System.Drawing.Point(131, 38)
        Me.tbSVOF.Name = "tbSVOF"
        Me.tbSVOF.Size = New System.Drawing.Size(37, 20)
        Me.tbSVOF.TabIndex = 3
        Me.tbSVOF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbPVOF
        '
        Me.tbPVOF.Location = New System.Drawing.Point(131, 17)
        Me.tbPVOF.Name = "tbPVOF"
        Me.tbPVOF.Size = New System.Drawing.Size(37, 20)
        Me.tbPVOF.TabIndex = 2
        Me.tbPVOF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(41, 41)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(87, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Set Value Offset:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(19, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(109, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Process Value Offset:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(23, 169)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(240, 13)
        Me.Label21.TabIndex = 69
        Me.Label21.Text = "Change made - Don't forget to Download or Save"
        Me.Label21.Visible = False
        '
        'AutoTune
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(846, 417)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.tbARBand4)
        Me.Controls.Add(Me.tbPBand4)
        Me.Controls.Add(Me.tbARBand3)
        Me.Controls.Add(Me.tbPBand3)
        Me.Controls.Add(Me.tbARBand2)
        Me.Controls.Add(Me.tbPBand2)
        Me.Controls.Add(Me.tbARBand1)
        Me.Controls.Add(Me.tbPBand1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbASP3)
        Me.Controls.Add(Me.tbASP2)
        Me.Controls.Add(Me.tbASP1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.tbAR4)
        Me.Controls.Add(Me.tbMR4)
        Me.Controls.Add(Me.tbTD4)
        Me.Controls.Add(Me.tbTI4)
        Me.Controls.Add(Me.tbPB4)
        Me.Controls.Add(Me.tbAR3)
        Me.Controls.Add(Me.tbMR3)
        Me.Controls.Add(Me.tbTD3)
        Me.Controls.Add(Me.tbTI3)
        Me.Controls.Add(Me.tbPB3)
        Me.Controls.Add(Me.tbAR2)
        Me.Controls.Add(Me.tbMR2)
        Me.Controls.Add(Me.tbTD2)
        Me.Controls.Add(Me.tbTI2)
        Me.Controls.Add(Me.tbPB2)
        Me.Controls.Add(Me.tbAR1)
        Me.Controls.Add(Me.tbMR1)
        Me.Controls.Add(Me.tbTD1)
        Me.Controls.Add(Me.tbTI1)
        Me.Controls.Add(Me.tbPB1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AutoTune"
        Me.Text = "AutoTune"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SetValueButton As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents StartATButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DownloadCloseButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents DownloadButton As System.Windows.Forms.Button
    Friend WithEvents UploadButton As System.Windows.Forms.Button
    Friend WithEvents StopATButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbPB1 As System.Windows.Forms.TextBox
    Friend WithEvents tbTI1 As System.Windows.Forms.TextBox
    Friend WithEvents tbTD1 As System.Windows.Forms.TextBox
    Friend WithEvents tbMR1 As System.Windows.Forms.TextBox
    Friend WithEvents tbAR1 As System.Windows.Forms.TextBox
    Friend WithEvents tbAR2 As System.Windows.Forms.TextBox
    Friend WithEvents tbMR2 As System.Windows.Forms.TextBox
    Friend WithEvents tbTD2 As System.Windows.Forms.TextBox
    Friend WithEvents tbTI2 As System.Windows.Forms.TextBox
    Friend WithEvents tbPB2 As System.Windows.Forms.TextBox
    Friend WithEvents tbAR3 As System.Windows.Forms.TextBox
    Friend WithEvents tbMR3 As System.Windows.Forms.TextBox
    Friend WithEvents tbTD3 As System.Windows.Forms.TextBox
    Friend WithEvents tbTI3 As System.Windows.Forms.TextBox
    Friend WithEvents tbPB3 As System.Windows.Forms.TextBox
    Friend WithEvents tbAR4 As System.Windows.Forms.TextBox
    Friend WithEvents tbMR4 As System.Windows.Forms.TextBox
    Friend WithEvents tbTD4 As System.Windows.Forms.TextBox
    Friend WithEvents tbTI4 As System.Windows.Forms.TextBox
    Friend WithEvents tbPB4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbASP1 As System.Windows.Forms.TextBox
    Friend WithEvents tbASP2 As System.Windows.Forms.TextBox
    Friend WithEvents tbASP3 As System.Windows.Forms.TextBox
    Friend WithEvents PVLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Instruction1Button As System.Windows.Forms.Button
    Friend WithEvents Instruction3Button As System.Windows.Forms.Button
    Friend WithEvents Instruction2Button As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents tbLowLimit As System.Windows.Forms.TextBox
    Friend WithEvents tbHighLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbPBand1 As System.Windows.Forms.TextBox
    Friend WithEvents tbARBand1 As System.Windows.Forms.TextBox
    Friend WithEvents tbPBand2 As System.Windows.Forms.TextBox
    Friend WithEvents tbARBand2 As System.Windows.Forms.TextBox
    Friend WithEvents tbPBand3 As System.Windows.Forms.TextBox
    Friend WithEvents tbARBand3 As System.Windows.Forms.TextBox
    Friend WithEvents tbPBand4 As System.Windows.Forms.TextBox
    Friend WithEvents tbARBand4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tbSVOF As System.Windows.Forms.TextBox
    Friend WithEvents tbPVOF As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LabelSVOF As System.Windows.Forms.Label
    Friend WithEvents LabelPVOF As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
