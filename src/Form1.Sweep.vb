' Runs a point sweep on a meter reached through rsPort, plots the streamed readings on a ZedGraph
' chart and writes them to CSV files. Each command in this file goes through SendAndReadAndWrite:
' read type 0 returns a text reply, while other types make rsPort fill a byte buffer that
' btnSweep_Click decodes in five-byte records. One button both starts and stops a sweep. The first
' click disables the form through ShieldControl and loops with DoEvents, and a second click
' changes the button text, which ends that loop. The points are kept in the shared arrays
' dblXPoints and dblYPoints, which SaveDatas, the save buttons and the per-range gear slots all
' read.
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "DOTNET清空ZedGraph的曲线"

    ''' <summary>
    ''' Resets the chart for a new run: clears the curve list, the first four lines and the
    ''' PointZedN counter, fixes both axis ranges, then rebuilds eight curves on myPane over the
    ''' v1List to v8list point lists. The X major step is an eighth of the span, so XMin 0 and XMax
    ''' 1000 give a grid line every 125.
    ''' </summary>
    Private Sub ClearAndCreateScopeZed(ByVal sco As ZedGraph.ZedGraphControl, ByVal title As String, ByVal XText As String, ByVal XMin As Double, ByVal XMax As Double, ByVal YText As String, ByVal YMin As Double, ByVal YMax As Double, ByVal ChannelsSum As Integer, Optional ByVal blnS As Boolean = True)  '设置图表的函数

        sco.GraphPane.YAxis.MajorGrid.IsZeroLine = False

        sco.GraphPane.CurveList.Clear()
        myLine(0).Clear()
        myLine(1).Clear()
        myLine(2).Clear()
        myLine(3).Clear()

        PointZedN = 0
        If blnS = True Then

            myLine(0).Clear()
            myLine(1).Clear()
            myPane.CurveList.Clear()

        End If

        With sco.GraphPane

            .Title.Text = title
            With .XAxis


                .Title.Text = XText

                .Scale.MaxAuto = False
                .Scale.Max = XMax

                .Scale.MinAuto = False
                .Scale.Min = XMin

                '计算出X轴增量
                .Scale.MajorStep = (XMax - XMin) / 8

            End With
            With .YAxis


                .Title.Text = YText

                .Scale.MaxAuto = False
                .Scale.Max = YMax

                .Scale.MinAuto = False
                .Scale.Min = YMin
            End With

            ' Each curve is bound to its list, so points added to the list or the line later show
            ' up on the next redraw.
            myLine(0) = myPane.AddCurve("", v1List, Color.Red, ZedGraph.SymbolType.Triangle) '画曲线

            myLine(1) = myPane.AddCurve("", v2List, Color.Green, ZedGraph.SymbolType.Square)
            myLine(2) = myPane.AddCurve("", v3list, Color.Blue, ZedGraph.SymbolType.Triangle)
            myLine(3) = myPane.AddCurve("", v4List, Color.Orange, ZedGraph.SymbolType.Triangle)
            myLine(4) = myPane.AddCurve("", v5List, Color.GreenYellow, ZedGraph.SymbolType.Circle)
            myLine(5) = myPane.AddCurve("", v6List, Color.Honeydew, ZedGraph.SymbolType.Circle)
            myLine(6) = myPane.AddCurve("", v7list, Color.HotPink, ZedGraph.SymbolType.Square)
            myLine(7) = myPane.AddCurve("", v8list, Color.Purple, ZedGraph.SymbolType.Square)

            ' Only the first ChannelsSum curves get touched. Index 2 is recoloured yellow and
            ' keeps its empty label, index 3 is left as created, and every other index gets a
            ' 1-based label, so i = 0 gives "PM1".
            For i As Integer = 0 To ChannelsSum - 1

                If i = 2 Then
                    myLine(i).Color = Color.Yellow
                Else
                    If i = 3 Then

                    Else
                        myLine(i).Label.Text = "PM" & i + 1
                    End If

                End If
            Next
        End With

        ' AxisChange recomputes the scales and Invalidate forces a repaint, so the new ranges show
        ' at once.
        sco.AxisChange()
        sco.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' 常规发送数据直接读取
    ''' </summary>
    Private Function SendAndReadAndWrite(ByVal strSend As String, Optional ByVal intReadType As Integer = 0, Optional ByVal dblTime As Double = 5)
        ' Returns the meter's reply only for read type 0. For any other type it sizes rsPort's
        ' buffer to intPoints and resets intLastPlot to -1, so the sweep loop starts decoding at
        ' record 0. On failure it returns "". The message box appears only while blnPlayTheBox is
        ' True, and that flag is then cleared, so later errors stay silent.
        Try
            Dim strT As String
            My.Application.DoEvents()
            strT = ""
            strResult = ""
            If intPnlCommand = 1 Then
                strT = Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " 【Send】 " & strSend & vbNewLine
            End If
            ' The same read type and timeout are passed through to rsPort.SendAndRead, and its
            ' result is kept only for the text case.
            If intReadType = 0 Then
                strResult = rsPort.SendAndRead(strSend, intReadType, dblTime)
            Else
                rsPort.SetSize(intPoints)
                rsPort.SendAndRead(strSend, intReadType, dblTime)
                rsPort.intLastPlot = -1
            End If
            If intPnlCommand = 1 Then
                If intReadType = 0 Then
                    strT = Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " 【Read】 " & strResult & vbNewLine

                End If
            End If
            Return strResult
        Catch ex As Exception
            If blnPlayTheBox = True Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
                End If

            End If
            Return ""
        End Try
    End Function


    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        btnSweepOut.Text = "开始扫描"
        btnSweep.Text = "开始扫描"


    End Sub

    Private Sub txtAvg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAvg.TextChanged, txtMode1AVG.TextChanged, txtMode2AVG.TextChanged
        ' Red marks a value that was typed but not yet sent. The Return handlers turn it blue once
        ' the meter's read-back is shown.
        sender.ForeColor = Color.Red

    End Sub

    Private Sub txtPoint_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPoint.TextChanged
        sender.ForeColor = Color.Red

    End Sub

    Private Sub txtAvg_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAvg.KeyDown
        Try
            If (e.KeyCode = Keys.Return) Then
                ' The form stays disabled while the set and read-back go out, so no other command
                ' can be sent in between.
                ShieldControl()
                strAvg = txtAvg.Text

                ' With "16" in the box the command becomes "meter:AVE 16". The meter is then
                ' queried so the box shows the value it actually accepted, with line breaks and
                ' ">" characters stripped.
                SendAndReadAndWrite("meter:AVE #".Replace("#", strAvg))
                strAvg = SendAndReadAndWrite("meter:AVE ?").Replace(vbNewLine, "").Replace(">", "")
                txtAvg.Text = strAvg
                txtAvg.ForeColor = Color.Blue
                ActivationControl()
            End If
        Catch ex As Exception
            If blnPlayTheBox = True Then
                blnPlayTheBox = False
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
                End If

            End If
        End Try
    End Sub

    Private Sub txtPoint_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPoint.KeyDown
        Try
            If (e.KeyCode = Keys.Return) Then
                ShieldControl()
                strPoint = txtPoint.Text
                ' Sets the scan point count, then replaces the box text with the count read back
                ' from the meter.
                SendAndReadAndWrite("METER:SCAN POINT #".Replace("#", strPoint))
                strPoint = SendAndReadAndWrite("METER:SCAN POINT ?").Replace(vbNewLine, "").Replace(">", "")
                txtPoint.Text = strPoint
                txtPoint.ForeColor = Color.Blue
                ActivationControl()
            End If
        Catch ex As Exception
            If blnPlayTheBox = True Then
                blnPlayTheBox = False
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
                End If

            End If
        End Try
    End Sub

#Region "窗体上禁用所有控件"
    Sub ShieldControl()
        Try


            ' Switches off Zedfresh and resets the averaging counter before disabling the input
            ' controls.
            Zedfresh.Enabled = False
            PointZedN = 0
            txtAvg.Enabled = False

            btnSweepOut.Enabled = False
            btnSweep.Enabled = False
            txtPoint.Enabled = False


            chkSave2.Enabled = False
            pnlData.Enabled = False
            btnSave1.Enabled = False

            btnLanguage.Enabled = False
            txtLaserWL.Enabled = False
            lblComWL.Enabled = False
            btnSetWL.Enabled = False
            lblComAVG.Enabled = False
            Label2.Enabled = False
            btnSetAVG.Enabled = False
            btnScopeMax.Enabled = False

            btnReadPower.Enabled = False
            chkRepeate.Enabled = False
            btnZero1.Enabled = False
            GrbGear.Enabled = False
            btnSave2.Enabled = False


            txtMode1AVG.Enabled = False
            txtMode2AVG.Enabled = False
            btnOpenFile.Enabled = False
            grbMode.Enabled = False

            btnRef.Enabled = False
            btnDisptoRef.Enabled = False
            txtRef.Enabled = False
            MINMAXMODEON.Enabled = False
            RESETMINMAX.Enabled = False
            cboUnit.Enabled = False
            btnSetUnit.Enabled = False
        Catch ex As Exception
            If blnPlayTheBox = True Then
                blnPlayTheBox = False
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
                End If

            End If
        End Try
    End Sub
#End Region

#Region "窗体上启动所有控件"
    Sub ActivationControl()
        Try


            ' Also enables btnConnect and grbFrom2, which ShieldControl does not disable.
            Zedfresh.Enabled = False
            PointZedN = 0
            txtAvg.Enabled = True

            btnSweepOut.Enabled = True
            btnSweep.Enabled = True
            txtPoint.Enabled = True
            btnConnect.Enabled = True
            pnlData.Enabled = True

            grbMode.Enabled = True
            btnSetAVG.Enabled = True
            btnScopeMax.Enabled = True

            btnReadPower.Enabled = True
            chkRepeate.Enabled = True
            btnZero1.Enabled = True
            lblComAVG.Enabled = True
            Label2.Enabled = True
            txtLaserWL.Enabled = True
            lblComWL.Enabled = True
            btnSetWL.Enabled = True
            btnLanguage.Enabled = True
            GrbGear.Enabled = True
            chkSave2.Enabled = True
            btnSave1.Enabled = True
            btnSave2.Enabled = True
            txtMode1AVG.Enabled = True
            txtMode2AVG.Enabled = True
            btnOpenFile.Enabled = True
            grbFrom2.Enabled = True

            btnRef.Enabled = True
            btnDisptoRef.Enabled = True
            txtRef.Enabled = True
            MINMAXMODEON.Enabled = True
            RESETMINMAX.Enabled = True
            cboUnit.Enabled = True
            btnSetUnit.Enabled = True
        Catch ex As Exception
            If blnPlayTheBox = True Then
                blnPlayTheBox = False
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
                End If

            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Starts a sweep on the first click and stops it on the next one; the button text tells the
    ''' two apart. The point count is written to the meter first, defaulting to 1000 when the box is
    ''' empty.
    ''' </summary>
    Private Sub btnSweep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSweep.Click
        If Me.txtPoint.Text = "" Then
            SendAndReadAndWrite("METER:SCAN POINT #".Replace("#", "1000"))

        Else
            SendAndReadAndWrite("METER:SCAN POINT #".Replace("#", Me.txtPoint.Text))
        End If


        Dim dblPower As Double
        Dim intPointIndex As Integer = 0
        SendAndReadAndWrite("METER:SCANMODE 2")
        ' A click that finds the stop caption is a stop request. It halts the scan, waits 200 in
        ' bwait, drops the buffered bytes and returns the meter to SCANMODE 0.
        If btnSweep.Text = "停止扫描" Or btnSweep.Text = "Stop Sweep" Then
            If intLanguage = 0 Then
                btnSweep.Text = "Start Sweep"
            Else
                btnSweep.Text = "开始扫描"
            End If


            SendAndReadAndWrite("METER:SCAN STOP")
            bwait(200)
            rsPort.ClearByte()
            SendAndReadAndWrite("METER:SCANMODE 0")
            grbFrom2.Enabled = True
            ActivationControl()
            ' The click that started the sweep sees the text, leaves its loop and saves
            Exit Sub
        Else
            If intLanguage = 0 Then
                btnSweep.Text = "Stop Sweep"
                myPane.Title.Text = "StartUp"
            Else
                myPane.Title.Text = "软件扫描"
                btnSweep.Text = "停止扫描"
            End If
            grbFrom2.Enabled = False


            myLine(0).Clear()
            ShieldControl()
            ' The sweep button alone is re-enabled so the user can press it again to stop.
            btnSweep.Enabled = True
        End If
        grbMode.Enabled = True
        ' The count is read back from the meter, so the loop limit and the X range follow what the
        ' meter holds, not what the box holds.
        intPoints = SendAndReadAndWrite("METER:SCAN POINT ?").Replace(">", "")
        ' CB5 and CB6 choose scan modes 5 and 6; otherwise a plain scan is started. All three use
        ' read type 1, so data arrives in rsPort's buffer instead of as a reply.
        If CB5.Checked = True Then
            SendAndReadAndWrite("METER:SCANMODE 5", 1)
        Else
            If CB6.Checked = True Then
                SendAndReadAndWrite("METER:SCANMODE 6", 1)
            Else
                SendAndReadAndWrite("METER:SCAN START", 1)

            End If
        End If

        ' The X axis spans the meter's point count in eight major steps.
        myPane.XAxis.Scale.Max = intPoints
        myPane.XAxis.Scale.MajorStep = (myPane.XAxis.Scale.Max - myPane.XAxis.Scale.Min) / 8
        Zedgraphcontrol1.AxisChange() '自适应大小
        Zedgraphcontrol1.Invalidate() '重画当前控件
        Zedfresh.Enabled = True '启动扫描
        ' The loop ends when a stop click changes the caption, or, unless CB6 is checked, once the
        ' plotted count equals intPoints. In CB6 mode only a stop click ends it.
        Do While (btnSweep.Text = "停止扫描" Or btnSweep.Text = "Stop Sweep")
            If Not CB6.Checked AndAlso intPointIndex = intPoints Then Exit Do

            byteAll = byteArray
            Dim bytesCount, intLast, intCounts As Integer
            bytesCount = rsPort.intOffset
            intLast = rsPort.intLastPlot

            ' DoEvents lets the stop click and repaints run while this handler is still busy.
            My.Application.DoEvents()

            ' Each record is 5 bytes, and intCounts is the index of the last complete one. With 23
            ' bytes, 23/5 - 1 = 3.6 truncates to 3, so records 0 to 3 (bytes 0 to 19) are read and
            ' bytes 20 to 22 wait for the next pass. With 5 bytes or fewer nothing is decoded.
            If bytesCount > 5 Then
                intCounts = Int(bytesCount / 5 - 1)
                ' Decoding resumes after the last record already plotted. The first four bytes of
                ' a record form a single-precision value, and the fifth byte is not read.
                For i As Integer = intLast + 1 To intCounts
                    byteTemp(0) = byteAll(i * 5)
                    byteTemp(1) = byteAll(i * 5 + 1)
                    byteTemp(2) = byteAll(i * 5 + 2)
                    byteTemp(3) = byteAll(i * 5 + 3)
                    dblPower = BitConverter.ToSingle(byteTemp, 0)

                    ' ReDim Preserve allocates a new, larger array for every point. The arrays
                    ' stored earlier in the gear slots are therefore not changed by a later sweep.
                    ReDim Preserve dblXPoints(intPointIndex)
                    ReDim Preserve dblYPoints(intPointIndex)


                    ' X values are 1-based point numbers, so the first reading sits at X = 1.
                    dblXPoints(intPointIndex) = intPointIndex + 1
                    dblYPoints(intPointIndex) = dblPower
                    myLine(0).AddPoint(dblXPoints(intPointIndex), dblPower)

                    intPointIndex = intPointIndex + 1
                Next
                ' Stores the last decoded record so the next pass skips what is already plotted.
                rsPort.intLastPlot = intCounts
            End If
        Loop

        Zedfresh.Enabled = False
        PointZedN = 0    '清空用来计算平均值的个数的变量
        myLine(0).Symbol.Type = ZedGraph.SymbolType.Triangle
        Zedgraphcontrol1.AxisChange() '自适应大小
        Zedgraphcontrol1.Invalidate() '重画当前控件
        ' In gear mode the finished sweep is filed under the meter's current range, 0 to 3, and
        ' that range's label turns red. Any other reply leaves every slot unchanged. Merging
        ' becomes possible once all four labels are red.
        If chkGearSweep.Checked = True Then
            Select Case CInt(SendAndReadAndWrite("METER:POW1:RANGE ?").replace(">", ""))

                Case 0
                    dblYPointGear1 = dblYPoints
                    LabGear1.ForeColor = Color.Red
                Case 1
                    dblYPointGear2 = dblYPoints
                    LabGear2.ForeColor = Color.Red
                Case 2
                    dblYPointGear3 = dblYPoints
                    LabGear3.ForeColor = Color.Red
                Case 3
                    dblYPointGear4 = dblYPoints
                    LabGear4.ForeColor = Color.Red
            End Select
            If LabGear1.ForeColor = Color.Red And LabGear2.ForeColor = Color.Red And LabGear3.ForeColor = Color.Red And LabGear4.ForeColor = Color.Red Then
                btnMerge.Enabled = True
            End If
        End If

        If intLanguage = 0 Then
            btnSweep.Text = "Start Sweep"
        Else
            btnSweep.Text = "开始扫描"
        End If
        SendAndReadAndWrite("METER:SCANMODE 0")
        ActivationControl()
        ' With auto-save the data is written straight to the startup folder and manual saving is
        ' disabled. Otherwise blnSave2 records that there is unsaved data, and
        ' chkSave2_CheckedChanged relies on that flag.
        If chkSave2.Checked = True Then
            SaveDatas(strPathDataStartup, dblXPoints, dblYPoints, "Startup")
            blnSave2 = False
            btnSave2.Enabled = False
        Else
            blnSave2 = True
            btnSave2.Enabled = True
        End If
    End Sub

