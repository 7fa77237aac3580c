' Handles several instrument settings (wavelength, unit, pulse level, reference) and two polling
' loops for the power meter. Each setting is written with SendAndReadAndWrite and usually read
' back so the form shows the device's value. The min/max handler and the sweep handler both loop
' on the UI thread until their button text changes. The sweep decodes five-byte records from a
' buffer that rsPort fills and plots them on the ZedGraph pane. The zero timer and both error
' handlers rely on ShieldControl/ActivationControl to disable controls while busy and re-enable
' them afterwards.
Imports System.IO.Ports
Imports System.Math
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub timerZero_Tick(sender As System.Object, e As System.EventArgs) Handles timerZero.Tick

        Try
            ' Ten seconds after dStart the zero wait is given up: the button label is restored,
            ' controls come back and the timer stops, so the later checks never run on that tick.
            If (Now - dStart).TotalMilliseconds > 10000 Then
                If intZero = 1 Then
                    If intLanguage = 0 Then
                        btnZero1.Text = "Zero"
                    Else
                        btnZero1.Text = "清零"
                    End If

                End If
                ActivationControl()
                timerZero.Enabled = False
                Exit Sub
            End If


            ' A failed reply is split on '>' and each non-empty piece goes on its own line; for
            ' example "a>>b" shows "a" and "b".
            If strResult.Contains("Failed") Then
                timerZero.Enabled = False
                Dim strMessage As String = "" '中间变量
                Dim strParts() As String = strResult.Split(">"c)
                For j As Integer = 0 To strParts.Length - 1
                    If strParts(j) <> "" Then
                        strMessage = strMessage & strParts(j) & vbCrLf
                    End If
                Next
                MessageBox.Show("功率计清零失败：" & vbCrLf & strMessage)
                btnZero1.Text = "Zero"
                ActivationControl()
            End If
            '传感器正在清零(几秒)，请等待。
            If intZero = 1 Then

                ' itN cycles 1 to 6 and wraps back to 1, adding one dot per tick as a progress
                ' animation; any other itN value leaves the text unchanged.
                Select Case itN

                    Case 1
                        btnZero1.Text = "●          "
                        itN = itN + 1
                    Case 2
                        btnZero1.Text = "●●        "
                        itN = itN + 1
                    Case 3
                        btnZero1.Text = "●●●      "
                        itN = itN + 1
                    Case 4
                        btnZero1.Text = "●●●●    "
                        itN = itN + 1
                    Case 5
                        btnZero1.Text = "●●●●●  "
                        itN = itN + 1
                    Case 6
                        btnZero1.Text = "●●●●●●"
                        itN = 1
                End Select


            End If
        Catch ex As Exception

            ' Clearing blnPlayTheBox shows the error box at most once while the flag stays false,
            ' even though the timer keeps firing.
            If blnPlayTheBox = True Then
                blnPlayTheBox = False

                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString() & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString() & vbCrLf & ex.Message, "错误")
                End If
            End If

        End Try

    End Sub

    Private Sub txtLaserWL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtLaserWL.KeyDown

        Dim wave As String
        Try
            ' Only Enter commits the wavelength; other keys just edit the text box.
            If e.KeyCode = Keys.Enter Then
                ShieldControl()

                Try
                    ' A non-numeric entry is not sent; the jump to ReadWave reloads the device's
                    ' current wavelength into the box instead.
                    dblWave = Double.Parse(txtLaserWL.Text)
                Catch expTemp As Exception
                    If intLanguage = 0 Then
                        MessageBox.Show("Wave is non-numerical, please re-enter!", "Prompt")
                    Else
                        MessageBox.Show("波长值非数值，请重新输入！", "提示")

                    End If
                    GoTo ReadWave
                End Try

                ' The accepted range is 800 to 1700; the 799.999 bound lets values just below 800
                ' from rounding through.
                If dblWave < 799.999 Or dblWave > 1700 Then

                    If intLanguage = 0 Then
                        MessageBox.Show("Wave is out of range, please re-enter! It must be 800~1700!", "Prompt")
                    Else
                        MessageBox.Show("波长值超出范围，请重新输入！它必须在800~1700之间！", "提示")

                    End If
                Else

                    ' The Double is converted to text implicitly when it replaces '#', so 1550
                    ' becomes "METER: POW1:WAVE 1550".
                    SendAndReadAndWrite("METER: POW1:WAVE #".Replace("#", dblWave), 0, 5)
                End If
