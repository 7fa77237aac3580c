' Queries an optical power meter through SendAndReadAndWrite and shows the replies on the form,
' after stripping line breaks and the ">" prompt. A single power read happens at once. Repeated
' reading disables most controls, can open a CSV log, and lets timerGetPower poll the meter until
' chkRepeate is cleared; the next tick then restores the controls, closes the log and stops the
' timer. ReadByteAndWrite and f_dGetData split received bytes into 4-byte floats and treat an
' "OK!" CR LF ">" sequence as an end marker. Failures go through ErrorToSet, but only while
' blnPlayTheBox is True, which is cleared before the first message box so later errors stay
' silent.
Option Strict Off
Option Explicit On

Imports ZedGraph
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads identity, pulse level, wavelength, unit, reference, averages, scan count and current
    ''' power in one pass. Returns True only if every query succeeds; the first exception ends the
    ''' pass and returns False.
    ''' </summary>
    Function GetDatas() As Boolean
        Try
            strIDN = SendAndReadAndWrite("*IDN?", 0, 5).Replace(vbCrLf, "").Replace(">", "") 'Return the optical module ID number   返回光模块ID号
            CboPulse.Text = SendAndReadAndWrite("SYS:PULSELEVEL?", 0, 5).replace(">", "").Replace(vbCrLf, "") 'Return the pulse level when scanning at   返回扫描时的脉冲级别
            dblWave = SendAndReadAndWrite("METER: POW1:WAVE ?", 0, 5).Replace(vbCrLf, "").Replace(">", "").Replace("nm", "") 'Return the Channel 1 wavelength of the optical power meter 返回光功率计通道1波长
            cboUnit.Text = SendAndReadAndWrite("METER:POW1:UNIT ?", 0, 5).replace(">", "").Replace(vbCrLf, "") 'Return to the first channel measurement unit optical power meter  返回光功率计第一通道测量单位
            ' A reply of "mW" is shown as "W", because every "m" in the text is removed.
            If cboUnit.Text.Contains("mW") Then 'If mwdbm unit  如果单位含有mW...
                cboUnit.Text = cboUnit.Text.Replace("m", "")
            End If
            txtRef.Text = SendAndReadAndWrite("METER:POW1:REF ?", 0, 5).replace(">", "") & "dBm" 'Returns 1 the first channel reference value optical power meter 返回光功率计第一通道参考值
            ' Setting txtRef.Text fires txtLaserWL_TextChanged, which turns it red, so the blue
            ' must be set afterwards to mark the value as read from the meter.
            txtRef.ForeColor = Color.Blue
            'Return the average mode 1 in the optical power meter
            SendAndReadAndWrite("METER:SCANMODE 1", 0, 5)
            strAvg = SendAndReadAndWrite("meter:AVE ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") 'Return 1 mode first channel average measured value of the optical power meter  返回光功率计1模式下第一通道的平均测量值
            txtMode1AVG.Text = strAvg
            txtMode1AVG.ForeColor = Color.Blue
            'Return the average mode 2 in the optical power meter
            SendAndReadAndWrite("METER:SCANMODE 0", 0, 5)
            SendAndReadAndWrite("METER:SCANMODE 2", 0, 5)
            strAvg = SendAndReadAndWrite("meter:AVE ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") 'Return 2 mode first channel average measured value of the optical power meter
            txtMode2AVG.Text = strAvg
            txtMode2AVG.ForeColor = Color.Blue
            'Returns 3 modes in the optical power meter
            SendAndReadAndWrite("METER:SCANMODE 0", 0, 5)
            strAvg = SendAndReadAndWrite("meter:AVE ?", 0, 5).Replace(vbCrLf, "").Replace(">", "")  'Return to the 3 mode average measured value of the first channel optical power meter                    返回光功率计3模式下第一通道的平均测量值
            txtAvg.Text = SendAndReadAndWrite("meter:AVE ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") 'Return 3 mode average measured value of the optical power meter 返回光功率计3模式下的平均测量值
            txtPoint.Text = SendAndReadAndWrite("METER:SCAN POINT ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") 'Optical power meter returns the scan number 返回光功率计的扫描次数

            txtAvg.ForeColor = Color.Blue
            txtPoint.ForeColor = Color.Blue
            strPowerAll = SendAndReadAndWrite("meter:POW ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") 'The display power of optical power meter returns the return value 光功率计返回显示值
            TempPM.Text = strPowerAll

            Return True
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
            ' A failed read gives False even when blnPlayTheBox had already suppressed the message
            ' box.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Keeps only the first signed decimal number in the text, for example "-12.345dBm" gives
    ''' "-12.345"; text with no digits gives "", which Double.Parse rejects.
    ''' </summary>
    Private Function RemoveUnitGetNum(ByVal str As String) As String
        Return System.Text.RegularExpressions.Regex.Match(str, "[+-]?\d+(\.\d+)?").Value
    End Function
    ''' <summary>
    ''' Splits a reply on commas into one or two channel values and stores each as text with three
    ''' decimals. For example "-3.2dBm, -4.1dBm" becomes "-3.200" and "-4.100". A value that fails
    ''' to parse leaves its old strPower entry unchanged, and replies with three or more parts
    ''' change nothing. The result is always True.
    ''' </summary>
    Private Function SetPowerData(ByVal strP As String) As Boolean
        ' Spaces are removed before splitting, so "-3.2 dBm" is parsed the same as "-3.2dBm".
        Dim str As String = strP.Trim.Replace(" ", "").Replace(vbCrLf, "")
        Dim dbl As Double
        strPowerS = str.Split(",")
        If strPowerS.Length = 1 Then
            Try
                dbl = Double.Parse(RemoveUnitGetNum(strPowerS(0)))
                strPower(0) = Format(dbl, "F3") 
            Catch exp1 As Exception
            End Try
        Else
            If strPowerS.Length = 2 Then
                Try
                    dbl = Double.Parse(RemoveUnitGetNum(strPowerS(0)))
                    strPower(0) = Format(dbl, "F3") 
                Catch expF1 As Exception
                End Try
                Try
                    dbl = Double.Parse(RemoveUnitGetNum(strPowerS(1)))
                    strPower(1) = Format(dbl, "F3") 
                Catch expF2 As Exception
                End Try
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Any user edit of the wavelength or reference box turns its text red until code sets another
    ''' colour.
    ''' </summary>
    Private Sub txtLaserWL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLaserWL.TextChanged, txtRef.TextChanged
        sender.ForeColor = Color.Red
    End Sub
    'Read the power
    Private Sub btnReadPower_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReadPower.Click
        Try
            ' intRepeate is 0 unless chkRepeate is checked.
            If intRepeate = 0 Then  'Single measurements  单次测量
                lab3.Text = "P1"
                grbPMMAXMIN.Visible = False 
                ' TempPM is moved into the space left by the hidden min/max group.
                TempPM.Location = New Point(6, 94) 
                strPowerAll = SendAndReadAndWrite("meter:POW ?", 0, 5).Replace(vbCrLf, "").Replace(">", "")
                TempPM.Text = strPowerAll
            Else 
                'Read the power repeatedly  重复的读取功率
                ShieldControl() 
                ' ShieldControl runs first, and then only the controls needed during the run are
                ' turned back on.
                chkRepeate.Enabled = True
                lab3.Text = "P1"
                grbPMMAXMIN.Visible = False
                TempPM.Location = New Point(6, 94)
                btnConnect.Enabled = True
                pnlData.Enabled = True
                txtLaserWL.Enabled = False
                txtAvg.Enabled = False
                btnReadPower.Enabled = False
                btnZero1.Enabled = False
                'Set to recalculate relative value 
                If SendAndReadAndWrite("METER:POW1:UNIT ?", 0, 5).Replace(vbCrLf, "").Replace(">", "") = "dB" Then 
                    txtRef.Enabled = True 
                    btnRef.Enabled = True 
                    btnDisptoRef.Enabled = True 
                End If
                If chkSaveLog.Checked Then
                    Try
                        ' "HH" is the 24-hour clock hour, so morning and afternoon runs differ.
                        strFData = strPathDataPower & "-" & Now.ToString("yyyy-MM-dd-HH.mm.ss") & ".csv"
                        If Not Directory.Exists(strPathDatas) Then
                            Directory.CreateDirectory(strPathDatas)
                        End If
                        If Not Directory.Exists(strPathDataStartup) Then
                            Directory.CreateDirectory(strPathDataStartup)
                        End If
                        If Not Directory.Exists(strPathDataTrigger) Then
                            Directory.CreateDirectory(strPathDataTrigger)
                        End If

                        ' Opening and closing a FileStream makes sure the file exists. The
                        ' StreamWriter then opens the same path and overwrites it.
                        fsPower = New FileStream(strFData, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite)
                        fsPower.Close()
                        ' Lines stay buffered in the writer until it is closed on the tick after
                        ' repeat mode is switched off, or by ErrorToSet or closing the form.
                        swPower = New StreamWriter(strFData)
                        ' If any step in this block throws, the error is ignored and the run still
                        ' starts; the tick's own try block absorbs failed writes.
                        swPower.WriteLine("Time,Power(dBm)")

                    Catch ex As Exception

                    End Try
                End If
                System.Threading.Thread.Sleep(50)
                ' The log choice is locked while the timer runs, so the writer is opened and
                ' closed under the same setting.
                chkSaveLog.Enabled = False
                timerGetPower.Enabled = True
            End If
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
        End Try
    End Sub
    'choose the repeate_measure  选择时重复的测量
    Private Sub chkRepeate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepeate.CheckedChanged
        Try
            ' Clearing the box also clears and locks chkSaveLog. Setting intRepeate to 0 makes the
            ' next timerGetPower tick end the repeated run.
            If chkRepeate.Checked Then 
                lab3.Text = "P1"
                intRepeate = 1
                chkSaveLog.Enabled = True
            Else
                chkSaveLog.Checked = False
                chkSaveLog.Enabled = False
                intRepeate = 0
            End If
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
        End Try
    End Sub
    'Stop the repeate_measure  停止重复测量
    Function StopRepeate() As Object
        Try
            chkRepeate.Checked = False
            Return True
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
            Return False
        End Try
    End Function
    'Read power data timer  读取电源数据定时器
    Private Sub timerGetPower_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerGetPower.Tick
        ' intGetPowerBusy keeps ticks from overlapping; a tick that finds it set only pumps
        ' messages. It is reset on both the normal and the exception path so it cannot stay at 1.
        If intGetPowerBusy = 0 Then
            intGetPowerBusy = 1
            Try
                Dim dt As Date
                If intRepeate = 0 Then 'Single measurement  单次测量
                    ' This branch runs once after repeat mode is switched off. It restores the
                    ' controls, closes the log and stops the timer.
                    ActivationControl()
                    txtLaserWL.Enabled = True
                    txtAvg.Enabled = True
                    btnReadPower.Enabled = True
                    btnZero1.Enabled = True
                    Try
                        ' Closing an already closed or unopened writer is ignored here.
                        swPower.Close()
                    Catch expp As Exception
                    End Try
                    timerGetPower.Enabled = False
                Else

                    strPowerAll = SendAndReadAndWrite("meter:POW ?", 0, 5).Replace(vbCrLf, "").Replace(">", "")
                    dt = Now
                    TempPM.Text = strPowerAll

                    ' Only readings that contain "dBm" are logged. Readings in other units still
                    ' update TempPM but add no CSV row.
                    If strPowerAll.Contains("dBm") Then 
                        ' The Date is turned into text in the current culture's format, and the
                        ' milliseconds are zero-padded, so 5 ms gives ".005" and 50 ms gives
                        ' ".050".
                        Dim strDT As String = dt & "." & dt.Millisecond.ToString("000")
                        If chkSaveLog.Checked Then
                            Try
                                swPower.WriteLine(strDT & "," & strPowerAll)
                            Catch expp As Exception

                            End Try
                        End If
                    End If
                End If
                intGetPowerBusy = 0
            Catch ex As Exception
                intGetPowerBusy = 0
                If blnPlayTheBox Then
                    blnPlayTheBox = False
                    ErrorToSet()
                    If intLanguage = 0 Then
                        MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                    Else
                        MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                    End If
                End If
            End Try
        Else
            My.Application.DoEvents()
        End If

    End Sub
    'Timer  定时控制
    Private Sub timerProDatas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerProDatas.Tick
        ' Each tick decodes any newly received bytes.
        Try
            Dim d1 As Double
            d1 = ReadByteAndWrite()
            ' The check runs before intN is incremented, so the run stops on the tick when intN
            ' already equals intPoints, or as soon as the end marker is seen.
            If d1 = -1000 Or intN = intPoints Then
                ActivationControl()
                timerProDatas.Enabled = False
            End If
            intN += 1
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
        End Try
    End Sub
    'Read data from the specified serial port and write the data to the file 
    'The number passing in must be an integer multiple of the length 
    '从指定的串口读取数据，并且将数据写到文件中
    '传入的数必须是长度的整数倍
    Private Function ReadByteAndWrite() As Double
        ' Walks the 4-byte groups received since the last call and returns -1000 as soon as the
        ' end marker is found.
        Try
            Dim d1 As Double
            ' Assigning an array copies only the reference, so byteAll and byteArray are the same
            ' buffer.
            byteAll = byteArray 'Place the received data into the array                                                                                          ‘将接收到的数据放入数组
            ' intOffset is the count of bytes received, and intLastPlot is the last group index
            ' already handled; group i starts at byte i*4.
            Dim intA As Integer = rsPort.intOffset, intB As Integer = rsPort.intLastPlot, intP As Integer = 0
            If intA > 4 Then 'Read the numbers must be an integer multiple of the length  读取的数必须是长度的整数倍
                ' Example: intOffset 20 gives 20/4-1 = 4, so groups up to index 4 (bytes 16 to 19)
                ' are handled. intOffset 7 gives floor(0.75) = 0.
                intP = CInt(Math.Floor(intA / 4 - 1))
                For i As Integer = intB + 1 To intP
                    ' The marker test looks at six bytes starting at group i, so it can span into
                    ' the next group.
                    If byteAll(i * 4) = Asc("O") And byteAll(i * 4 + 1) = Asc("K") And byteAll(i * 4 + 2) = Asc("!") And byteAll(i * 4 + 3) = Asc(vbCr) And byteAll(i * 4 + 4) = Asc(vbLf) And byteAll(i * 4 + 5) = Asc(">") Then 'Determine the serial port first received number "OK!+ carriage return line feed +>"     判断串口第一个收到的数“OK!+回车换行+>”
                        d1 = -1000
                    Else
                        byteTemp(0) = byteAll(i * 4)
                        byteTemp(1) = byteAll(i * 4 + 1)
                        byteTemp(2) = byteAll(i * 4 + 2)
                        byteTemp(3) = byteAll(i * 4 + 3)
                        ' BitConverter reads the four bytes in the machine's byte order as a
                        ' single-precision float.
                        d1 = BitConverter.ToSingle(byteTemp, 0) 'Change the byte type  数据的byte类型的转换
                    End If
                    ' On the marker it returns before updating intLastPlot, so these groups are
                    ' not marked as handled.
                    If d1 = -1000 Then Return d1
                    ' In panel command 1, values alternate between path 1 and path 2 and are
                    ' counted in intNOne(0) and intNOne(1). intXNum grows once per pair, so four
                    ' values starting on path 1 give counts of 2 and 2 and add 2 to intXNum.
                    If intPnlCommand = 1 Then 
                        If intPath = 1 Then intNOne(0) += 1
                        If intPath = 2 Then intNOne(1) += 1
                        If intPath = 1 Then
                            intPath = 2
                        Else
                            intPath = 1
                            intXNum += 1 
                        End If
                    End If
                Next
                ' The next call resumes at the group after intP.
                rsPort.intLastPlot = intP
            End If
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
        End Try
    End Function
    'Read analytic data 解析数据读取
    Public Function f_dGetData(ByVal k As Integer, ByVal src() As Byte) As Double
        Dim d1 As Double
        Dim btAS(3) As Byte
        If src(k * 4) = Asc("O") And src(k * 4 + 1) = Asc("K") And src(k * 4 + 2) = Asc("!") And src(k * 4 + 3) = Asc(vbCr) And src(k * 4 + 4) = Asc(vbLf) And src(k * 4 + 5) = Asc(">") Then
            d1 = -1000
        Else
            btAS(0) = src(k * 4)
            btAS(1) = src(k * 4 + 1)
            btAS(2) = src(k * 4 + 2)
            btAS(3) = src(k * 4 + 3)
            d1 = BitConverter.ToSingle(btAS, 0)
        End If
        Return d1
    End Function
    'Error causes the operation of      错误引起的操作
    Public Sub ErrorToSet()
        Try
            MINMAXMODEON.Text = "MinMaxModeOn"
            ShieldControl()
            btnRef.Enabled = False 
            btnDisptoRef.Enabled = False 
            txtRef.Enabled = False 
            MINMAXMODEON.Enabled = False 
            RESETMINMAX.Enabled = False 
            cboUnit.Enabled = False 
            btnSetUnit.Enabled = False 
            timerGetPower.Enabled = False 
            ' The log is closed with its timer, so no later tick is needed to keep its rows
            If swPower IsNot Nothing Then swPower.Close()
            timerProDatas.Enabled = False 
            blnJudge = False 
            ' The port is closed only when it is open, so this can run after a connection has
            ' already dropped.
            If rsPort.IsOpenPort() Then
                rsPort.ClosePort() 
            End If
            intTsslCount = 1
            blnFirstSweep = True 
            cboComPort.Enabled = True
            cboBaudRate.Enabled = True 
            If intLanguage = 0 Then
                btnConnect.Text = "Connect" 
            Else
                btnConnect.Text = "连接"
            End If
            btnConnect.Enabled = True 
            pnlData.Enabled = False 
            blnOK = False
            ' A hidden form is shown again, so the user can see the reset state.
            If Me.Visible Then
                Me.Focus() 
            Else
                Me.Show() 
            End If
        Catch ex As Exception
            If intLanguage = 0 Then
                MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
            Else
                MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
            End If
        End Try
    End Sub
    'X closes the control and WinForm until the polar scan close 
    '关闭控件，还有WinForm单极扫描关闭X
    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Me.Visible = False 
            e.Cancel = True
            MINMAXMODEON.Text = "MinMaxModeon"
            btnSweepOut.Text = "开始扫描"
            btnSweep.Text = "开始扫描"
            chkRepeate.Checked = False
        Catch ex As Exception
            If intLanguage = 0 Then
                MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
            Else
                MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
            End If
        End Try
    End Sub
    'Zero 1PM
    Private Sub btnZero1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero1.Click
        ' i defaults to 1, and is set from the first digit of the button's name, for example
        ' "btnZero1" gives 1; a name with no digit makes CInt throw.
        Dim btn As Windows.Forms.Button
        Dim i As Integer = 1
        Try
            btn = sender
            i = CInt(System.Text.RegularExpressions.Regex.Match(btn.Name, "\d").Value)
            intZero = i
            If intLanguage = 0 Then
                ' Cancelling the prompt returns before any command is sent or any control is
                ' shielded.
                If MessageBox.Show("Ensure no light input to Optical Head " & i & "!", "Prompt", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Else
                If MessageBox.Show("请确认光探头" & i & "无光线进入！", "提示", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then Exit Sub
            End If
            ShieldControl()
            ' dStart and itN are set right after the zero command, and only then is timerZero
            ' enabled.
            SendAndReadAndWrite("METER:POW1:ZERO", 1, 5)
            itN = 1
            dStart = Now
            timerZero.Enabled = True
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString & vbCrLf & ex.Message, "错误")
                End If
            End If
        End Try
    End Sub
End Class