#Region "Save 1 data into txt or csv file"
    ''' <summary>
    ''' Writes one header line, then one row per X entry with the Y value at three decimals (for
    ''' example -12.34567 becomes "-12.346"). dblYPoint must be at least as long as dblXPoint.
    ''' </summary>
    Sub SaveDatas(ByVal StrPart As String, ByVal dblXPoint() As Double, ByVal dblYPoint() As Double, Optional ByVal StrName As String = "")

        Dim strSeparator As String
        ' The name is the prefix plus "-yyyy-MM-dd-HH.mm.ss.csv" under the startup or trigger
        ' folder. Two saves in the same second share a name, and the StreamWriter overwrites the
        ' earlier file.
        If StrName = "Startup" Then
            strFData = strPathDataStartup & StrName & "-" & Now.ToString("yyyy-MM-dd-HH.mm.ss") & ".csv"
        Else
            strFData = strPathDataTrigger & StrName & "-" & Now.ToString("yyyy-MM-dd-HH.mm.ss") & ".csv"
        End If
        myPane.Title.Text = strFData

        If (Not Directory.Exists(strPathDatas)) Then
            Directory.CreateDirectory(strPathDatas)
        End If
        If (Not Directory.Exists(strPathDataStartup)) Then
            Directory.CreateDirectory(strPathDataStartup)
        End If
        If (Not Directory.Exists(strPathDataTrigger)) Then
            Directory.CreateDirectory(strPathDataTrigger)
        End If
        ' The FileStream with OpenOrCreate creates the file and is closed at once. The
        ' StreamWriter then opens the path again and replaces its contents.
        fsData = New System.IO.FileStream(strFData, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite)
        fsData.Close()
        swData = New System.IO.StreamWriter(strFData)
        ' A path containing ".txt" is checked first and gets a tab, ".csv" gets a comma, and
        ' anything else falls back to a tab.
        If strFData.Contains(".txt") Then strSeparator = vbTab Else If strFData.Contains(".csv") Then strSeparator = "," Else strSeparator = vbTab

        swData.WriteLine("Points" & strSeparator & "Power(dBm)")
        For counts As Integer = 0 To dblXPoint.Length - 1
            swData.WriteLine(dblXPoint(counts) & strSeparator & Format(dblYPoint(counts), "F3"))
        Next
        swData.Close()
    End Sub

#End Region

#Region "Save power data into csv file"
    ''' <summary>
    ''' Same layout as SaveDatas, but named under strPathDataPower and always tab-separated, even
    ''' though the name ends in ".csv".
    ''' </summary>
    Sub SavePowers(ByVal StrPart As String, ByVal dblXPoint() As Double, ByVal dblYPoint() As Double, Optional ByVal StrName As String = "")
        strFData = strPathDataPower & StrName & "-" & Now.ToString("yyyy-MM-dd-HH.mm.ss") & ".csv"
        myPane.Title.Text = strFData

        If (Not Directory.Exists(strPathDatas)) Then
            Directory.CreateDirectory(strPathDatas)
        End If
        If (Not Directory.Exists(strPathDataStartup)) Then
            Directory.CreateDirectory(strPathDataStartup)
        End If
        If (Not Directory.Exists(strPathDataTrigger)) Then
            Directory.CreateDirectory(strPathDataTrigger)
        End If
        fsData = New System.IO.FileStream(strFData, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite)
        fsData.Close()
        swData = New System.IO.StreamWriter(strFData)
        swData.WriteLine("Points" & vbTab & "Power(dBm)")
        For counts As Integer = 0 To dblXPoint.Length - 1
            swData.WriteLine(dblXPoint(counts) & vbTab & Format(dblYPoint(counts), "F3"))
        Next
        swData.Close()
    End Sub

#End Region
    Private Sub chkSave2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSave2.CheckedChanged
        ' Unchecking auto-save re-enables manual save only if the last sweep has not yet been
        ' saved.
        If chkSave2.Checked Then
            btnSave2.Enabled = False
        Else
            If blnSave2 = True Then
                btnSave2.Enabled = True
            End If
        End If

    End Sub

    Private Sub btnSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave1.Click

        ' Trigger saves write the same shared arrays as the startup save, just under the trigger
        ' folder.
        SaveDatas(strPathDataTrigger, dblXPoints, dblYPoints, "Trigger")
        btnSave1.Enabled = False
        blnSave1 = False
    End Sub

    Private Sub btnSave2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave2.Click
        SaveDatas(strPathDataStartup, dblXPoints, dblYPoints, "Startup")
        btnSave2.Enabled = False
        blnSave2 = False
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Resetting the sweep captions makes any sweep loop still running see a non-stop
            ' caption and exit. chkRepeate is also unchecked before the log writer is closed.
            MINMAXMODEON.Text = "MinMaxModeon"
            btnSweepOut.Text = "开始扫描"
            btnSweep.Text = "开始扫描"
            chkRepeate.Checked = False
            ' No tick comes after closing to write out the repeated-reading log
            If swPower IsNot Nothing Then swPower.Close()
        Catch ex As Exception
            If intLanguage = 0 Then
                MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
            Else
                MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
            End If
        End Try
    End Sub

End Class
