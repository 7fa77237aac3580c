' Sets up the power plot and connects the form to a meter over a serial port. Form1_Load builds
' twenty curves, lists the system's serial ports and reads the last used port from a per-user
' registry key. If a port was saved, it connects to it at once through btnConnect_Click.
' btnConnect_Click calls OpenPort, which opens the port and checks the meter with "*IDN?". The
' flags blnOpen, blnPlayTheBox, blnOK and blnJudge are shared across these methods and decide when
' dialogs appear and when readings are judged.
Imports System.IO.Ports
Imports ZedGraph
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Me.Text + " RalraVik  Optical Power Meter v" + My.Application.Info.Version.ToString()
        myPane = Zedgraphcontrol1.GraphPane                                 '实例化图形控件
        With myPane
            .XAxis.MajorGrid.IsVisible = True                               '网格
            .XAxis.MajorGrid.Color = Color.Gray
            .YAxis.MajorGrid.IsVisible = True
            .YAxis.MajorGrid.Color = Color.Gray
        End With
        LGD = myPane.Legend
        ' Each curve in myLine, from 0 to 19, is bound to its own point list with an empty legend
        ' label, so adding points to a list changes that curve.
        myLine(0) = myPane.AddCurve("", v1List, Color.Red, SymbolType.Circle)
        myLine(1) = myPane.AddCurve("", v2List, Color.Blue, SymbolType.Circle)
        myLine(2) = myPane.AddCurve("", v3list, Color.Green, SymbolType.Circle)
        myLine(3) = myPane.AddCurve("", v4List, Color.Orange, SymbolType.Circle)
        myLine(4) = myPane.AddCurve("", v5List, Color.GreenYellow, SymbolType.Circle)
        myLine(5) = myPane.AddCurve("", v6List, Color.Honeydew, SymbolType.Circle)
        myLine(6) = myPane.AddCurve("", v7list, Color.HotPink, SymbolType.Circle)
        myLine(7) = myPane.AddCurve("", v8list, Color.Purple, SymbolType.Circle)
        myLine(8) = myPane.AddCurve("", v9list, Color.IndianRed, SymbolType.Circle)
        myLine(9) = myPane.AddCurve("", v10list, Color.Indigo, SymbolType.Circle)
        myLine(10) = myPane.AddCurve("", v11List, Color.Ivory, SymbolType.Circle)
        myLine(11) = myPane.AddCurve("", v12List, Color.Khaki, SymbolType.Circle)
        myLine(12) = myPane.AddCurve("", v13list, Color.Lavender, SymbolType.Circle)
        myLine(13) = myPane.AddCurve("", v14List, Color.LavenderBlush, SymbolType.Circle)
        myLine(14) = myPane.AddCurve("", v15List, Color.LawnGreen, SymbolType.Circle)
        myLine(15) = myPane.AddCurve("", v16List, Color.LemonChiffon, SymbolType.Circle)
        myLine(16) = myPane.AddCurve("", v17list, Color.LightBlue, SymbolType.Circle)
        myLine(17) = myPane.AddCurve("", v18list, Color.LightCoral, SymbolType.Circle)
        myLine(18) = myPane.AddCurve("", v19list, Color.LightCyan, SymbolType.Circle)
        myLine(19) = myPane.AddCurve("", v20list, Color.LightCoral, SymbolType.Circle)


        ' The upper bound must match the twenty myLine entries filled above, or Symbol will be
        ' reached on a curve that was never created.
        For z As Integer = 0 To 19
            myLine(z).Symbol.Size = 10
        Next

        Try
            btnMerge.Enabled = False '除最大最小值打开以外 其他都屏蔽
            chkGearSweep_CheckedChanged(sender, e)
            Lab3.Text = "P1"

            grbPMMAXMIN.Visible = False
            TempPM.Location = New Point(6, 94)

            With myPane

                .XAxis.Scale.MaxAuto = True
                .XAxis.Scale.MinAuto = True
                .YAxis.Scale.MaxAuto = True
                .YAxis.Scale.MinAuto = True

            End With
            ' After the replacement the command sent is "METER:POW1:RANGE:AUTO 1".
            SendAndReadAndWrite("METER:POW1:RANGE:AUTO #".Replace("#", 1), 0, 5)
            ShieldControl()
            ClearAndCreateScopeZed(Zedgraphcontrol1, "Tilt", "点数", 1, 100, "功率值", -100, 12, 1, False)
            InitDirectoryAndFileNames()
            btnSave1.Enabled = False
            btnSave2.Enabled = False
            Dim strList As String()
            strList = IO.Ports.SerialPort.GetPortNames()
            Dim strItem As String
            cboComPort.Items.Clear()
            For Each strItem In strList
                cboComPort.Items.Add(strItem)
            Next
            cboBaudRate.Text = 115200
            ' The key is opened writable. If it is missing, each level is created in turn and the
            ' key is reopened, so regKey always ends up writable for the SetValue in
            ' btnConnect_Click. On that first run strComPort is not read and keeps its prior
            ' value.
            regKey = Registry.CurrentUser.OpenSubKey("Software\GalviRix\U_0604", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.OpenSubKey("Software", True)
                regKey.CreateSubKey("GalviRix").Close()
                regKey.Close()
                regKey = Registry.CurrentUser.OpenSubKey("Software\GalviRix", True)
                regKey.CreateSubKey("U_0604").Close()
                regKey.Close()
                regKey = Registry.CurrentUser.OpenSubKey("Software\GalviRix\U_0604", True)
            Else
                ' "None" comes back when no port was ever saved, and it counts as no saved port
                ' below.
                strComPort = regKey.GetValue("ComPort", "None")
            End If
            btnLanguage_Click(sender, e)
            ' The English caption is set whatever the language, and btnConnect_Click accepts
            ' either caption, so a connect at startup still takes the connect branch.
            btnConnect.Text = "Connect"
            If Not blnOK Then
                ' With no ports listed, the box stays empty and startup goes on.
                If strComPort = "None" Or strComPort = "" Then
                    If cboComPort.Items.Count > 0 Then cboComPort.SelectedIndex = 0
                Else
                    cboComPort.Text = strComPort
                End If
                ' Connects only when a port was saved. For example, a saved "COM3" is shown in the
                ' box and then opened by btnConnect_Click.
                If Not (strComPort = "None") And Not (strComPort = "") Then
                    btnConnect_Click(sender, e)
                End If
            End If
            ' OpenPort shows its failure dialogs only while blnOpen is True, and here it becomes
            ' True only after the startup connect attempt.
            blnOpen = True
            timerRbtn.Enabled = True
        Catch ex As Exception
            ' Only the first error is shown, because the flag is cleared here. A later successful
            ' connect sets it again.
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString + vbCrLf + ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString + vbCrLf + ex.Message, "错误")
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Works as a one-shot: the first tick sets blnJudge and then turns the timer off.
    ''' </summary>
    Private Sub timerRbtn_Tick(sender As System.Object, e As System.EventArgs) Handles timerRbtn.Tick
        blnJudge = True
        timerRbtn.Enabled = False
    End Sub

    Private Sub btnConnect_Click(sender As System.Object, e As System.EventArgs) Handles btnConnect.Click


        Try
            ' The button's caption decides the direction: Connect or 连接 opens the port, and any
            ' other caption closes it.
            If btnConnect.Text = "Connect" Or btnConnect.Text = "连接" Then
                If OpenPort() = True Then
                    chkRepeate.Checked = False
                    intRepeate = 0
                    ' Turns error dialogs back on for this session after an earlier error turned
                    ' them off.
                    blnPlayTheBox = True
                    ShieldControl()
                    If intLanguage = 0 Then
                        btnConnect.Text = "Disconnect"
                    Else
                        btnConnect.Text = "断开"
                    End If
                    cboComPort.Enabled = False
                    cboBaudRate.Enabled = False
                    pnlData.Enabled = True

                    ' The port is saved only after OpenPort succeeds, so the next Form1_Load
                    ' connects to a port that answered.
                    regKey.SetValue("ComPort", cboComPort.Text)
                    ' When GetDatas fails, this exits with the port open and the caption already
                    ' showing Disconnect, but blnOK and the controls below stay unset.
                    If Not (GetDatas() = True) Then Exit Sub

                    txtLaserWL.Text = Format(dblWave, "F3")
                    txtLaserWL.ForeColor = Color.Blue
                    txtAvg.Text = strAvg
                    txtAvg.ForeColor = Color.Blue
                    TempPM.Text = strPowerAll
                    blnOK = True
                    ' During the connect from Form1_Load, blnOpen is still False, so blnJudge is
                    ' set later by timerRbtn instead.
                    If blnOpen Then
                        blnJudge = True
                    End If
                    ActivationControl()
                    txtLaserWL.Enabled = True
                    txtAvg.Enabled = True
                    btnReadPower.Enabled = True
                    btnZero1.Enabled = True

                    grbMode.Enabled = True
                End If
            Else

                ' Disconnect branch: the port is closed and ErrorToSet is called.
                rsPort.ClosePort()
                ErrorToSet()
            End If


        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString + vbCrLf + ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString + vbCrLf + ex.Message, "错误")
                End If
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Returns True only when the port opens and "*IDN?" gets a reply that is not empty. Every
    ''' failure, including exceptions, returns False.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            Dim strReturnID As String = "", strReturnSet As String = ""
            If Not (cboComPort.Text = "None") And Not (cboComPort.Text = "") Then
                ' A blank or negative baud rate falls back to 115200. Text that is not a number
                ' makes CDbl throw, which the Catch turns into False.
                If cboBaudRate.Text = "" OrElse CDbl(cboBaudRate.Text) < 0 Then
                    cboBaudRate.Text = "115200"
                End If
                rsPort.SetPort(cboComPort.Text, CInt(cboBaudRate.Text))
                If Not rsPort.OpenPort Then
                    If blnOpen Then
                        If intLanguage = 0 Then
                            MessageBox.Show(rsPort.strPortName & " open failed.  It may be used.  Please check then try again!", "Prompt")
                        Else
                            MessageBox.Show(rsPort.strPortName & "打开失败。它可能已被使用，请重新选择！", "提示")
                        End If

                    End If
                    Return (False)
                End If
                ' The ID reply is shown in the status bar with ">", CR and LF removed. For
                ' example, ">ID1" followed by CR LF shows as "ID1".
                strReturnID = SendAndReadAndWrite("*IDN?", 0, 5)
                ToolStripStatusLabel1.Text = strReturnID.Replace(">", "").Replace(vbCr, "").Replace(vbLf, "")
                ' The reply to the scan-mode command is stored but never checked.
                strReturnSet = SendAndReadAndWrite("METER:SCANMODE 0", 0, 5)
                Application.DoEvents()
                ' An empty ID reply means the port opened but no meter answered, so the port is
                ' closed again before False is returned.
                If "" = strReturnID Then
                    If rsPort.IsOpenPort Then
                        rsPort.ClosePort()
                    End If
                    If blnOpen Then
                        If intLanguage = 0 Then
                            MessageBox.Show("Can't open " + rsPort.strPortName + "!", "Prompt")
                        Else
                            MessageBox.Show("无法打开" + rsPort.strPortName + "！", "提示")
                        End If
                    End If
                    Return (False)


                Else
                    Return (True)
                End If
            Else
                If intLanguage = 0 Then
                    MessageBox.Show("Please choose the port!", "Prompt")
                Else
                    MessageBox.Show("请选择串口！", "提示")
                End If
                Return (False)

            End If
        Catch ex As Exception
            If blnPlayTheBox Then
                blnPlayTheBox = False
                ErrorToSet()
                If intLanguage = 0 Then
                    MessageBox.Show(ex.ToString + vbCrLf + ex.Message, "Error")
                Else
                    MessageBox.Show(ex.ToString + vbCrLf + ex.Message, "错误")
                End If
            End If
            Return (False)
        End Try

    End Function
End Class
