' Handles a meter's power ranges and their graph: it sets a fixed range, switches auto-ranging,
' flips the mode caption, merges four per-range readings into one plotted trace, and paces
' redraws. The mode caption written by btnModeChange_Click decides which sweep handler the range
' button starts.
Imports ZedGraph

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends "METER:POW1:RANGE 3", marks btnScope4 red as the chosen range, then reruns a sweep.
    ''' </summary>
    Private Sub btnSetGear3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScope4.Click

        SendAndReadAndWrite("METER:POW1:RANGE #".Replace("#", "3"), 0, 5)

        btnScope1.ForeColor = Color.Black
        btnScope2.ForeColor = Color.Black
        btnScope3.ForeColor = Color.Black
        btnScope4.ForeColor = Color.Red
        ' A "Trig"/"触发" caption starts btnSweepOut_Click; any other caption starts btnSweep_Click.
        If btnModeChange.Text = "触发" Or btnModeChange.Text = "Trig" Then
            btnSweepOut_Click(sender, e)
        Else
            btnSweep_Click(sender, e)
        End If
    End Sub


    Private Sub btnMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMerge.Click

        Dim i As Integer

        myLine(0).Clear()

        ' X spans up to the dblXPoints count in eight steps; Y is fixed at -110 to 5, so its step
        ' is 115 / 10 = 11.5.
        myPane.XAxis.Scale.Max = dblXPoints.Length
        myPane.XAxis.Scale.MajorStep = (myPane.XAxis.Scale.Max - myPane.XAxis.Scale.Min) / 8

        myPane.YAxis.Scale.Max = 5
        myPane.YAxis.Scale.Min = -110
        myPane.YAxis.Scale.MajorStep = (myPane.YAxis.Scale.Max - myPane.YAxis.Scale.Min) / 10

        ' Gear1 wins if in (-17, 3], else Gear2 if in (-37, -15), else Gear3 if in (-57, -35),
        ' else Gear4. For example, Gear1 = -20 fails, Gear2 = -22 is plotted. Gear2 to Gear4 must
        ' be at least as long as Gear1.
        For i = 0 To dblYPointGear1.Length - 1

            If dblYPointGear1(i) <= 3 And dblYPointGear1(i) > -17 Then
                myLine(0).AddPoint(i + 1, dblYPointGear1(i))
            ElseIf dblYPointGear2(i) < -15 And dblYPointGear2(i) > -37 Then
                myLine(0).AddPoint(i + 1, dblYPointGear2(i))
            ElseIf dblYPointGear3(i) < -35 And dblYPointGear3(i) > -57 Then
                myLine(0).AddPoint(i + 1, dblYPointGear3(i))
            Else
                myLine(0).AddPoint(i + 1, dblYPointGear4(i))
            End If

        Next i

        Zedgraphcontrol1.AxisChange()
        'Refresh the window
        Zedgraphcontrol1.Invalidate()


        ' After merging, the button is disabled and all range labels go black.
        btnMerge.Enabled = False
        LabGear1.ForeColor = Color.Black
        LabGear2.ForeColor = Color.Black
        LabGear3.ForeColor = Color.Black
        LabGear4.ForeColor = Color.Black

    End Sub

    Private Sub chkGearSweep_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGearSweep.CheckedChanged
        ' Checked sends AUTO 0 and enables manual range buttons; unchecked sends AUTO 1 and
        ' disables them.
        If chkGearSweep.Checked Then
            SendAndReadAndWrite("METER:POW1:RANGE:AUTO #".Replace("#", "0"), 0, 5)

            btnScope1.Enabled = True
            btnScope2.Enabled = True
            btnScope3.Enabled = True
            btnScope4.Enabled = True
            btnModeChange.Enabled = True

        Else
            SendAndReadAndWrite("METER:POW1:RANGE:AUTO #".Replace("#", "1"), 0, 5)

            btnScope1.Enabled = False
            btnScope2.Enabled = False
            btnScope3.Enabled = False
            btnScope4.Enabled = False
            btnModeChange.Enabled = False
        End If
    End Sub

    Private Sub btnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModeChange.Click
        ' Flips between the trigger caption and the other one, in English when intLanguage is 0,
        ' else Chinese.
        If btnModeChange.Text = "Trig" Or btnModeChange.Text = "触发" Then
            If intLanguage = 0 Then
                btnModeChange.Text = "Start"
            Else
                btnModeChange.Text = "软件"
            End If
        Else
            If intLanguage = 0 Then
                btnModeChange.Text = "Trig"
            Else
                btnModeChange.Text = "触发"
            End If
        End If
    End Sub

    Private Sub Zedfresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zedfresh.Tick


        ' Ticks are 100 ns, so this redraws without retuning once over 0.1 ms has passed.
        If (Now - zedfreshdate).Ticks > 1000 Then
            Zedgraphcontrol1.AxisChange()
            'Refresh the window
            Zedgraphcontrol1.Invalidate()
            zedfreshdate = Now
            Return
        End If

        PointZedN = myLine(0).Points.Count

        ' Interval grows 1 ms per 200 points: 40,000 points gives 300 ms, capped at 1000.
        Dim freshTime As Integer = CInt(100 + PointZedN / 200)
        If freshTime > 1000 Then
            freshTime = 1000
        End If
        Zedfresh.Interval = freshTime
        Zedgraphcontrol1.AxisChange()
        'Refresh the window
        Zedgraphcontrol1.Invalidate()
        zedfreshdate = Now

    End Sub

End Class