ReadWave:
                ' Up to six read-backs 100 ms apart; the first reply that converts to a Double
                ' ends the loop, and if none does, the displayed value stays as dblWave already
                ' was.
                For i As Integer = 0 To 5
                    wave = SendAndReadAndWrite("METER: POW1:WAVE ?", 0, 5).Replace(vbCrLf, "").Replace(">", "")
                    If wave <> "" Then
                        Try
                            dblWave = CDbl(wave)
                            Exit For
                        Catch eex As Exception
                        End Try
                    End If
                    System.Threading.Thread.Sleep(100)
                Next
                ' Blue text marks a value confirmed by the device.
                txtLaserWL.Text = Format(dblWave, "F3")
                txtLaserWL.ForeColor = Color.Blue
                ActivationControl()
            End If

        Catch ex As Exception
            If blnPlayTheBox = True Then
                blnPlayTheBox = False

                ErrorToSet()

                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString() & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString() & vbCrLf & ex.Message, "错误")
                End If
            End If
        End Try

    End Sub

    '修改单位
    Private Sub btnSetUnit_Click(sender As System.Object, e As System.EventArgs) Handles btnSetUnit.Click

        If cboUnit.Text = "" Then
            Exit Sub
        Else
            SendAndReadAndWrite("METER:POW1:UNIT #".Replace("#", cboUnit.Text), 0, 5)
            ' The unit is read back and success is reported only when the reply contains the
            ' selected unit text; otherwise nothing is shown.
            Dim strCheck As String = SendAndReadAndWrite("METER:POW1:UNIT ?", 0, 5).Replace(vbCrLf, "").Replace(">", "")
            If strCheck <> "" Then
                Try
                    If strCheck.Contains(cboUnit.Text) Then
                        If intLanguage = 0 Then
                            MessageBox.Show("Modify success！")
                        Else
                            MessageBox.Show("修改成功！")
                        End If
                    End If

                Catch ex As Exception

                End Try
            End If
        End If

    End Sub

    Private Sub btnSetPulse_Click(sender As System.Object, e As System.EventArgs) Handles btnSetPulse.Click    '修改脉冲

        If CboPulse.Text = "" Then
            Exit Sub
        Else

            Dim strCheck As String = SendAndReadAndWrite("SYS:PULSELEVEL " & CboPulse.Text, 0, 5)

            ' Success is reported for any non-empty reply, without comparing it to the chosen
            ' level.
            If strCheck <> "" Then
                Try
                    If intLanguage = 0 Then
                        MessageBox.Show("Modify success！")
                    Else
                        MessageBox.Show("修改成功！")
                    End If


                Catch ex As Exception

                End Try
            End If
        End If

    End Sub
    Private Sub MINMAXMODEON_Click(sender As System.Object, e As System.EventArgs) Handles MINMAXMODEON.Click      '最大最小

        Dim strMinmaxstr As String = ""
        Dim strMin As String = "0"
        Dim strMax As String = "0"
        Dim strPM As String = "0"
        Dim strtemp As String   '临时变量

        ' The button text is the mode flag: "MinMaxModeOff" means polling is active, and the label
        ' is flipped before the rest of the handler reads it.
        If MINMAXMODEON.Text = "MinMaxModeOn" Then
            MINMAXMODEON.Text = "MinMaxModeOff"
            lab3.Text = "△P："
            TempPM.Location = New Point(6, 43)
            grbPMMAXMIN.Visible = True

            ShieldControl()      '屏蔽控件
            btnConnect.Enabled = True
            pnlData.Enabled = True        '串口按钮与内容可用（只读方式）
            txtLaserWL.Enabled = False
            txtAvg.Enabled = False
            btnReadPower.Enabled = False
            btnZero1.Enabled = False
            chkRepeate.Enabled = False
            MINMAXMODEON.Enabled = True
            RESETMINMAX.Enabled = True

            ' "0" is the sentinel for no reading yet; the mW branch below tests for it to seed the
            ' first values.
            PMMax.Text = 0
            PMMin.Text = 0
            TempPM.Text = 0

        Else
            MINMAXMODEON.Text = "MinMaxModeOn"
            ActivationControl()
            txtLaserWL.Enabled = True
            txtAvg.Enabled = True
            btnReadPower.Enabled = True
            btnZero1.Enabled = True
            chkRepeate.Enabled = True
        End If

        If MINMAXMODEON.Text = "MinMaxModeOff" Then  '能量条处理

            ' The unit is read once per activation, so a unit change during polling is not picked
            ' up until the mode is restarted.
            strMinmaxstr = SendAndReadAndWrite("METER:POW1:UNIT ?", 0, 5).Replace(vbCrLf, "").Replace(">", "")
