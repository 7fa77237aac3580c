Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The button offers the other language: "English" switches to English (intLanguage 0) and
    ''' then reads 中文. A caption that carries a state keeps it, so Disconnect becomes 断开.
    ''' </summary>
    Private Sub btnLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLanguage.Click
        Try
            If btnLanguage.Text = "English" Then
                intLanguage = 0
                btnLanguage.Text = "中文"
            Else
                intLanguage = 1
                btnLanguage.Text = "English"
            End If
            ' English, then 中文; a control takes the caption of the pair that it shows now
            Dim objCaptions()() As Object = {
                New Object() {btnConnect, "Connect", "连接"}, New Object() {btnConnect, "Disconnect", "断开"},
                New Object() {btnSweep, "Start Sweep", "开始扫描"}, New Object() {btnSweep, "Stop Sweep", "停止扫描"},
                New Object() {btnSweepOut, "Start Sweep", "开始扫描"}, New Object() {btnSweepOut, "Stop Sweep", "停止扫描"},
                New Object() {btnModeChange, "Trig", "触发"}, New Object() {btnModeChange, "Start", "软件"},
                New Object() {btnZero1, "Zero", "清零"},
                New Object() {btnScope1, "Scope1", "范围1"}, New Object() {btnScope2, "Scope2", "范围2"},
                New Object() {btnScope3, "Scope3", "范围3"}, New Object() {btnScope4, "Scope4", "范围4"},
                New Object() {lblComPort, "ComPort：", "串口："}, New Object() {Label5, "Baud：", "波特率："},
                New Object() {btnReadPower, "Read Power", "读取功率"}, New Object() {chkRepeate, "Repeated reading", "重复读取"},
                New Object() {chkSaveLog, "Save", "保存"}, New Object() {btnDisptoRef, "DISP to REF", "显示值设为参考"},
                New Object() {btnRef, "Ref", "参考"}, New Object() {lblComAVG, "    AVE：", "  平均："},
                New Object() {lblComWL, "  WL (nm)：", "波长(nm)："}, New Object() {Label2, "UNIT：", "单位："},
                New Object() {Label10, "PulseLevel：", "脉冲电平："}, New Object() {btnSetWL, "SetWave", "设波长"},
                New Object() {btnSetAVG, "SetAVG", "设平均"}, New Object() {btnSetUnit, "SetUNIT", "设单位"},
                New Object() {btnSetPulse, "SetPulseLevel", "设脉冲"},
                New Object() {GroupBox9, "External Trigger Sweep", "外触发扫描模式"}, New Object() {Label9, "Trig Source:", "触发源:"},
                New Object() {Label8, "Avg Time", "平均时间"}, New Object() {Label1, "Avg Time", "平均时间"},
                New Object() {btnSave1, "Save Data", "保存数据"}, New Object() {btnSave2, "Save Data", "保存数据"},
                New Object() {GroupBox8, "Software Start", "软件启动模式"}, New Object() {chkSave2, "Auto Save", "自动保存"},
                New Object() {Label7, "Points", "点数设置"}, New Object() {GrbGear, "Range Sweep", "范围扫描模式"},
                New Object() {chkGearSweep, "Select", "选择"}, New Object() {btnMerge, "Merge", "合并"},
                New Object() {GroupBox1, "Open File", "打开文件"}, New Object() {btnOpenFile, "Open File", "打开文件"},
                New Object() {GroupBox2, "Chart", "图像"}, New Object() {btnScopeMax, "Max Chart", "图像最大化"}}
            For Each objPair As Object() In objCaptions
                If objPair(0).Text = objPair(1) Or objPair(0).Text = objPair(2) Then objPair(0).Text = objPair(1 + intLanguage)
            Next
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

    '设定波长 Set the wavelength as Enter in the box does
    Private Sub btnSetWL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetWL.Click
        txtLaserWL_KeyDown(txtLaserWL, New KeyEventArgs(Keys.Enter))
    End Sub

    '设定平均 Set the averaging as Enter in the box does
    Private Sub btnSetAVG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetAVG.Click
        txtAvg_KeyDown(txtAvg, New KeyEventArgs(Keys.Return))
    End Sub

    '设定参考值 Enter does what Ref does
    Private Sub txtRef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRef.KeyDown
        If e.KeyCode = Keys.Enter Then btnRef_Click(btnRef, e)
    End Sub

    ''' <summary>
    ''' Enter sets the averaging time of the scan mode that the box's name gives (txtMode1AVG is
    ''' mode 1) and shows the value read back, the way GetDatas reads it.
    ''' </summary>
    Private Sub txtModeAVG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMode1AVG.KeyDown, txtMode2AVG.KeyDown
        Try
            If (e.KeyCode = Keys.Return) Then
                Dim txt As TextBox = sender
                Dim strMode As String = Regex.Match(txt.Name, "\d").Value
                ShieldControl()
                SendAndReadAndWrite("METER:SCANMODE " & strMode)
                SendAndReadAndWrite("meter:AVE #".Replace("#", txt.Text))
                strAvg = SendAndReadAndWrite("meter:AVE ?").Replace(vbNewLine, "").Replace(">", "")
                SendAndReadAndWrite("METER:SCANMODE 0")
                txt.Text = strAvg
                txt.ForeColor = Color.Blue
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

    ''' <summary>
    ''' Ranges 0 to 2 for 范围1 to 范围3, as btnSetGear3_Click does for 范围4: the digit in the
    ''' button's name is the range plus one.
    ''' </summary>
    Private Sub btnScope1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScope1.Click, btnScope2.Click, btnScope3.Click
        Dim btn As Button = sender
        Dim intGear As Integer = CInt(Regex.Match(btn.Name, "\d").Value) - 1
        SendAndReadAndWrite("METER:POW1:RANGE #".Replace("#", intGear), 0, 5)

        btnScope1.ForeColor = Color.Black
        btnScope2.ForeColor = Color.Black
        btnScope3.ForeColor = Color.Black
        btnScope4.ForeColor = Color.Black
        btn.ForeColor = Color.Red
        If btnModeChange.Text = "触发" Or btnModeChange.Text = "Trig" Then
            btnSweepOut_Click(sender, e)
        Else
            btnSweep_Click(sender, e)
        End If
    End Sub

    '打开文件 Plot a "Points,Power(dBm)" file saved by a sweep
    Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
        Try
            OpenFileDialog.Filter = "CSV|*.csv"
            OpenFileDialog.InitialDirectory = strPathDatas
            If OpenFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim strLines() As String = File.ReadAllLines(OpenFileDialog.FileName)
            myLine(0).Clear()
            ' The first line holds the column names
            For i As Integer = 1 To strLines.Length - 1
                Dim strCells() As String = strLines(i).Split(","c)
                If strCells.Length > 1 Then myLine(0).AddPoint(Double.Parse(strCells(0)), Double.Parse(strCells(1)))
            Next
            myPane.Title.Text = OpenFileDialog.FileName
            myPane.XAxis.Scale.Max = Math.Max(myLine(0).Points.Count, 1)
            myPane.XAxis.Scale.MajorStep = (myPane.XAxis.Scale.Max - myPane.XAxis.Scale.Min) / 8
            Zedgraphcontrol1.AxisChange()
            Zedgraphcontrol1.Invalidate()
        Catch ex As Exception
            If intLanguage = 0 Then
                MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "Error")
            Else
                MessageBox.Show(ex.ToString & vbNewLine & ex.Message, "错误")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 图像最大化: the chart takes the room of grbFrom2 and a second click puts it back. cSize keeps
    ''' the chart's size while it is enlarged; the chart's bottom edge stays where it is.
    ''' </summary>
    Private Sub btnScopeMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScopeMax.Click
        If cSize.IsEmpty Then
            cSize = Zedgraphcontrol1.Size
            grbFrom2.Visible = False
            Zedgraphcontrol1.Bounds = Rectangle.FromLTRB(grbFrom2.Left, grbFrom2.Top, Zedgraphcontrol1.Right, Zedgraphcontrol1.Bottom)
        Else
            Zedgraphcontrol1.Bounds = New Rectangle(Zedgraphcontrol1.Left, Zedgraphcontrol1.Bottom - cSize.Height, cSize.Width, cSize.Height)
            cSize = Size.Empty
            grbFrom2.Visible = True
        End If
    End Sub

End Class
