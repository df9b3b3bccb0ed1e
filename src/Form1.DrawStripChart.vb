' Paints a scrolling temperature strip chart onto a supplied Graphics surface, plotting the SV
' series in red and the PV series in green from MyData against time in seconds. DrawStripChart
' first fixes the layout: the height of the bottom output strip, the y range, and the pixels per
' second and per degree. It then paints the y labels, gridlines and plot box, then the time axis,
' and finally the traces, so later drawing overlays earlier drawing. Settings come from
' DisplayParameter, the window start comes from HScrollBar.Value, and Timer1 is switched off while
' an error box is shown. When output display is on, a strip under the time axis charts the OUTL
' series around a centre line, red for positive values and blue otherwise.
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every coordinate is taken from g.ClipBounds, so the chart scales to whatever area the
    ''' caller's Graphics is clipped to; rows count downward from 0 at the top.
    ''' </summary>
    Public Sub DrawStripChart(ByVal g As Graphics, ByVal WhichPage As Integer)

        ' This font's height sizes the time-label row under the plot and the offset of every
        ' label, so a larger font shrinks the plot area.
        Dim MyFont As Font = New Font("Arial", 8)
        Dim MyPen As Pen
        Dim NumtoShow As Double

        Dim MyXMax As Integer

        Dim MyXDiff As Double
        Dim MyXMinDiff As Double
        Dim MyYMax As Double
        Dim MyYMin As Double
        Dim MyYPV As Double

        Dim MyYDiff As Double
        Dim MyYFactor As Double
        Dim MyY As Double
        Dim MyYZero As Integer
        Dim StringUnits As String
        Dim StringMin As String
        Dim StringMax As String
        Dim StringWidthPixels As Integer

        Dim StringMinWidthPixels As Integer
        Dim StringMax0 As String
        Dim StringWidthPixels0 As Integer
        Dim xLeft As Integer
        Dim MyX1 As Integer
        Dim MyY1 As Double
        Dim MyX2 As Integer
        Dim MyY2 As Integer
        Dim MyYAxisStep As Integer
        Dim MyYMins As Integer
        Dim MyXTimeStep As Double
        Dim Delta As Double
        Dim GridLineColor As Integer
        Dim MyYMax0 As Double
        Dim MyYMin0 As Double
        Dim xPixel As Integer
        Dim yPixel As Integer
        Dim KyTime As Integer
        Dim LabelSpace As Integer
        Dim LineString As String
        Dim TickText As String
        Dim SymbolLine As Integer
        Dim LabelString As String
        Dim MyMod As Integer
        Dim MyValueX As Double
        Dim ExtraSeconds As Double
        Dim PVUnit As Integer
        Dim ValueFormat As String
        Dim OutlY1Avg As Double
        Dim OutlY2Avg As Double
        Dim OutlUnits As Double
        Dim OutlValue As Double
        Dim ValueString As String
        Dim YLoadDraw As Integer
        Dim OutlHalfPen As Pen
        Dim StringSize As SizeF
        Dim StringMinY As Double
        Dim PointStep As Integer
        Dim MinPixelGap As Integer
        ' Dash and gap lengths for the gridline pen, in multiples of the pen width: 4 on, 2 off.
        Dim dash As Single() = {4, 2, 4, 2}
        Dim MyPU As Double

        ' xLeft is a height, not an x position: it is the number of rows reserved at the bottom
        ' for the output strip. It is 30 in short mode and otherwise half of what remains after
        ' the font row; a 300 px tall area with a 13 px font gives (300 - 13) / 2 = 143.5, which
        ' CInt rounds to 144. With output display off it is 0. While the StripChart form is
        ' visible its radio button picks the mode; otherwise DisplayParameter.OUTLShort does.
        If DisplayParameter.DisplayOUTL Then
            If My.Forms.StripChart.Visible Then
                If My.Forms.StripChart.rbOutputShort.Checked Then
                    xLeft = 30
                Else
                    xLeft = CInt((g.ClipBounds.Height - MyFont.Height) / 2)
                End If
            ElseIf DisplayParameter.OUTLShort Then
                xLeft = 30
            Else
                xLeft = CInt((g.ClipBounds.Height - MyFont.Height) / 2)
            End If
        Else
            xLeft = 0
        End If

        ' Fixed default range of -10 to 30 degrees, which auto mode keeps when there are fewer
        ' than two samples.
        MyYMax = 30
        MyYMin = -10
        If DisplayParameter.AutoDefined Then
            ' Auto mode seeds both limits at 10, so the range always includes 10 whatever the
            ' data. The scan starts at index 1, matching the trace loop, which never plots index
            ' 0.
            If MyData.Count > 1 Then
                MyYMax = 10
                MyYMin = 10
                For MyX1 = 1 To MyData.Count - 1
                    If MyData(MyX1).PV > MyYMax Then MyYMax = MyData(MyX1).PV
                    If MyData(MyX1).SV > MyYMax Then MyYMax = MyData(MyX1).SV
                    If MyData(MyX1).PV < MyYMin Then MyYMin = MyData(MyX1).PV
                    If MyData(MyX1).SV < MyYMin Then MyYMin = MyData(MyX1).SV
                Next MyX1
                ' Rounds the maximum up to the next multiple of 10, adding a full 10 when it is
                ' already on one: 37.4 gives 37.4 + 10 - 7.4 = 40, and 40 gives 50. Because of the
                ' seed at 10, the maximum is at least 20.
                MyYMax = MyYMax + 10 - MyYMax Mod 10
                ' Rounds the minimum down the same way. VB Mod keeps the dividend's sign, so -3.5
                ' gives -3.5 - 10 + 3.5 = -10, and 12.3 gives 0.
                MyYMin = MyYMin - 10 - MyYMin Mod 10
            End If
        Else
            MyYMax = DisplayParameter.YMax
            MyYMin = DisplayParameter.YMin
        End If
        MyYMax0 = MyYMax
        MyYMin0 = MyYMin
        ' The width of five wide characters fixes the left margin that holds the y labels. The
        ' plot area starts at this x, and every y label is right-aligned against it.
        StringSize = g.MeasureString("XXXXX", MyFont, 1000)
        StringWidthPixels0 = CInt(StringSize.Width)

        ' Number of minutes to show

        Select Case DisplayParameter.DisplayRange
            ' NumtoShow is the window length in minutes and MyXTimeStep is the starting spacing of
            ' time labels in minutes; ranges -1 and 0 both show two minutes.
            Case -1
                NumtoShow = 2
                MyXTimeStep = 1
            Case 0
                NumtoShow = 2
                MyXTimeStep = 1
            Case 1
                NumtoShow = 10
                MyXTimeStep = 1
            Case 2
                NumtoShow = 30
                MyXTimeStep = 5
            Case 3
                NumtoShow = 60
                MyXTimeStep = 10
            Case 4
                NumtoShow = 120
                MyXTimeStep = 30
            Case 5
                NumtoShow = 240
                MyXTimeStep = 30
            Case 6
                ' Whole-record view: (Count + 1) / 60 minutes, so the window in seconds equals
                ' Count + 1 and every sample fits at one per second. For example, 1000 samples
                ' give about 16.68 minutes.
                NumtoShow = (MyData.Count + 1) / 60
                MyXTimeStep = 30
            Case Else
                NumtoShow = (MyData.Count + 1) / 60
                MyXTimeStep = 30
                Timer1.Enabled = False
                MsgBox("Unknown DisplayRange: EB")
                Timer1.Enabled = True
        End Select

        ' convert NumtoShow to seconds
        If NumtoShow = 0 Then
            ' Timer1 is stopped while the modal message box is up and restarted after it closes;
            ' drawing is then abandoned.
            Timer1.Enabled = False
            MsgBox("Oops: Error 3050: EB v5k")
            Timer1.Enabled = True
            Exit Sub
        End If

        ' MyXMax is the window length in whole seconds. The trace loop also uses it as the number
        ' of samples shown.
        MyXMax = CInt(60 * NumtoShow)      ' maximum # of seconds to be displayed.
        If MyXMax <> 0 Then
            ' Pixels per second across the plot area: a 620 px wide area with a 40 px margin
            ' showing 10 minutes gives (620 - 40) / 600, about 0.97.
            MyXDiff = (g.ClipBounds.Width - StringWidthPixels0) / MyXMax  ' pixels per second
        Else
            Timer1.Enabled = False
            MsgBox("Oops: Error 2889: EB")
            Exit Sub
        End If
        If MyXDiff < 0 Then
            Timer1.Enabled = False
            MsgBox("Oops: Error 3059: EB; tw, secs=" & Str(StringWidthPixels0) & "," & Str(MyXMax))
            Timer1.Enabled = True
            Exit Sub
        End If

        MyYDiff = MyYMax0 - MyYMin0
        If MyYDiff = 0 Then
            Timer1.Enabled = False
            MsgBox("Oops: Error at 2907: EB")
            Timer1.Enabled = True
            Exit Sub
        End If
        ' Pixels per degree over the height left after the time-label row, 3 px of padding and the
        ' output strip. For example, height 300, font 13, no strip and range -10..30 give (300 -
        ' 13 - 3) / 40 = 7.1. An inverted fixed range gives a negative factor, which stops
        ' drawing.
        MyYFactor = (g.ClipBounds.Height - MyFont.Height - 3 - xLeft) / (MyYMax0 - MyYMin0)
        If MyYFactor <= 0 Then
            Timer1.Enabled = False
            MsgBox("Oops: Error 2702: EB; ymaxd, ymind=" & Str(MyYMax0) & "," & Str(MyYMin0))
            Timer1.Enabled = True
            Exit Sub
        End If
        ' Pixel row of the value 0, counted down from the top; a value v maps to MyYZero - v *
        ' MyYFactor. With the numbers above, 0 sits at row 213, 30 at row 0 and -10 at row 284.
        ' MyYZero lies outside the plot whenever the range excludes 0.
        MyYZero = CInt(MyYMax0 * MyYFactor)
        DisplayParameter.StringFontHeight = MyFont.Height

        ' Print max and min values near left corner
        PVUnit = GetValue("UNIT")


        ' A unit code of 28 is labelled Celsius; any other code is labelled Fahrenheit.
        If PVUnit = 28 Then
            StringUnits = Chr(176) & "C"
        Else
            StringUnits = Chr(176) & "F"
        End If
        ' Corner labels use the plain ToString of the limits, not the Format$ pattern used for
        ' gridline labels.
        StringMax = MyYMax0.ToString + StringUnits
        StringMin = MyYMin0.ToString + StringUnits
        StringMax0 = "0" + StringUnits


        StringWidthPixels = g.MeasureString(StringMax, MyFont, 1000).Width
        StringMinWidthPixels = g.MeasureString(StringMin, MyFont, 1000).Width


        ' Right-aligns the top-limit label against the plot's left edge, on the very top row.
        xPixel = StringWidthPixels0 - StringWidthPixels
        yPixel = 0
        StringMinY = 0

        g.DrawString(StringMax, MyFont, Brushes.Black, xPixel, yPixel)


        xPixel = StringWidthPixels0 - StringMinWidthPixels
        ' The bottom-limit label sits two font heights above the strip, which is one font row
        ' above the time-label row.
        yPixel = CInt((g.ClipBounds.Height - 2 * MyFont.Height - xLeft))
        StringMinY = g.ClipBounds.Height - 2 * MyFont.Height - xLeft
        g.DrawString(StringMin, MyFont, Brushes.Black, xPixel, yPixel)

        ' Draw gridlines & temperature values
        ' Calculate majorstep for y
        MyPU = 5  ' default value
        ' The gridline step grows with the span: a span of 40 gives a step of 5, 15 gives 2, and
        ' 100 gives 10. The tests are strict, so a span of exactly 20 still uses a step of 2,
        ' giving 10 lines.
        If MyYDiff > 0 Then MyPU = 0.1
        If MyYDiff > 1 Then MyPU = 0.2
        If MyYDiff > 2 Then MyPU = 0.5
        If MyYDiff > 5 Then MyPU = 1
        If MyYDiff > 10 Then MyPU = 2
        If MyYDiff > 20 Then MyPU = 5
        If MyYDiff > 80 Then MyPU = 10

        ' White plot background, painted before the gridlines so they sit on top. Its bottom edge
        ' matches the plot box drawn later.
        g.FillRectangle(Brushes.White, StringWidthPixels0,
            0, g.ClipBounds.Width - StringWidthPixels0 - 1,
            g.ClipBounds.Height - MyFont.Height - 2 - xLeft)

        MyYPV = 0
        MyY = MyYFactor

        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        MyPen = New Pen(Color.Gray)
        MyPen.Width = 1
        MyPen.DashCap = Drawing2D.DashCap.Round
        MyPen.DashPattern = dash
        ' Gridline labels get one decimal unless both limits are whole numbers, in which case they
        ' get none.
        ValueFormat = "#.0"
        If MyYMin0 Mod 1 = 0 And MyYMax0 Mod 1 = 0 Then ValueFormat = "#"

        ' Three cases follow: a range all at or above zero, all at or below zero, and spanning zero.
        ' Lines step out from zero, so they fall on multiples of the step.
        If MyYMin0 >= 0 Then
            ' Lines start one step above 0 and climb to the maximum, so they land on multiples of
            ' MyPU. Only lines above the minimum are drawn, and neither limit gets a label because
            ' both already carry corner labels. For example, range 10..40 with step 5 draws lines
            ' at 15 to 40 and labels at 15 to 35.
            For MyY = MyPU To MyYMax0 Step MyPU
                If MyY > MyYMin0 Then
                    MyYMins = CInt(MyYZero - MyY * MyYFactor)
                    g.DrawLine(MyPen, StringWidthPixels0 + 1, MyYMins, g.ClipBounds.Width - 2, MyYMins)
                    If (MyY < MyYMax0) And (MyY > MyYMin0) Then
                        StringMax = Format$(MyY, ValueFormat) + StringUnits
                        StringWidthPixels = g.MeasureString(StringMax, MyFont).Width
                        xPixel = StringWidthPixels0 - StringWidthPixels
                        ' The text top sits 0.7 font heights above the line, so the line runs just
                        ' under the label; a 13 px font raises the text by 9 px.
                        yPixel = CInt((MyYMins + MyFont.Height * 0.3 - MyFont.Height))
                        g.DrawString(StringMax, MyFont, Brushes.Black, xPixel, yPixel)
                    End If
                End If
            Next MyY       ' next is positive value loop
        End If

        If MyYMax0 <= 0 Then
            ' Mirror of the loop above for a range wholly at or below zero: it steps down from
            ' -MyPU to the minimum and skips lines at or above the maximum.
            For MyY = -MyPU To MyYMin0 Step -MyPU
                If MyY < MyYMax0 Then
                    MyYMins = CInt(MyYZero - MyY * MyYFactor)
                    g.DrawLine(MyPen, StringWidthPixels0 + 1, MyYMins, g.ClipBounds.Width - 2, MyYMins)
                    If (MyY < MyYMax0) And (MyY > MyYMin0) Then
                        StringMax = Format$(MyY, ValueFormat) + StringUnits
                        StringWidthPixels = g.MeasureString(StringMax, MyFont).Width
                        xPixel = StringWidthPixels0 - StringWidthPixels
                        yPixel = CInt((MyYMins + MyFont.Height * 0.3 - MyFont.Height))
                        g.DrawString(StringMax, MyFont, Brushes.Black, xPixel, yPixel)
                    End If
                End If
            Next MyY   ' next is negative value loop
        End If

        ' For a range that straddles zero, lines step up from 0 and down from 0 separately. Zero
        ' itself gets a two-row solid line and its own label, because neither loop starts at 0.
        ' The limits get lines but no labels, since their corner labels are already drawn.
        If MyYMin0 < 0 And MyYMax0 > 0 Then
            For MyY = MyPU To MyYMax0 Step MyPU
                ' First Do Positive Values
                MyYMins = CInt(MyYZero - MyY * MyYFactor)
                g.DrawLine(MyPen, StringWidthPixels0 + 1, MyYMins, g.ClipBounds.Width - 2, MyYMins)
                If MyY < MyYMax0 Then
                    StringMax = Format$(MyY, ValueFormat) + StringUnits
                    StringWidthPixels = g.MeasureString(StringMax, MyFont).Width
                    xPixel = StringWidthPixels0 - StringWidthPixels
                    yPixel = CInt((MyYMins + MyFont.Height * 0.3 - MyFont.Height))
                    g.DrawString(StringMax, MyFont, Brushes.Black, xPixel, yPixel)
                End If
            Next MyY

            ' Then Do Negative Values
            For MyY = -MyPU To MyYMin0 Step -MyPU
                MyYMins = CInt(MyYZero - MyY * MyYFactor)
                g.DrawLine(MyPen, StringWidthPixels0 + 1, MyYMins, g.ClipBounds.Width - 2, MyYMins)
                If MyY > MyYMin0 Then
                    StringMax = Str$(MyY) + StringUnits
                    StringWidthPixels = g.MeasureString(StringMax, MyFont).Width
                    xPixel = StringWidthPixels0 - StringWidthPixels
                    yPixel = CInt((MyYMins + MyFont.Height * 0.3 - MyFont.Height))
                    g.DrawString(StringMax, MyFont, Brushes.Black, xPixel, yPixel)
                End If
            Next MyY

            ' Draw 0 line
            g.DrawLine(Pens.Gray, StringWidthPixels0 + 1, MyYZero, g.ClipBounds.Width - 2, MyYZero)
            g.DrawLine(Pens.Gray, StringWidthPixels0 + 1, MyYZero - 1, g.ClipBounds.Width - 2, MyYZero - 1)
            StringMax = "0" + StringUnits
            StringWidthPixels = g.MeasureString(StringMax, MyFont).Width
            xPixel = StringWidthPixels0 - StringWidthPixels
            yPixel = CInt(MyYZero + MyFont.Height * 0.3 - MyFont.Height)
            g.DrawString(StringMax, MyFont, Brushes.Black, xPixel, yPixel)
        End If

        MyPen.Dispose()

        ' Draw graph-area box
        g.DrawRectangle(Pens.Black, StringWidthPixels0, 0, g.ClipBounds.Width - StringWidthPixels0 - 1, g.ClipBounds.Height - MyFont.Height - 2 - xLeft)


        ' Draw blocks for output levels
        YLoadDraw = CInt(g.ClipBounds.Height - MyFont.Height - xLeft)

        ' The output strip is a boxed band of xLeft - 1 rows, starting xLeft rows above the
        ' bottom. A "Load" caption sits at its left edge, centred vertically.
        If DisplayParameter.DisplayOUTL Then
            xPixel = StringWidthPixels0
            yPixel = CInt(g.ClipBounds.Height - xLeft)
            MyX2 = CInt(g.ClipBounds.Width - StringWidthPixels0 - 1)
            MyY2 = xLeft - 1
            g.FillRectangle(Brushes.White, xPixel, yPixel, MyX2, MyY2)
            xPixel = StringWidthPixels0
            yPixel = CInt(g.ClipBounds.Height - xLeft)
            MyX2 = CInt(g.ClipBounds.Width - StringWidthPixels0 - 1)
            MyY2 = xLeft - 1
            g.DrawRectangle(Pens.Black, xPixel, yPixel, MyX2, MyY2)
            LabelString = "Load"
            StringSize = g.MeasureString(LabelString, MyFont, 1000)
            xPixel = 2
            yPixel = CInt(g.ClipBounds.Height - (xLeft / 2) - (MyFont.Height / 2))
            g.DrawString(LabelString, MyFont, Brushes.Black, xPixel, yPixel)
        End If

        ' Note:  generates extra minute at times
        LineString = SecondsToTime(0)
        ' SymbolLine is the label spacing in minutes. It starts at MyXTimeStep and is doubled
        ' below until the labels fit.
        SymbolLine = CInt(MyXTimeStep)
        StringSize = g.MeasureString(LineString, MyFont, 1000)

        ' From here on, each early Return keeps what is already painted and skips the rest of the
        ' chart.
        If MyXTimeStep = 0 Then Return

        ' KyTime is the width all labels would need at the starting spacing, one time string per
        ' label plus one. LabelSpace is the width left over after that. With 10 minutes, step 1
        ' and 30 px labels in a 620 px area, KyTime = 30 * 11 = 330 and LabelSpace = 620 - 330 =
        ' 290.
        KyTime = CInt(StringSize.Width * (1 + NumtoShow / MyXTimeStep))
        StringSize = g.MeasureString(LineString, MyFont, 1000)

        If SymbolLine = 0 Or MyXTimeStep = 0 Then Return
        LabelSpace = CInt(g.ClipBounds.Width - StringSize.Width *
                    (1 + NumtoShow / MyXTimeStep / SymbolLine))
        If LabelSpace = 0 Then Return

        ' The step between labels doubles until they fit, or until it spans the whole window.
        Do While KyTime / LabelSpace > 0.9 And SymbolLine < NumtoShow
            ' After the first doubling, KyTime drops to one label's width while LabelSpace stays
            ' fixed. In the example above, 330 / 290 is about 1.14, which forces a spacing of 2;
            ' then 30 / 290 is about 0.10, which ends the loop. A negative LabelSpace makes the
            ' ratio negative, so the loop never runs.
            SymbolLine = SymbolLine * 2
            KyTime = CInt(StringSize.Width)
        Loop

        ' Left-end time label: 00:00 while the record is shorter than the window. Otherwise it is
        ' the scrolled start or, with scrolling off, the start of the latest full window, Count -
        ' MyXMax seconds.
        If MyData.Count - 1 < MyXMax Then
            LineString = "00:00"
        Else
            If HScrollBar.Enabled Then
                LineString = SecondsToTime(HScrollBar.Value)
            Else
                LineString = SecondsToTime(MyData.Count - MyXMax)
            End If
        End If

        If NumtoShow = 0 Then Return

        ' Pixels per minute; the tick k minutes into the window sits k * MyXMinDiff to the right
        ' of the margin.
        MyXMinDiff = (g.ClipBounds.Width - StringWidthPixels0) / NumtoShow
        MyY1 = g.ClipBounds.Height - MyFont.Height - 3 - xLeft
        StringSize = g.MeasureString(LineString, MyFont, 1000)
        ' Delta is still 0 at this point. It is first set further down, from the seconds by which
        ' the window end is past a whole minute.
        MyYAxisStep = CInt(MyXMinDiff + SymbolLine + StringWidthPixels0 - Delta - StringSize.Width / 2)
        StringSize = g.MeasureString(LineString, MyFont, 1000)

        If MyYAxisStep - StringWidthPixels0 > StringSize.Width Then
            GridLineColor = 0
        Else
            If StringSize.Width = 0 Then Return
            ' Gray level for the left label. It is black when the first tick is more than one
            ' label width inside the plot, and otherwise fades toward 200 as the two crowd
            ' together. A tick 15 px in with a 30 px label gives 200 * (1 - 15 / 30) = 100. A tick
            ' left of the margin can push the value above 200, and 255 caps it.
            GridLineColor = CInt(200 * (1 - (MyYAxisStep - StringWidthPixels0) / StringSize.Width))
        End If
        If GridLineColor > 255 Then GridLineColor = 255

        Dim MyBrush As New SolidBrush(Color.FromArgb(GridLineColor, GridLineColor, GridLineColor))

        ' Draw Time Value
        g.DrawString(LineString, MyFont, MyBrush, StringSize.Width,
                    g.ClipBounds.Height - 3 - xLeft - MyFont.Height)
        MyBrush.Dispose()

        If HScrollBar.Enabled Then
            ' The right-end label is the window's end time, MyXMax seconds after its start.
            LineString = SecondsToTime(MyXMax + HScrollBar.Value)
        Else
            LineString = SecondsToTime(MyXMax)
        End If

        MyYAxisStep = CInt(NumtoShow / MyXTimeStep * MyXMinDiff + StringWidthPixels0 - Delta _
                            - StringSize.Width / 2)

        If StringSize.Width = 0 Then Return

        ' IF RIGHT SIDE EXCEEDS BOUNDARY, THEN

        If (g.ClipBounds.Width - MyYAxisStep - StringSize.Width) /
                       StringSize.Width <> 0 Then
            GridLineColor = 0
        Else
            GridLineColor = CInt(200 * (1 -
            ((g.ClipBounds.Width - MyYAxisStep - StringSize.Width) /
                       StringSize.Width)))
        End If
        ' The end label is drawn in black, right-aligned to the area's right edge.
        xPixel = CInt(g.ClipBounds.Width - StringSize.Width)
        yPixel = CInt(g.ClipBounds.Height - 3 - xLeft - MyFont.Height)
        g.DrawString(LineString, MyFont, Brushes.Black, xPixel, yPixel)

        If SymbolLine = 0 Then Return
        If HScrollBar.Enabled Then
            ' Seconds by which the window end is past a whole minute, where the labels fall.
            ' Delta moves every tick left by that many seconds' worth of pixels, so ticks follow
            ' the data while scrolling. For example, an end at 725 s gives 5 s, that is 5 *
            ' MyXDiff px.
            MyMod = CInt((MyXMax + HScrollBar.Value) Mod 60)
        Else
            MyMod = CInt(MyXMax Mod 60)
        End If

        ' Converts that offset from seconds to pixels. Without scrolling, MyMod is nonzero only
        ' for a window of fractional minutes; for example, a 1001 s window gives 41 s.
        Delta = MyMod * MyXDiff

        If NumtoShow = 0 Then Return

        MyXMinDiff = (g.ClipBounds.Width - StringWidthPixels0) / NumtoShow
        ' Caution:  generates extra minutes at times

        For MyX1 = SymbolLine To CInt(NumtoShow) Step SymbolLine
            ' While the record is shorter than the window, ticks are labelled plainly as k
            ' minutes. Otherwise each label is the scrolled start plus k minutes, cut back to a
            ' whole minute: a start of 125 s and k = 2 give 245 - 5 = 240 s.
            If MyData.Count < MyXMax Then
                TickText = SecondsToTime(MyX1 * 60)
            Else
                If MyXTimeStep = 0 Then Return
                MyValueX = HScrollBar.Value + (MyX1 * 60)
                ExtraSeconds = MyValueX Mod 60
                TickText = SecondsToTime(MyValueX - ExtraSeconds)
            End If
            StringSize = g.MeasureString(TickText, MyFont, 1000)
            ' The tick line runs from the time-label row up to row 2, shifted left by Delta. When
            ' the output strip is shown, the line continues down through the strip.
            MyYAxisStep = CInt(MyX1 * MyXMinDiff + StringWidthPixels0 - Delta)
            xPixel = MyYAxisStep
            yPixel = CInt(g.ClipBounds.Height - 3 - xLeft - MyFont.Height)
            MyX2 = xPixel
            MyY2 = 2
            g.DrawLine(Pens.LightGray, xPixel, yPixel, MyX2, MyY2)

            If xLeft > 0 Then
                ' used for outl strip below time axis
                yPixel = CInt(g.ClipBounds.Height - xLeft + 1)
                MyY2 = CInt(g.ClipBounds.Height - 3)
                g.DrawLine(Pens.LightGray, xPixel, yPixel, MyX2, MyY2)
            End If
            ' Each tick label is centred on its line, then pushed left to stay inside the right
            ' edge and pushed right to stay clear of the y-label margin.
            MyYAxisStep = CInt(MyX1 * MyXMinDiff + StringWidthPixels0 - Delta - StringSize.Width / 2)

            If MyYAxisStep + StringSize.Width > g.ClipBounds.Width Then
                MyYAxisStep = CInt(g.ClipBounds.Width - StringSize.Width)
            End If

            If MyYAxisStep < StringWidthPixels0 Then MyYAxisStep = StringWidthPixels0
            xPixel = MyYAxisStep
            yPixel = CInt(g.ClipBounds.Height - 3 - xLeft - MyFont.Height)
            MyX2 = xPixel
            MyY2 = 2
            g.DrawString(TickText, MyFont, Brushes.Black, xPixel, yPixel)
        Next MyX1


        ' Dashed guides at the quarter points of each half of the output strip. For xLeft = 30
        ' they sit 3.75, 7.5 and 11.25 px above and below the centre line, which is 15 px from the
        ' bottom. These match 25, 50 and 75 percent of an OUTL value of 1000 before the 0.95
        ' scaling.
        If DisplayParameter.DisplayOUTL And DisplayParameter.OUTLHalf Then
            OutlHalfPen = New Pen(Color.Gray)
            dash = {4, 4}
            OutlHalfPen.DashPattern = dash
            Const overtwo As Double = 2
            xPixel = StringWidthPixels0 + 1
            yPixel = CInt(g.ClipBounds.Height - (0.25 * xLeft / overtwo) - 1)
            MyX2 = CInt(g.ClipBounds.Width - 2)
            MyY2 = yPixel
            g.DrawLine(OutlHalfPen, xPixel, yPixel, MyX2, MyY2)
            yPixel = CInt(g.ClipBounds.Height - (0.5 * xLeft / overtwo) - 1)
            MyY2 = yPixel
            g.DrawLine(OutlHalfPen, xPixel, yPixel, MyX2, MyY2)
            yPixel = CInt(g.ClipBounds.Height - (0.75 * xLeft / overtwo) - 1)
            MyY2 = yPixel
            g.DrawLine(OutlHalfPen, xPixel, yPixel, MyX2, MyY2)
            yPixel = CInt(g.ClipBounds.Height - (1.25 * xLeft / overtwo) - 1)
            MyY2 = yPixel
            g.DrawLine(OutlHalfPen, xPixel, yPixel, MyX2, MyY2)
            yPixel = CInt(g.ClipBounds.Height - (1.5 * xLeft / overtwo) - 1)
            MyY2 = yPixel
            g.DrawLine(OutlHalfPen, xPixel, yPixel, MyX2, MyY2)
            yPixel = CInt(g.ClipBounds.Height - (1.75 * xLeft / overtwo) - 1)
            MyY2 = yPixel
            g.DrawLine(OutlHalfPen, xPixel, yPixel, MyX2, MyY2)
            OutlHalfPen.Dispose()
        End If


        If DisplayParameter.DisplayOUTL Then
            xPixel = StringWidthPixels0 + 1
            ' The strip's centre line marks zero output and is drawn two rows thick.
            yPixel = CInt(g.ClipBounds.Height - ((xLeft) / 2) - 1)
            MyX2 = CInt(g.ClipBounds.Width - 2)
            MyY2 = yPixel
            g.DrawLine(Pens.Gray, xPixel, yPixel, MyX2, MyY2)
            g.DrawLine(Pens.Gray, xPixel, yPixel + 1, MyX2, MyY2 + 1)  ' draw center thick
        End If

        ' Draw sv and pv lines

        MinPixelGap = 4
        If MyData.Count >= 1 Then ' If there is data...
            ' PointStep is 1 only when each second gets at least 3 px, and only then are the
            ' per-sample 3x3 dots drawn. Otherwise it is ceil(1 / MyXDiff) * 4; for example, 0.97
            ' px/s gives 2 * 4 = 8.
            PointStep = 1
            If MyXDiff = 0 Then Return

            If MyXDiff < 3 Then
                PointStep = CInt(System.Math.Ceiling(1 / MyXDiff) * MinPixelGap)
            End If
            If PointStep < 1 Then Return

            ' The scroll position is both the index of the first sample drawn and the time
            ' subtracted from each sample's TheTime to get its x. As a result, the window's first
            ' second lands 2 px right of the margin.
            Dim firstX As Integer = HScrollBar.Value
            Dim firstxToDisplay As Integer ' used for setting beginning position
            Dim lastxToDisplay As Integer ' used for setting ending position
            'under normal circumstances, gap between first and last
            'positions is NumberToShow (number of minutes) (may be a fraction)
            'x is number of seconds
            'hence number of seconds in above situation is NumberToShow * 60

            firstxToDisplay = firstX
            lastxToDisplay = firstX + MyXMax - 1

            ' Index 0 is never drawn, which also keeps MyX1 - 1 from going below 0. The end is cut
            ' at the last sample when the record ends inside the window.
            If firstxToDisplay <= 0 Then firstxToDisplay = 1

            If lastxToDisplay >= MyData.Count Then lastxToDisplay = MyData.Count - 1

            For MyX1 = firstxToDisplay To lastxToDisplay
                ' SV
                MyY1 = -MyData(MyX1).SV * MyYFactor
                If MyX1 > PointStep Then
                    ' Each segment runs from the previous sample to this one. For the first
                    ' PointStep indices the start is this sample itself, so the segment has zero
                    ' length.
                    xPixel = CInt((MyData(MyIndex(MyX1 - 1, 2867)).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(MyYZero - MyData(MyIndex(MyX1 - 1, 2868)).SV * MyYFactor)
                Else
                    xPixel = CInt((MyData(MyX1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(MyY1 + MyYZero)
                End If

                MyX2 = CInt((MyData(MyX1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                MyY2 = CInt(MyY1 + MyYZero)

                ' Clipping against YLoadDraw: a segment wholly above it is drawn as is, a segment
                ' crossing it has its lower end pinned to the box bottom, and a segment wholly
                ' below it is skipped.
                If yPixel <= YLoadDraw And MyY2 <= YLoadDraw Then g.DrawLine(Pens.Red, xPixel, yPixel, MyX2, MyY2)
                If yPixel <= YLoadDraw And MyY2 > YLoadDraw Then g.DrawLine(Pens.Red, xPixel, yPixel, MyX2, YLoadDraw - 2)
                If yPixel > YLoadDraw And MyY2 <= YLoadDraw Then g.DrawLine(Pens.Red, xPixel, YLoadDraw - 2, MyX2, MyY2)

                If PointStep = 1 Then
                    xPixel = CInt((MyData(MyIndex(MyX1 - 0, 2696)).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(MyY1 + MyYZero - 1)
                    MyX2 = 3
                    MyY2 = 3
                    If yPixel <= YLoadDraw Then g.FillRectangle(Brushes.Red, xPixel, yPixel, MyX2, MyY2)
                End If

                ' PV
                MyY1 = -MyData(MyX1).PV * MyYFactor
                If MyX1 > PointStep Then
                    xPixel = CInt((MyData(MyIndex(MyX1 - 1, 2905)).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(MyYZero - MyData(MyIndex(MyX1 - 1, 2903)).PV * MyYFactor)
                Else
                    xPixel = CInt((MyData(MyX1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(MyY1 + MyYZero)
                End If

                MyX2 = CInt((MyData(MyX1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                MyY2 = CInt(MyY1 + MyYZero)

                If yPixel <= YLoadDraw And MyY2 <= YLoadDraw Then g.DrawLine(Pens.Green, xPixel, yPixel, MyX2, MyY2)
                If yPixel <= YLoadDraw And MyY2 > YLoadDraw Then g.DrawLine(Pens.Green, xPixel, yPixel, MyX2, YLoadDraw - 2)
                If yPixel > YLoadDraw And MyY2 <= YLoadDraw Then g.DrawLine(Pens.Green, xPixel, YLoadDraw - 2, MyX2, MyY2)

                If PointStep = 1 Then
                    xPixel = CInt((MyData(MyIndex(MyX1 - 0, 2919)).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(MyY1 + MyYZero)
                    MyX2 = 3
                    MyY2 = 3
                    If yPixel <= YLoadDraw Then g.FillRectangle(Brushes.Green, xPixel, yPixel, MyX2, MyY2)
                End If

                If DisplayParameter.DisplayOUTL Then
                    ' Each output sample is scaled into the strip as OUTL / 1000 of 95 percent of
                    ' half the strip, negated so positive values rise. OUTL 500 with xLeft 30
                    ' gives -0.5 * 15 * 0.95, about -7.1 px, which is 7 px above the centre.
                    OutlValue = -(MyData(MyX1).OUTL / 1000) * (xLeft / 2) * 0.95
                    OutlY2Avg = 0
                    If MyX1 > 1 Then OutlY2Avg = -(MyData(MyIndex(MyX1 - 1, 2938)).OUTL / 1000) * (xLeft / 2) * 0.95

                    If MyData(MyX1).OUTL <> 0 Then
                        xPixel = StringWidthPixels0 + 4
                        yPixel = CInt(g.ClipBounds.Height - 4)
                        g.DrawString(Str(MyData(MyX1).OUTL) + ", " + Str(OutlValue), MyFont, Brushes.Black, xPixel, yPixel)
                    End If
                    xPixel = CInt((MyData(MyIndex(MyX1 - 1, 2948)).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)

                    If MyX1 >= PointStep Then xPixel = CInt((MyData(MyIndex(MyX1 - 1, 2950)).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    yPixel = CInt(g.ClipBounds.Height - (xLeft / 2) + OutlY2Avg - 1)
                    MyX2 = CInt((MyData(MyX1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2)
                    MyY2 = CInt(g.ClipBounds.Height - (xLeft / 2) + OutlValue - 1)
                    ' Positive output is drawn in red; zero or negative output is drawn in blue.
                    If MyData(MyX1).OUTL > 0 Then
                        g.DrawLine(Pens.Red, xPixel, yPixel, MyX2, MyY2)
                    Else
                        g.DrawLine(Pens.Blue, xPixel, yPixel, MyX2, MyY2)
                    End If
                    If PointStep = 1 Then
                        xPixel = MyX2
                        yPixel = MyY2
                        MyX2 = 3
                        MyY2 = 3
                        If MyData(MyX1).OUTL > 0 Then
                            If yPixel > YLoadDraw Then g.FillRectangle(Brushes.Red, xPixel, yPixel, MyX2, MyY2)
                        Else
                            g.FillRectangle(Brushes.Blue, xPixel, yPixel, MyX2, MyY2)
                        End If
                    End If
                End If

                ' Draw last y value
                xPixel = CInt((MyData(MyData.Count - 1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2 - 4)
                yPixel = CInt(MyYZero - 1 - (4 + MyData(MyData.Count - 1).PV * MyYFactor))
                MyX2 = 12
                MyY2 = 12

                If yPixel <= YLoadDraw Then
                    g.DrawEllipse(Pens.Green, xPixel, yPixel, MyX2, MyY2)
                    g.FillRectangle(Brushes.Green, xPixel + 5, yPixel + 5, 3, 3)
                End If

                xPixel = CInt((MyData(MyData.Count - 1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2 - 5)
                yPixel = CInt(MyYZero - 2 - (4 + MyData(MyData.Count - 1).SV * MyYFactor))
                MyX2 = 12
                MyY2 = 12

                If yPixel <= YLoadDraw Then
                    g.DrawEllipse(Pens.Red, xPixel, yPixel, MyX2, MyY2)
                    g.FillRectangle(Brushes.Red, xPixel + 5, yPixel + 5, 3, 3)
                End If

                If DisplayParameter.DisplayOUTL Then
                    ' A matching ring marks the newest output sample in the strip. It is outlined
                    ' in blue, with a red centre for positive output and a blue centre otherwise.
                    OutlY1Avg = -((MyData(MyData.Count - 1).OUTL) / 1000) * (xLeft / 2) * 0.95
                    xPixel = CInt((MyData(MyData.Count - 1).TheTime - firstX) * MyXDiff + StringWidthPixels0 + 2 - 5)
                    yPixel = CInt(g.ClipBounds.Height - (xLeft / 2) + OutlY1Avg - 1 - 5)

                    MyX2 = 12
                    MyY2 = 12
                    If MyData(MyData.Count - 1).OUTL > 0 Then
                        g.DrawEllipse(Pens.Blue, xPixel, yPixel, MyX2, MyY2)
                        g.FillRectangle(Brushes.Red, xPixel + 5, yPixel + 5, 3, 3)
                    Else
                        g.DrawEllipse(Pens.Blue, xPixel, yPixel, MyX2, MyY2)
                        g.FillRectangle(Brushes.Blue, xPixel + 5, yPixel + 5, 3, 3)
                    End If
                End If
            Next MyX1

            If DisplayParameter.DisplayOUTL Then
                ' Current output from GetValue("OUTL"), read as tenths of a percent. For example,
                ' 455 shows "45.5% (Heating)" in red, -120 shows "-12.0% (Cooling)" in blue, and 0
                ' shows "0.0%" in black.
                OutlUnits = GetValue("OUTL")
                ValueString = Format$((OutlUnits / 10), "0.0") + "%"

                If OutlUnits < 0 Then
                    ValueString = ValueString + " (Cooling)"
                ElseIf OutlUnits > 0 Then
                    ValueString = ValueString + " (Heating)"
                End If

                xPixel = StringWidthPixels0 + 4
                ' Placed at the left of the strip, one font row below its top.
                yPixel = CInt(g.ClipBounds.Height - xLeft + MyFont.Height)
                If OutlUnits = 0 Then
                    g.DrawString(ValueString, MyFont, Brushes.Black, xPixel, yPixel)
                ElseIf OutlUnits < 0 Then   ' cooling
                    g.DrawString(ValueString, MyFont, Brushes.Blue, xPixel, yPixel)
                Else   ' heating
                    g.DrawString(ValueString, MyFont, Brushes.Red, xPixel, yPixel)
                End If
            End If
        End If
    End Sub
End Class