GetPower1:
            strtemp = SendAndReadAndWrite("meter:POW ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") '强行加延时
            ' Readings and label values are converted to nW before comparing, and the difference
            ' is scaled back to a unit by nWToUnit.
            If strMinmaxstr = "mW" Then  '单位为mw的处理
                ' In mW mode every value is brought to nW; for example, max "2mW" and min "1.5mW"
                ' give 2000000 and 1500000, a difference of 500000 nW shown by nWToUnit as
                ' "500.000uW".
                strPM = AlltonW(strtemp)  '转换为nw
                strMax = CStr(Double.Parse(AlltonW(PMMax.Text)))
                strMin = CStr(Double.Parse(AlltonW(PMMin.Text)))

                If Double.Parse(strPM) > Double.Parse(strMax) And strMax <> "0" And strMin <> "0" Then
                    strMax = strPM
                    PMMax.Text = strtemp
                    ' The string operands of the subtraction are converted to numbers implicitly
                    ' before formatting with four decimals.
                    TempPM.Text = nWToUnit(Format(Double.Parse(strMax - strMin), "F4"))

                ElseIf Double.Parse(strPM) < Double.Parse(strMin) And strMax <> "0" And strMin <> "0" Then
                    strMin = strPM
                    PMMin.Text = strtemp
                    TempPM.Text = nWToUnit(Format(Double.Parse(strMax - strMin), "F4"))

                ElseIf strMax = "0" And strMin = "0" Then
                    PMMax.Text = strtemp
                    PMMin.Text = strtemp
                    TempPM.Text = 0
                End If

            Else


                ' In other units the unit text is stripped so the number parses, and the spread is
                ' labelled dB; a "0" label also forces the update so the first reading seeds both
                ' limits.
                If Double.Parse(strtemp.Replace(strMinmaxstr, "")) < Double.Parse(PMMin.Text.Replace(strMinmaxstr, "")) Or PMMin.Text = "0" Then

                    PMMin.Text = Format(Double.Parse(strtemp.Replace(strMinmaxstr, "")), "F3") & strMinmaxstr
                    TempPM.Text = Format(Double.Parse(PMMax.Text.Replace(strMinmaxstr, "") - PMMin.Text.Replace(strMinmaxstr, "")), "F3") & "dB"

                End If


                If Double.Parse(strtemp.Replace(strMinmaxstr, "")) > Double.Parse(PMMax.Text.Replace(strMinmaxstr, "")) Or PMMax.Text = "0" Then
                    PMMax.Text = Format(Double.Parse(strtemp.Replace(strMinmaxstr, "")), "F3") & strMinmaxstr
                    TempPM.Text = Format(Double.Parse(PMMax.Text.Replace(strMinmaxstr, "") - PMMin.Text.Replace(strMinmaxstr, "")), "F3") & "dB"

                End If

                bwait(100)


            End If


            ' A reset request from RESETMINMAX_Click is honoured on the next poll by restarting
            ' both limits at the current reading.
            If blnReSetMinMax Then
                PMMax.Text = strtemp

                PMMin.Text = strtemp
                TempPM.Text = 0
                blnReSetMinMax = False
            End If

        End If


        ' Polling repeats until the button is clicked again and the text no longer reads
        ' MinMaxModeOff.
        If MINMAXMODEON.Text = "MinMaxModeOff" Then GoTo GetPower1

    End Sub

    Private Sub RESETMINMAX_Click(sender As System.Object, e As System.EventArgs) Handles RESETMINMAX.Click    '重置最大最小

        ' Only sets the flag; the running min/max loop applies the reset on its next pass.
        blnReSetMinMax = True

    End Sub

    Private Sub btnRef_Click(sender As System.Object, e As System.EventArgs) Handles btnRef.Click     '设定参考值

        ' Val reads the leading number, so "-20dBm" passes the -80 to 10 check as -20.
        If (Val(txtRef.Text) >= -80 And Val(txtRef.Text) <= 10) Then
            SendAndReadAndWrite("METER:POW1:REF #".Replace("#", txtRef.Text.Replace("dBm", "")), 0, 5)
            txtRef.Text = SendAndReadAndWrite("METER:POW1:REF ?", 0, 5).Replace(">", "") & "dBm"
            txtRef.ForeColor = Color.Blue

        Else
            MessageBox.Show("Set REF to 10~-80", "warning")
            txtRef.Text = SendAndReadAndWrite("METER:POW1:REF ?", 0, 5).Replace(">", "") & "dBm"
            txtRef.ForeColor = Color.Blue
        End If

    End Sub

    Private Sub btnDisptoRef_Click(sender As System.Object, e As System.EventArgs) Handles btnDisptoRef.Click  '读取参考值

        ' The bare REF command is sent with no value, and the resulting reference is then read
        ' back for display.
        SendAndReadAndWrite("METER:POW1:REF", 0, 5)
        txtRef.Text = SendAndReadAndWrite("METER:POW1:REF ?", 0, 5).Replace(">", "") & "dBm"
        txtRef.ForeColor = Color.Blue

    End Sub

    ''' <summary>
    ''' Returns nW as text. "m" is tested first and uses Val, so "1.5mW" gives 1000000 * 1.5 =
    ''' 1500000; text with none of m, u, n or p gives "0".
    ''' </summary>
    Private Function AlltonW(W As String) As String  'function   功率换算nw
        Dim strNW As String = ""
        If W.Contains("m") Then
            strNW = 1000000 * Val(W)
        ElseIf W.Contains("u") Then
            strNW = 1000 * RemoveUnitGetNum(W)
        ElseIf W.Contains("n") Then
            strNW = RemoveUnitGetNum(W)
        ElseIf W.Contains("p") Then
            strNW = RemoveUnitGetNum(W) / 1000
        Else
            strNW = "0"
        End If
        Return strNW
    End Function
    ''' <summary>
    ''' Scales by 1000 until the value lies between 0.001 and 1000 nW, counting steps up (f) and
    ''' down (m); t caps this at 100 passes. Only f = 1 or 2 and m = 1 get a suffix, so other counts
    ''' return the bare number. Example: "2500000" becomes 2500 then 2.5 with f = 2, giving
    ''' "2.500mW".
    ''' </summary>
    Private Function nWToUnit(num As String) As String  '换算单位  'function   功率换算nw  Decimal 
        Dim t As Integer = 0
        Dim f As Integer = 0
        Dim m As Integer = 0
        While t < 100
            ' Zero would never leave the range test, so it exits at once and comes out as
            ' "0.000nW".
            If num = 0 Then Exit While    '解决0
            If num / 1000 >= 1 Then       '判断大小值的转位
                num = num / 1000
                f = f + 1
            ElseIf num * 1000 <= 1 Then
                num = num * 1000
                m = m + 1
            Else
                Exit While
            End If
            t = t + 1
        End While

        num = Format(Double.Parse(num), "F3")

        If f > 0 Then                      '单位
            Select Case f
                Case 1
                    num = num & "uW"
                Case 2
                    num = num & "mW"
                Case Else

            End Select

        Else
            If m > 0 Then
                Select Case m
                    Case 1
                        num = num & "pW"
                End Select
            Else
                num = num & "nW"
            End If

        End If

        Return num '所的结果
    End Function

    Private Sub btnSweepOut_Click(sender As System.Object, e As System.EventArgs) Handles btnSweepOut.Click   '平移 +5   '关键！！！

        Try
            ' The scan mode is sent on every click, including the click that stops the sweep,
            ' which then sends mode 0 below.
            If RBSart.Checked = True Then  '设定扫描输出模式：外触发0:退出， 1：普通， 5:外触发 发送一个数据清零
                SendAndReadAndWrite("METER:SCANMODE 5", 0, 5)
            ElseIf RBstart_Stop.Checked = True Then
                SendAndReadAndWrite("METER:SCANMODE 6", 0, 5)
            Else
                SendAndReadAndWrite("METER:SCANMODE 1", 0, 5)
            End If

            Dim dblTemp As Double

            Dim intlast As Integer = -1
            Dim intn As Integer = 0


            Dim intdati As Integer = 0
            Dim intOutOffset As Integer
            Dim intRecord As Integer = 0


            ' The button text in either language decides whether this click stops or starts the
            ' sweep.
            If btnSweepOut.Text = "停止扫描" Or btnSweepOut.Text = "Stop Sweep" Then
                If intLanguage = 0 Then
                    btnSweepOut.Text = "Start Sweep"
                Else
                    btnSweepOut.Text = "开始扫描"
                End If

                grbFrom2.Enabled = True
                SendAndReadAndWrite("METER:SCANMODE 0", 0, 5)

                ActivationControl()
            Else
                If intLanguage = 0 Then
                    btnSweepOut.Text = "Stop Sweep"
                    myPane.Title.Text = "Trigger"
                Else
                    btnSweepOut.Text = "停止扫描"
                    myPane.Title.Text = "外触发扫描"
                End If

                grbFrom2.Enabled = False


                ' A new sweep clears the old trace and starts with a 0–1000 X window in eight
                ' steps.
                myLine(0).Clear()
                myPane.XAxis.Scale.Max = 1000
                myPane.XAxis.Scale.MajorStep = (myPane.XAxis.Scale.Max - myPane.XAxis.Scale.Min) / 8
                Zedgraphcontrol1.AxisChange()
                Zedgraphcontrol1.Invalidate()
                ShieldControl()
                btnSweepOut.Enabled = True
            End If
            grbMode.Enabled = True

            ' The buffer size and the refresh timer are set before the loop so plotting follows
            ' incoming data.
            rsPort.SetSize(40960)
            Zedfresh.Enabled = True

            ' Runs on the UI thread; DoEvents lets a second click change the button text, which
            ' ends the loop.
            While True
                If btnSweepOut.Text = "停止扫描" Or btnSweepOut.Text = "Stop Sweep" Then
                    byteAll = byteArray
                    intOutOffset = rsPort.intOffset   '速度最快

                    My.Application.DoEvents()

                    ' Records are five bytes long, and the last possibly incomplete one is held
                    ' back; an offset of 23 gives Floor(23/5 - 1) = 3, so records up to index 3
                    ' are decoded.
                    If intOutOffset > 5 Then
                        Dim intOffsetMax As Integer = Math.Floor(intOutOffset / 5 - 1)
                        ' Starting after intlast means each record is decoded once across passes;
                        ' intlast is updated after the batch.
                        For intRecord = intlast + 1 To intOffsetMax
                            intdati = intRecord Mod byteArray.Length
                            byteTemp(0) = byteAll(intdati * 5)
                            byteTemp(1) = byteAll(intdati * 5 + 1)
                            byteTemp(2) = byteAll(intdati * 5 + 2)
                            byteTemp(3) = byteAll(intdati * 5 + 3)
                            ' The first four bytes of a record are read as a Single; the fifth
                            ' byte is not used.
                            dblTemp = BitConverter.ToSingle(byteTemp, 0)

                            ' The arrays grow by one per point and keep every sample of the sweep,
                            ' with X as the 1-based sample count.
                            ReDim Preserve dblXPoints(intn)
                            ReDim Preserve dblYPoints(intn)

                            dblXPoints(intn) = (intn + 1)
                            dblYPoints(intn) = dblTemp
                            myLine(0).AddPoint(dblXPoints(intn), dblTemp)

                            intn = intn + 1
                            ' After 1000 points the X window slides; at 1500 points it shows 500
                            ' to 1700.
                            If intn > 1000 Then
                                myPane.XAxis.Scale.Max = intn + 200
                                myPane.XAxis.Scale.Min = intn - 1000
                                myPane.XAxis.Scale.MajorStep = 150
                            End If

                            ' Values above 100 raise the Y maximum to value + 10 so the point
                            ' stays visible; the maximum is never lowered here.
                            If dblTemp > 100 Then
                                myPane.YAxis.Scale.Max = dblTemp + 10
                                myPane.YAxis.Scale.MajorStep = (myPane.YAxis.Scale.Max - myPane.YAxis.Scale.Min) / 8
                            End If

                        Next
                        intlast = intOffsetMax                                 '关键  5-9  9-5  
                    End If
                Else
                    Exit While
                End If
            End While
            Zedfresh.Enabled = False
            PointZedN = 0

            My.Application.DoEvents()
            ' In gear mode the finished sweep is stored under the range reported by the meter (0
            ' to 3), and its label turns red.
            If chkGearSweep.Checked Then
                Dim gearNum As Integer
                gearNum = SendAndReadAndWrite("METER:POW1:RANGE ?", 0, 5).replace(">", "")
                Select Case gearNum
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
                ' Merging is enabled only once all four ranges have a stored sweep.
                If LabGear1.ForeColor = Color.Red And LabGear2.ForeColor = Color.Red And LabGear3.ForeColor = Color.Red And LabGear4.ForeColor = Color.Red Then
                    btnMerge.Enabled = True

                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString() + ex.Message, "Error")
        End Try
    End Sub

End Class
