Imports System.Drawing

''' <summary>
''' Issue 4: sweeps and the chart, connected to a stand-in whose light steps through -10, -20 and
''' -30 dBm (connecting reads -10, so a sweep starts at -20).
''' </summary>
Public Class SweepTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in declaration order, so the meter exists before Connected() builds
    ''' the form; xUnit builds a new instance, and so a new meter and form, for each test.
    ''' </summary>
    Private meter As New MeterLink(strPort, "-10,-20,-30")
    Private frm As Form1 = Connected()

    ''' <summary>
    ''' Tears down in reverse order of creation: the form first, then the meter it talks to.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForm(frm)
        meter.Dispose()
    End Sub

    ''' <summary>
    ''' Only the first curve is checked; the tests treat it as the sweep's trace and fetch it again
    ''' after each action.
    ''' </summary>
    Private Function Plotted() As ZedGraph.IPointList
        Return frm.Zedgraphcontrol1.GraphPane.CurveList(0).Points
    End Function

    ''' <summary>
    ''' The count is set by Enter, not by the text alone.
    ''' </summary>
    Private Sub SetPoints(ByVal intPoints As Integer)
        frm.txtPoint.Text = intPoints.ToString()
        PressEnter(frm.txtPoint)
    End Sub

    <Fact>
    Public Sub SoftwareSweepPlotsThePointsAndSavesThem()
        SetPoints(20)
        frm.btnSweep.PerformClick()
        Assert.Equal(20, Plotted().Count)
        ' The first point is -20 because connecting already used the -10 reading.
        Assert.Equal(-20.0, Plotted()(0).Y)
        Assert.Equal("Start Sweep", frm.btnSweep.Text)
        frm.btnSave2.PerformClick()
        Assert.False(frm.btnSave2.Enabled)
        ' Saving sets strFData to a new file under the startup data folder whose name begins with
        ' "Startup-".
        Assert.StartsWith(strPathDataStartup & "Startup-", strFData)
        Dim strLines() As String = File.ReadAllLines(strFData)
        ' The readings cycle from -20, so rows 1 to 3 hold -20, -30 and -10, and the fourth row
        ' repeats -20.
        Assert.Equal({"Points,Power(dBm)", "1,-20.000", "2,-30.000", "3,-10.000"}, strLines.Take(4))
        ' A header plus one row for each of the 20 points gives 21 lines.
        Assert.Equal(21, strLines.Length)
        ' An empty box sweeps the 1000 points that it sends to the meter
        frm.txtPoint.Text = ""
        frm.btnSweep.PerformClick()
        Assert.Equal(1000, Plotted().Count)
        Assert.Equal("Start Sweep", frm.btnSweep.Text)
    End Sub

    <Fact>
    Public Sub SoftwareSweepInModeFiveSavesAtOnceAndModeSixRunsUntilStopped()
        SetPoints(15)
        frm.chkSave2.Checked = True
        frm.CB5.Checked = True
        frm.btnSweep.PerformClick()
        Assert.Contains("METER:SCANMODE 5", meter.Commands())
        Assert.Equal(15, Plotted().Count)
        ' With chkSave2 checked the sweep saves without a click: a header plus 15 rows.
        Assert.Equal(16, File.ReadAllLines(strFData).Length)
        frm.CB5.Checked = False
        frm.CB6.Checked = True
        ' The later click stops the endless mode 6 sweep, so the click below only returns once
        ' that stop has happened.
        After(1500, Sub() frm.btnSweep.PerformClick())
        frm.btnSweep.PerformClick()
        Assert.Contains("METER:SCANMODE 6", meter.Commands())
        ' The point count depends on timing, so only a range is checked.
        Assert.InRange(Plotted().Count, 5, 100)
        Assert.Equal("Start Sweep", frm.btnSweep.Text)
        ' The stop click starts no new scan: only the sweep's own end follows SCAN STOP
        bwait(300)
        Dim lstSent As List(Of String) = meter.Commands()
        Assert.Equal({"METER:SCANMODE 0", "METER:SCANMODE 0"}, lstSent.Skip(lstSent.LastIndexOf("METER:SCAN STOP") + 1))
    End Sub

    <Fact>
    Public Sub ModeAveragingTimesAreSetByEnter()
        frm.txtMode2AVG.Text = "20ms"
        ' Text that has been typed but not yet entered shows in red.
        Assert.Equal(Color.Red, frm.txtMode2AVG.ForeColor)
        PressEnter(frm.txtMode2AVG)
        frm.txtMode1AVG.Text = "5ms"
        PressEnter(frm.txtMode1AVG)
        Assert.Equal("20ms", frm.txtMode2AVG.Text)
        Assert.Equal("5ms", frm.txtMode1AVG.Text)
        Assert.Equal(Color.Blue, frm.txtMode1AVG.ForeColor)
        ' The mode commands can arrive after PressEnter returns, so this waits up to 1000 ms for
        ' them.
        Assert.True(WaitFor(Function() meter.Commands().FindAll(Function(c) c.StartsWith("METER:SCANMODE")).Count >= 8, 1000))
        Dim lstSent As List(Of String) = meter.Commands()
        Dim intAt As Integer = lstSent.IndexOf("meter:AVE 20ms")
        ' Each Enter switches to its mode, sets and queries the averaging time, then returns to
        ' mode 0; the slice starts one command before "meter:AVE 20ms" to take in SCANMODE 2.
        Assert.Equal({"METER:SCANMODE 2", "meter:AVE 20ms", "meter:AVE ?", "METER:SCANMODE 0", "METER:SCANMODE 1", "meter:AVE 5ms", "meter:AVE ?", "METER:SCANMODE 0"}, lstSent.Skip(intAt - 1).Take(8))
    End Sub

    <Fact>
    Public Sub TriggerSweepPlotsThePulsesRecordsUntilStopAndSaves()
        SetPoints(25)
        ' With RBSart checked, the trigger sweep sends SCANMODE 5.
        frm.RBSart.Checked = True
        After(1500, Sub() frm.btnSweepOut.PerformClick())
        frm.btnSweepOut.PerformClick()
        Assert.Contains("METER:SCANMODE 5", meter.Commands())
        Assert.Equal("Start Sweep", frm.btnSweepOut.Text)
        ' Although the sweep runs until it is stopped, only the 25 points asked for are plotted.
        Assert.Equal(25, Plotted().Count)
        frm.btnSave1.PerformClick()
        Assert.StartsWith(strPathDataTrigger & "Trigger-", strFData)
        ' A header plus 25 rows.
        Assert.Equal(26, File.ReadAllLines(strFData).Length)
    End Sub

    <Fact>
    Public Sub OpenFilePlotsASavedSweep()
        SetPoints(5)
        frm.btnSweep.PerformClick()
        frm.btnSave2.PerformClick()
        ' Keeps the first file's path so it can be opened after the later sweep.
        Dim strSaved As String = strFData
        SetPoints(3)
        frm.btnSweep.PerformClick()
        Assert.Equal(3, Plotted().Count)
        ' While the button is clicked, the dialog is answered OK with the saved path.
        Using box As New BoxAnswer(DialogResult.OK, frm.OpenFileDialog, strSaved)
            frm.btnOpenFile.PerformClick()
        End Using
        Assert.Equal(5, Plotted().Count)
        ' The five points come from the first sweep's file, not from the three-point sweep shown
        ' before.
        Assert.Equal({-20.0, -30.0, -10.0, -20.0, -30.0}, Enumerable.Range(0, 5).Select(Function(i) Plotted()(i).Y))
        Assert.Equal(strSaved, frm.Zedgraphcontrol1.GraphPane.Title.Text)
    End Sub

    <Fact>
    Public Sub ScopeMaxEnlargesTheChartAndPutsItBack()
        Dim rctChart As Rectangle = frm.Zedgraphcontrol1.Bounds
        frm.btnScopeMax.PerformClick()
        Assert.False(frm.grbFrom2.Visible)
        ' The enlarged chart takes the hidden group's top-left corner and keeps its own
        ' bottom-right.
        Assert.Equal(Rectangle.FromLTRB(frm.grbFrom2.Left, frm.grbFrom2.Top, rctChart.Right, rctChart.Bottom), frm.Zedgraphcontrol1.Bounds)
        Assert.True(frm.btnScopeMax.Visible And frm.btnScopeMax.Enabled)
        frm.btnScopeMax.PerformClick()
        Assert.True(frm.grbFrom2.Visible)
        Assert.Equal(rctChart, frm.Zedgraphcontrol1.Bounds)
    End Sub

End Class

''' <summary>
''' Range sweeps with light at -25 dBm: ranges 0, 2 and 3 hold their readings at their window's
''' edge, so the merge takes range 1's -25.
''' </summary>
Public Class RangeSweepTests
    Implements IDisposable

    Private meter As New MeterLink(strPort, "-25")
    Private frm As Form1 = Connected()

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForm(frm)
        meter.Dispose()
    End Sub

    <Fact>
    Public Sub RangeSweepsMarkTheirRangesAndMergeTakesEachPointFromItsRange()
        frm.txtPoint.Text = "10"
        PressEnter(frm.txtPoint)
        frm.chkGearSweep.Checked = True
        ' Checking chkGearSweep enables the range buttons.
        Assert.True(frm.btnScope1.Enabled)
        frm.btnModeChange.PerformClick()
        Assert.Equal("Start", frm.btnModeChange.Text)
        For Each btn As Button In {frm.btnScope1, frm.btnScope2, frm.btnScope3}
            btn.PerformClick()
            Assert.Equal(Color.Red, btn.ForeColor)
        Next
        ' So far the plot shows a held edge reading, not the light's -25.
        Assert.Equal(-35.0, frm.Zedgraphcontrol1.GraphPane.CurveList(0).Points(0).Y)
        ' Merge stays disabled while range 4 is still unswept.
        Assert.False(frm.btnMerge.Enabled)
        frm.btnScope4.PerformClick()
        Assert.True({frm.LabGear1, frm.LabGear2, frm.LabGear3, frm.LabGear4}.All(Function(l) l.ForeColor = Color.Red))
        frm.btnMerge.PerformClick()
        Dim lstY As IEnumerable(Of Double) = Enumerable.Range(0, 10).Select(Function(i) frm.Zedgraphcontrol1.GraphPane.CurveList(0).Points(i).Y)
        ' Every merged point comes from range 1, which reads -25.
        Assert.Equal(Enumerable.Repeat(-25.0, 10), lstY)
        ' Merging resets the range labels to black.
        Assert.Equal(Color.Black, frm.LabGear1.ForeColor)
    End Sub

End Class
