Imports System.Drawing

''' <summary>
''' Issue 3: the measurement jobs, connected to a stand-in whose light steps through -10, -20 and
''' -30 dBm. Connecting reads -10 once, so the next reading is -20.
''' </summary>
Public Class MeasureTests
    Implements IDisposable

    Private meter As New MeterLink(strPort, "-10,-20,-30")
    Private frm As Form1 = Connected()

    ''' <summary>
    ''' The form and its port close before the link goes away, so the program never holds a port
    ''' whose link socat has already removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForm(frm)
        meter.Dispose()
    End Sub

    Private Function Sent(ByVal strCommand As String) As Boolean
        Return WaitFor(Function() meter.Commands().Contains(strCommand), 1000)
    End Function

    <Fact>
    Public Sub ReadPowerOnce()
        frm.btnReadPower.PerformClick()
        Assert.Equal("-20.000dBm", frm.TempPM.Text)
    End Sub

    <Fact>
    Public Sub RepeatedReadingFollowsTheLightAndLogsUntilUnchecked()
        frm.chkRepeate.Checked = True
        frm.chkSaveLog.Checked = True
        frm.btnReadPower.PerformClick()
        ' The button stays disabled while the repeat timer runs.
        Assert.False(frm.btnReadPower.Enabled)
        ' Seeing -30 and then -10 shows the readings wrap around the list: index 2 gives -30, and
        ' index 3 mod 3 gives -10.
        Assert.True(WaitFor(Function() frm.TempPM.Text = "-30.000dBm", 2000))
        Assert.True(WaitFor(Function() frm.TempPM.Text = "-10.000dBm", 2000))
        frm.chkRepeate.Checked = False
        Assert.True(WaitFor(Function() Not frm.timerGetPower.Enabled, 2000))
        Assert.True(frm.btnReadPower.Enabled)
        Assert.StartsWith(strPathDatas & "Power-", strFData)
        Dim strLines() As String = File.ReadAllLines(strFData)
        ' The header line makes the file's line count equal the number of "meter:POW ?" queries,
        ' including the one sent on connect.
        Assert.Equal("Time,Power(dBm)", strLines(0))
        ' Connecting read the power once before the log began
        Assert.True(WaitFor(Function() meter.Commands().FindAll(Function(c) c = "meter:POW ?").Count = strLines.Length, 1000))
        Assert.All(strLines.Skip(1), Sub(l) Assert.Matches(",-[123]0\.000dBm$", l))
    End Sub

    <Fact>
    Public Sub ZeroSendsOnlyOnOKAndGivesTheControlsBackAfterTenSeconds()
        ' Cancel on the prompt must send nothing and leave the controls enabled.
        Using box As New BoxAnswer(DialogResult.Cancel)
            frm.btnZero1.PerformClick()
            Assert.Equal({"Prompt|Ensure no light input to Optical Head 1!"}, box.Boxes)
        End Using
        Assert.False(Sent("METER:POW1:ZERO"))
        Assert.True(frm.btnReadPower.Enabled)
        Using box As New BoxAnswer(DialogResult.OK)
            frm.btnZero1.PerformClick()
        End Using
        ' After OK, the ZERO command goes out, the button shows ● and reading stays locked. The 11
        ' s wait covers the ten-second hold with some margin.
        Assert.True(Sent("METER:POW1:ZERO"))
        bwait(500)
        Assert.Contains("●", frm.btnZero1.Text)
        Assert.False(frm.btnReadPower.Enabled)
        Assert.True(WaitFor(Function() frm.btnZero1.Text = "Zero" And frm.btnReadPower.Enabled, 11000))
    End Sub

    <Fact>
    Public Sub WavelengthIsSetByEnterOrSetWaveWithinItsRange()
        frm.txtLaserWL.Text = "1310"
        ' Red marks a typed value not yet sent; Enter or SetWave sends it, shows it to three
        ' decimals and turns it blue.
        Assert.Equal(Color.Red, frm.txtLaserWL.ForeColor)
        PressEnter(frm.txtLaserWL)
        Assert.Equal("1310.000", frm.txtLaserWL.Text)
        Assert.Equal(Color.Blue, frm.txtLaserWL.ForeColor)
        frm.txtLaserWL.Text = "980"
        frm.btnSetWL.PerformClick()
        Assert.Equal("980.000", frm.txtLaserWL.Text)
        Using box As New BoxAnswer()
            ' 1800 is outside 800~1700 and "abc" is not a number. Both are refused with a box, and
            ' the box keeps the last accepted value.
            frm.txtLaserWL.Text = "1800"
            frm.btnSetWL.PerformClick()
            Assert.Equal("980.000", frm.txtLaserWL.Text)
            frm.txtLaserWL.Text = "abc"
            PressEnter(frm.txtLaserWL)
            Assert.Equal("980.000", frm.txtLaserWL.Text)
            Assert.Equal({"Prompt|Wave is out of range, please re-enter! It must be 800~1700!", "Prompt|Wave is non-numerical, please re-enter!"}, box.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AveragingIsSetByEnterOrSetAVG()
        frm.txtAvg.Text = "200ms"
        PressEnter(frm.txtAvg)
        Assert.Equal("200ms", frm.txtAvg.Text)
        frm.txtAvg.Text = "50ms"
        frm.btnSetAVG.PerformClick()
        Assert.Equal("50ms", frm.txtAvg.Text)
        Assert.Equal(Color.Blue, frm.txtAvg.ForeColor)
        Assert.True(Sent("meter:AVE 50ms"))
    End Sub

    <Fact>
    Public Sub UnitChangesTheReadingsAndPulseLevelIsSent()
        Using box As New BoxAnswer()
            frm.cboUnit.Text = "W"
            frm.btnSetUnit.PerformClick()
            frm.CboPulse.Text = "1"
            frm.btnSetPulse.PerformClick()
            ' Both confirmations come in boxes with an empty caption.
            Assert.Equal({"|Modify success！", "|Modify success！"}, box.Boxes)
        End Using
        Assert.True(Sent("SYS:PULSELEVEL 1"))
        frm.btnReadPower.PerformClick()
        ' -20 dBm is 10^-2 = 0.01 mW. This is below 1, so Reading multiplies it by 1000 and gets
        ' 10 on the "u" step.
        Assert.Equal("10.000uW", frm.TempPM.Text)
    End Sub

    <Fact>
    Public Sub ReferenceComesFromTheDisplayOrTheRefBoxWithinItsRange()
        frm.btnDisptoRef.PerformClick()
        Assert.StartsWith("-20.000", frm.txtRef.Text)
        frm.txtRef.Text = "-25"
        Assert.Equal(Color.Red, frm.txtRef.ForeColor)
        PressEnter(frm.txtRef)
        Assert.StartsWith("-25.000", frm.txtRef.Text)
        Assert.Equal(Color.Blue, frm.txtRef.ForeColor)
        Using box As New BoxAnswer()
            frm.txtRef.Text = "20"
            ' Raise calls OnClick directly, so the handler runs even where PerformClick would not,
            ' as on a hidden button.
            Raise(frm.btnRef, "OnClick", EventArgs.Empty)
            Assert.Equal({"warning|Set REF to 10~-80"}, box.Boxes)
            frm.cboUnit.Text = "dB"
            frm.btnSetUnit.PerformClick()
        End Using
        ' The refused 20 leaves the last accepted reference in place.
        Assert.StartsWith("-25.000", frm.txtRef.Text)
        frm.btnReadPower.PerformClick()
        ' The next light value is -30, and against the -25 reference that is -30 - (-25) = -5.000
        ' dB.
        Assert.Equal("-5.000dB", frm.TempPM.Text)
    End Sub

    <Fact>
    Public Sub MinMaxModeFollowsThePowerUntilSwitchedOff()
        Dim strSeen As String = ""
        ' The mode's click loops until it is switched off, so the check and the switch-off run
        ' from a timer on this same thread.
        After(1500, Sub()
                        strSeen = frm.PMMin.Text & " " & frm.PMMax.Text & " " & frm.TempPM.Text
                        frm.RESETMINMAX.PerformClick()
                        frm.MINMAXMODEON.PerformClick()
                    End Sub)
        ' The mode polls inside this click until the timer above switches it off
        frm.MINMAXMODEON.PerformClick()
        ' After 1.5 s all three values have been seen. The display shows the spread, max minus
        ' min: -10 - (-30) = 20 dB.
        Assert.Equal("-30.000dBm -10.000dBm 20.000dB", strSeen)
        Assert.Equal("MinMaxModeOn", frm.MINMAXMODEON.Text)
        Assert.True(frm.btnReadPower.Enabled)
        ' The reset seeded both from the last reading
        Assert.Equal(frm.PMMin.Text, frm.PMMax.Text)
        Assert.Equal("0", frm.TempPM.Text)
    End Sub

    <Fact>
    Public Sub MinMaxModeInWattsShowsTheSpreadInWatts()
        Using box As New BoxAnswer()
            frm.cboUnit.Text = "W"
            frm.btnSetUnit.PerformClick()
        End Using
        Dim strSeen As String = ""
        After(1500, Sub()
                        strSeen = frm.PMMin.Text & " " & frm.PMMax.Text & " " & frm.TempPM.Text
                        frm.MINMAXMODEON.PerformClick()
                    End Sub)
        frm.MINMAXMODEON.PerformClick()
        ' -30 dBm is 0.001 mW, shown as 1 uW, and -10 dBm is 0.1 mW, shown as 100 uW. The spread
        ' between them is 99 uW.
        Assert.Equal("1.000uW 100.000uW 99.000uW", strSeen)
    End Sub

End Class
