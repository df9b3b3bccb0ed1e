''' <summary>
''' A dialog for changing the controller's sensor type. On OK it reads the current TYPE code from
''' Form1 and compares it with the code of the checked radio button. If they differ, it asks for
''' confirmation, then writes the new code and requests reads of TYPE and CHANGESENSOR. Form1.Timer1
''' is paused while the prompt is open. A picture box paints a fixed table of switch settings for
''' each sensor family, and both buttons hide the dialog rather than close it.
''' </summary>
Public Class Sensor

    Private Sub OkButton_Click(sender As System.Object, e As System.EventArgs) Handles OkButton.Click
        Dim v, Vsel, loop1 As Integer
        Dim vstr, vselstr As String
        Vsel = Form1.GetValue("TYPE")
        v = 0
        vstr = "INVALID TYPE(#01)"
        vselstr = "INVALID TYPE(#02)"
        ' Turns the current code into a label for the prompt. Any code outside 22–27 keeps the
        ' "INVALID TYPE(#01)" text.
        Select Case Vsel
            Case 22
                vstr = "J"
            Case 23
                vstr = "K"
            Case 24
                vstr = "T"
            Case 25
                vstr = "RTD"
            Case 26
                vstr = "TR1"
            Case 27
                vstr = "TR2"
        End Select

        ' Each button is tested in turn, so if more than one reads checked, the last match wins.
        ' The codes do not follow button order: RadioButton6 (RTD) gives 25, and buttons 4 and 5
        ' give 26 and 27. If none is checked, v stays 0.
        If RadioButton1.Checked = True Then
            vselstr = "Change sensor type from " + vstr + " to J."
            v = 22
        End If
        If RadioButton2.Checked = True Then
            vselstr = "Change sensor type from " + vstr + " to K."
            v = 23
        End If
        If RadioButton3.Checked = True Then
            vselstr = "Change sensor type from " + vstr + " to T."
            v = 24
        End If
        If RadioButton4.Checked = True Then
            vselstr = "Change sensor type from " + vstr + " to TR1."
            v = 26
        End If
        If RadioButton5.Checked = True Then
            vselstr = "Change sensor type from " + vstr + " to TR2."
            v = 27
        End If
        If RadioButton6.Checked = True Then
            vselstr = "Change sensor type from " + vstr + " to RTD."
            v = 25
        End If

        vselstr = vselstr + vbCrLf & "Save to controller?"
        ' Only prompts when the selection differs from the current code. For example, current 23
        ' (K) with RadioButton1 checked gives v=22 and the message "Change sensor type from K to
        ' J." Choosing the current type skips straight to Hide.
        If (Vsel <> v) Then
            ' Stops Timer1 Tick events while the modal box is open. The timer is re-enabled after
            ' both OK and Cancel.
            Form1.Timer1.Enabled = False
            loop1 = MsgBox(vselstr, MsgBoxStyle.OkCancel, "Change Sensor Type")
            If loop1 = MsgBoxResult.Ok Then
                ' The write is issued before the two reads so that the reads follow the new value.
                Form1.WriteRequest("TYPE", v)
                Form1.ReadRequest("TYPE")
                Form1.ReadRequest("CHANGESENSOR")
            End If
            Form1.Timer1.Enabled = True
        End If
        ' Hiding keeps this instance and its radio states for the next time it is shown.
        Me.Hide()

    End Sub

    Private Sub CancelButton_Click(sender As System.Object, e As System.EventArgs) Handles CancelButton.Click
        Me.Hide()
    End Sub


    Private Sub PictureBox1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim g As Graphics = e.Graphics
        Dim b As New SolidBrush(Color.Black)
        Dim textfont As New System.Drawing.Font("System", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim r1, r2, r3, r4, r5 As Integer

        ' Column x positions work out to 140, 209, 278, 338 and 407. The SW2.1 column is 60 wide
        ' and the others are 69.
        r1 = 140
        r2 = r1 + 69
        r3 = r2 + 69
        r4 = r3 + 60
        r5 = r4 + 69
        ' A 78-pixel-high grid, split by lines at 18, 38 and 58 into a header row and three
        ' 20-pixel sensor rows.
        g.DrawRectangle(Pens.Black, 0, 0, PictureBox1.Width - 1, 78)
        g.DrawLine(Pens.Black, 0, 18, PictureBox1.Width - 1, 18)
        g.DrawLine(Pens.Black, 0, 38, PictureBox1.Width - 1, 38)
        g.DrawLine(Pens.Black, 0, 58, PictureBox1.Width - 1, 58)

        g.DrawLine(Pens.Black, r1 - 2, 0, r1 - 2, 78)
        g.DrawLine(Pens.Black, r2 - 2, 0, r2 - 2, 78)
        g.DrawLine(Pens.Black, r3 - 2, 0, r3 - 2, 78)
        g.DrawLine(Pens.Black, r4 - 2, 0, r4 - 2, 78)
        g.DrawLine(Pens.Black, r5 - 2, 0, r5 - 2, 78)

        g.DrawString("SW1.1", textfont, Brushes.Black, r1, 2)
        g.DrawString("SW1.2", textfont, Brushes.Black, r2, 2)
        g.DrawString("SW1.3", textfont, Brushes.Black, r3, 2)
        g.DrawString("SW2.1", textfont, Brushes.Black, r4, 2)
        g.DrawString("SW2.2", textfont, Brushes.Black, r5, 2)

        g.DrawString("Thermistor", textfont, Brushes.Black, 2, 20)
        g.DrawString("OFF", textfont, Brushes.Black, r1, 20)
        g.DrawString("ON", textfont, Brushes.Black, r2, 20)
        g.DrawString("ON", textfont, Brushes.Black, r3, 20)
        g.DrawString("OFF", textfont, Brushes.Black, r4, 20)
        g.DrawString("OFF", textfont, Brushes.Black, r5, 20)

        g.DrawString("Thermocouple", textfont, Brushes.Black, 2, 40)
        g.DrawString("ON", textfont, Brushes.Black, r1, 40)
        g.DrawString("OFF", textfont, Brushes.Black, r2, 40)
        g.DrawString("OFF", textfont, Brushes.Black, r3, 40)
        g.DrawString("ON", textfont, Brushes.Black, r4, 40)
        g.DrawString("ON", textfont, Brushes.Black, r5, 40)

        g.DrawString("RTD", textfont, Brushes.Black, 2, 60)
        g.DrawString("ON", textfont, Brushes.Black, r1, 60)
        g.DrawString("OFF", textfont, Brushes.Black, r2, 60)
        g.DrawString("OFF", textfont, Brushes.Black, r3, 60)
        g.DrawString("OFF", textfont, Brushes.Black, r4, 60)
        g.DrawString("ON", textfont, Brushes.Black, r5, 60)
        ' The font and brush are created on every paint, so they are disposed here each time.
        textfont.Dispose() : b.Dispose()
    End Sub
End Class
