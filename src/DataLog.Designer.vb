<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataLog))
        Me.SelectFileButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbLoadHeading = New System.Windows.Forms.TextBox()
        Me.tbSVHeading = New System.Windows.Forms.TextBox()
        Me.tbPVHeading = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDataUnit = New System.Windows.Forms.TextBox()
        Me.cbFileHeadings = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rb1800 = New System.Windows.Forms.RadioButton()
        Me.rb900 = New System.Windows.Forms.RadioButton()
        Me.rb300 = New System.Windows.Forms.RadioButton()
        Me.rb60 = New System.Windows.Forms.RadioButton()
        Me.rb30 = New System.Windows.Forms.RadioButton()
        Me.rb15 = New System.Windows.Forms.RadioButton()
        Me.rb5 = New System.Windows.Forms.RadioButton()
        Me.rb1 = New System.Windows.Forms.RadioButton()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DefaultButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectFileButton
        '
        Me.SelectFileButton.Location = New System.Drawing.Point(13, 13)
        Me.SelectFileButton.Name = "SelectFileButton"
        Me.SelectFileButton.Size = New System.Drawing.Size(116, 23)
        Me.SelectFileButton.TabIndex = 0
        Me.SelectFileButton.Text = "Select File..."
        Me.SelectFileButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(309, 39)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Note:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data will start to save to file when the 'START' button is clicke" & _
            "d." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*.csv files may be red by Microsoft Excel."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 102)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 152)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Details"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.tbLoadHeading)
        Me.GroupBox3.Controls.Add(Me.tbSVHeading)
        Me.GroupBox3.Controls.Add(Me.tbPVHeading)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.tbDataUnit)
        Me.GroupBox3.Controls.Add(Me.cbFileHeadings)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(246, 24)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(288, 119)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "File Headings"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(200, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Load Heading"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(134, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "SV Heading"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(68, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "PV Heading"
        '
        'tbLoadHeading
        '
        Me.tbLoadHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbLoadHeading.Location = New System.Drawing.Point(203, 65)
        Me.tbLoadHeading.Name = "tbLoadHeading"
        Me.tbLoadHeading.Size = New System.Drawing.Size(47, 20)
        Me.tbLoadHeading.TabIndex = 5
        Me.tbLoadHeading.Text = "Load%"
        '
        'tbSVHeading
        '
        Me.tbSVHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSVHeading.Location = New System.Drawing.Point(137, 65)
        Me.tbSVHeading.Name = "tbSVHeading"
        Me.tbSVHeading.Size = New System.Drawing.Size(47, 20)
        Me.tbSVHeading.TabIndex = 4
        Me.tbSVHeading.Text = "SV"
        '
        'tbPVHeading
        '
        Me.tbPVHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPVHeading.Location = New System.Drawing.Point(71, 65)
        Me.tbPVHeading.Name = "tbPVHeading"
        Me.tbPVHeading.Size = New System.Drawing.Size(47, 20)
        Me.tbPVHeading.TabIndex = 3
        Me.tbPVHeading.Text = "PV"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Data Unit"
        '
        'tbDataUnit
        '
        Me.tbDataUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDataUnit.Location = New System.Drawing.Point(6, 65)
        Me.tbDataUnit.Name = "tbDataUnit"
        Me.tbDataUnit.Size = New System.Drawing.Size(47, 20)
        Me.tbDataUnit.TabIndex = 1
        Me.tbDataUnit.Text = "#"
        '
        'cbFileHeadings
        '
        Me.cbFileHeadings.AutoSize = True
        Me.cbFileHeadings.Checked = True
        Me.cbFileHeadings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFileHeadings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFileHeadings.Location = New System.Drawing.Point(6, 22)
        Me.cbFileHeadings.Name = "cbFileHeadings"
        Me.cbFileHeadings.Size = New System.Drawing.Size(112, 17)
        Me.cbFileHeadings.TabIndex = 0
        Me.cbFileHeadings.Text = "Use File Headings"
        Me.cbFileHeadings.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rb1800)
        Me.GroupBox2.Controls.Add(Me.rb900)
        Me.GroupBox2.Controls.Add(Me.rb300)
        Me.GroupBox2.Controls.Add(Me.rb60)
        Me.GroupBox2.Controls.Add(Me.rb30)
        Me.GroupBox2.Controls.Add(Me.rb15)
        Me.GroupBox2.Controls.Add(Me.rb5)
        Me.GroupBox2.Controls.Add(Me.rb1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(15, 25)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(216, 118)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Record Data Interval"
        '
        'rb1800
        '
        Me.rb1800.AutoSize = True
        Me.rb1800.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb1800.Location = New System.Drawing.Point(116, 90)
        Me.rb1800.Name = "rb1800"
        Me.rb1800.Size = New System.Drawing.Size(77, 17)
        Me.rb1800.TabIndex = 7
        Me.rb1800.Text = "30 Minutes"
        Me.rb1800.UseVisualStyleBackColor = True
        '
        'rb900
        '
        Me.rb900.AutoSize = True
        Me.rb900.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb900.Location = New System.Drawing.Point(116, 67)
        Me.rb900.Name = "rb900"
        Me.rb900.Size = New System.Drawing.Size(77, 17)
        Me.rb900.TabIndex = 6
        Me.rb900.Text = "15 Minutes"
        Me.rb900.UseVisualStyleBackColor = True
        '
        'rb300
        '
        Me.rb300.AutoSize = True
        Me.rb300.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb300.Location = New System.Drawing.Point(116, 44)
        Me.rb300.Name = "rb300"
        Me.rb300.Size = New System.Drawing.Size(71, 17)
        Me.rb300.TabIndex = 5
        Me.rb300.Text = "5 Minutes"
        Me.rb300.UseVisualStyleBackColor = True
        '
        'rb60
        '
        Me.rb60.AutoSize = True
        Me.rb60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb60.Location = New System.Drawing.Point(116, 20)
        Me.rb60.Name = "rb60"
        Me.rb60.Size = New System.Drawing.Size(66, 17)
        Me.rb60.TabIndex = 4
        Me.rb60.Text = "1 Minute"
        Me.rb60.UseVisualStyleBackColor = True
        '
        'rb30
        '
        Me.rb30.AutoSize = True
        Me.rb30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb30.Location = New System.Drawing.Point(7, 90)
        Me.rb30.Name = "rb30"
        Me.rb30.Size = New System.Drawing.Size(82, 17)
        Me.rb30.TabIndex = 3
        Me.rb30.Text = "30 Seconds"
        Me.rb30.UseVisualStyleBackColor = True
        '
        'rb15
        '
        Me.rb15.AutoSize = True
        Me.rb15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb15.Location = New System.Drawing.Point(8, 67)
        Me.rb15.Name = "rb15"
        Me.rb15.Size = New System.Drawing.Size(82, 17)
        Me.rb15.TabIndex = 2
        Me.rb15.Text = "15 Seconds"
        Me.rb15.UseVisualStyleBackColor = True
        '
        'rb5
        '
        Me.rb5.AutoSize = True
        Me.rb5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb5.Location = New System.Drawing.Point(7, 44)
        Me.rb5.Name = "rb5"
        Me.rb5.Size = New System.Drawing.Size(76, 17)
        Me.rb5.TabIndex = 1
        Me.rb5.Text = "5 Seconds"
        Me.rb5.UseVisualStyleBackColor = True
        '
        'rb1
        '
        Me.rb1.AutoSize = True
        Me.rb1.Checked = True
        Me.rb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb1.Location = New System.Drawing.Point(7, 20)
        Me.rb1.Name = "rb1"
        Me.rb1.Size = New System.Drawing.Size(71, 17)
        Me.rb1.TabIndex = 0
        Me.rb1.TabStop = True
        Me.rb1.Text = "1 Second"
        Me.rb1.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(404, 261)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(486, 261)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(144, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 5
        '
        'DefaultButton
        '
        Me.DefaultButton.Location = New System.Drawing.Point(12, 262)
        Me.DefaultButton.Name = "DefaultButton"
        Me.DefaultButton.Size = New System.Drawing.Size(75, 23)
        Me.DefaultButton.TabIndex = 6
        Me.DefaultButton.Text = "Defaults"
        Me.DefaultButton.UseVisualStyleBackColor = True
        '
        'DataLog
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 297)
        Me.Controls.Add(Me.DefaultButton)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SelectFileButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataLog"
        Me.Text = "Data Log Set-up"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelectFileButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tbPVHeading As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDataUnit As System.Windows.Forms.TextBox
    Friend WithEvents cbFileHeadings As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rb1800 As System.Windows.Forms.RadioButton
    Friend WithEvents rb900 As System.Windows.Forms.RadioButton
    Friend WithEvents rb300 As System.Windows.Forms.RadioButton
    Friend WithEvents rb60 As System.Windows.Forms.RadioButton
    Friend WithEvents rb30 As System.Windows.Forms.RadioButton
    Friend WithEvents rb15 As System.Windows.Forms.RadioButton
    Friend WithEvents rb5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbLoadHeading As System.Windows.Forms.TextBox
    Friend WithEvents tbSVHeading As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DefaultButton As System.Windows.Forms.Button
End Class
