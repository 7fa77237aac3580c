''' <summary>
''' Issue 2: start, connect, language.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' One constant light value. Each test builds its own form, because some need a remembered port
    ''' and some need none.
    ''' </summary>
    Private meter As New MeterLink(strPort, "-12.345")

    Public Sub Dispose() Implements IDisposable.Dispose
        meter.Dispose()
    End Sub

    <Fact>
    Public Sub StartShowsTitleChartPortsAndEnglish()
        ' NewForm stores "None" as the remembered port, so the form starts unconnected.
        Dim frm As Form1 = NewForm()
        Try
            Assert.Contains("Optical Power Meter v", frm.Text)
            Assert.Equal("Tilt", frm.Zedgraphcontrol1.GraphPane.Title.Text)
            Assert.Contains(strPort, frm.cboComPort.Items.Cast(Of String))
            Assert.Equal("Connect", frm.btnConnect.Text)
            Assert.Equal("中文", frm.btnLanguage.Text)
            Assert.Equal("Start Sweep", frm.btnSweep.Text)
            Assert.False(rsPort.IsOpenPort())
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RememberedPortIsConnectedAtStart()
        ' With the link stored in the registry, the form opens the port on its own at start.
        Dim frm As Form1 = NewForm(strPort)
        Try
            Assert.Equal("Disconnect", frm.btnConnect.Text)
            Assert.True(rsPort.IsOpenPort())
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ConnectShowsTheMetersValuesAndDisconnectCloses()
        Dim frm As Form1 = Connected()
        Try
            Assert.StartsWith("Stand-in Optical Power Meter", frm.ToolStripStatusLabel1.Text)
            Assert.Equal("1550.000", frm.txtLaserWL.Text)
            Assert.Equal("100ms", frm.txtAvg.Text)
            Assert.Equal("1ms", frm.txtMode1AVG.Text)
            Assert.Equal("10ms", frm.txtMode2AVG.Text)
            Assert.Equal("dBm", frm.cboUnit.Text)
            Assert.Equal("0", frm.CboPulse.Text)
            Assert.Equal("100", frm.txtPoint.Text)
            Assert.Equal("-12.345dBm", frm.TempPM.Text)
            ' A successful connect stores the port in the same registry key that NewForm writes.
            Assert.Equal(strPort, Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\GalviRix\U_0604").GetValue("ComPort"))
            Assert.Equal("Disconnect", frm.btnConnect.Text)
            frm.btnConnect.PerformClick()
            Assert.False(rsPort.IsOpenPort())
            Assert.Equal("Connect", frm.btnConnect.Text)
            ' An empty baud rate falls back to 115200
            Using box As New BoxAnswer()
                frm.cboBaudRate.Text = ""
                frm.btnConnect.PerformClick()
                ' The empty baud rate raises no message box.
                Assert.Empty(box.Boxes)
            End Using
            Assert.Equal("115200", frm.cboBaudRate.Text)
            Assert.Equal("Disconnect", frm.btnConnect.Text)
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ConnectWithoutAPortOrAnAnswerFails()
        Dim frm As Form1 = NewForm()
        Try
            ' The silent link opens as a port but answers nothing. The first click has no port
            ' name at all, so each failure gives its own box.
            Using silent As New MeterLink("/dev/ttyUSB91", "0", True), box As New BoxAnswer()
                frm.cboComPort.Text = ""
                frm.btnConnect.PerformClick()
                frm.cboComPort.Text = silent.strLink
                frm.btnConnect.PerformClick()
                Assert.Equal({"Prompt|Please choose the port!", "Prompt|Can't open /dev/ttyUSB91!"}, box.Boxes)
            End Using
            Assert.Equal("Connect", frm.btnConnect.Text)
            ' After either failure the form stays unconnected and the port closed.
            Assert.False(rsPort.IsOpenPort())
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub LanguageSwitchesCaptionsAndKeepsTheirState()
        Dim frm As Form1 = Connected()
        Try
            frm.btnLanguage.PerformClick()
            ' The language switch changes intLanguage and the captions, but keeps the state of
            ' each control. The connect button still shows the connected caption, and MinMaxModeOn
            ' is not translated.
            Assert.Equal(1, intLanguage)
            Assert.Equal("English", frm.btnLanguage.Text)
            Assert.Equal("断开", frm.btnConnect.Text)
            Assert.Equal("开始扫描", frm.btnSweepOut.Text)
            Assert.Equal("触发", frm.btnModeChange.Text)
            Assert.Equal("清零", frm.btnZero1.Text)
            Assert.Equal("范围1", frm.btnScope1.Text)
            Assert.Equal("MinMaxModeOn", frm.MINMAXMODEON.Text)
            frm.btnLanguage.PerformClick()
            Assert.Equal(0, intLanguage)
            Assert.Equal("Disconnect", frm.btnConnect.Text)
            Assert.Equal("Scope4", frm.btnScope4.Text)
            frm.btnLanguage.PerformClick()
            frm.btnConnect.PerformClick()
            ' Disconnecting while in Chinese shows the Chinese caption for the unconnected state.
            Assert.Equal("连接", frm.btnConnect.Text)
        Finally
            CloseForm(frm)
        End Try
    End Sub

End Class
