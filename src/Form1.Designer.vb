Partial Class Form1
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.grbFrom2 = New System.Windows.Forms.GroupBox
        Me.btnLanguage = New System.Windows.Forms.Button
        Me.gbrMinMaxMode = New System.Windows.Forms.GroupBox
        Me.chkSaveLog = New System.Windows.Forms.CheckBox
        Me.btnReadPower = New System.Windows.Forms.Button
        Me.btnDisptoRef = New System.Windows.Forms.Button
        Me.chkRepeate = New System.Windows.Forms.CheckBox
        Me.btnRef = New System.Windows.Forms.Button
        Me.txtRef = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.RESETMINMAX = New System.Windows.Forms.Button
        Me.MINMAXMODEON = New System.Windows.Forms.Button
        Me.cboBaudRate = New System.Windows.Forms.ComboBox
        Me.grbShow = New System.Windows.Forms.GroupBox
        Me.grbPMMAXMIN = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PMMax = New System.Windows.Forms.Label
        Me.PMMin = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TempPM = New System.Windows.Forms.Label
        Me.lab3 = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.grbSet = New System.Windows.Forms.GroupBox
        Me.btnSetWL = New System.Windows.Forms.Button
        Me.btnSetAVG = New System.Windows.Forms.Button
        Me.btnSetUnit = New System.Windows.Forms.Button
        Me.lblComAVG = New System.Windows.Forms.Label
        Me.btnZero1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAvg = New System.Windows.Forms.TextBox
        Me.txtLaserWL = New System.Windows.Forms.TextBox
        Me.lblComWL = New System.Windows.Forms.Label
        Me.cboUnit = New System.Windows.Forms.ComboBox
        Me.btnConnect = New System.Windows.Forms.Button
        Me.lblComPort = New System.Windows.Forms.Label
        Me.cboComPort = New System.Windows.Forms.ComboBox
        Me.grbMode = New System.Windows.Forms.GroupBox
        Me.GrbGear = New System.Windows.Forms.GroupBox
        Me.btnModeChange = New System.Windows.Forms.Button
        Me.btnScope4 = New System.Windows.Forms.Button
        Me.btnScope2 = New System.Windows.Forms.Button
        Me.LabGear4 = New System.Windows.Forms.Label
        Me.btnScope3 = New System.Windows.Forms.Button
        Me.btnScope1 = New System.Windows.Forms.Button
        Me.btnMerge = New System.Windows.Forms.Button
        Me.LabGear3 = New System.Windows.Forms.Label
        Me.LabGear1 = New System.Windows.Forms.Label
        Me.chkGearSweep = New System.Windows.Forms.CheckBox
        Me.LabGear2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnScopeMax = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CB5 = New System.Windows.Forms.CheckBox
        Me.CB6 = New System.Windows.Forms.CheckBox
        Me.txtMode2AVG = New System.Windows.Forms.TextBox
        Me.btnSave2 = New System.Windows.Forms.Button
        Me.chkSave2 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPoint = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSweep = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.RBstart_Stop = New System.Windows.Forms.RadioButton
        Me.RBSart = New System.Windows.Forms.RadioButton
        Me.RBStep = New System.Windows.Forms.RadioButton
        Me.txtMode1AVG = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnSave1 = New System.Windows.Forms.Button
        Me.btnSweepOut = New System.Windows.Forms.Button
        Me.timerZero = New System.Windows.Forms.Timer(Me.components)
        Me.timerProDatas = New System.Windows.Forms.Timer(Me.components)
        Me.timerGetPower = New System.Windows.Forms.Timer(Me.components)
        Me.timerRbtn = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Zedgraphcontrol1 = New ZedGraph.ZedGraphControl
        Me.Zedfresh = New System.Windows.Forms.Timer(Me.components)
        Me.CboPulse = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnSetPulse = New System.Windows.Forms.Button
        Me.grbFrom2.SuspendLayout()
        Me.gbrMinMaxMode.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grbShow.SuspendLayout()
        Me.grbPMMAXMIN.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.grbSet.SuspendLayout()
        Me.grbMode.SuspendLayout()
        Me.GrbGear.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbFrom2
        '
        Me.grbFrom2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbFrom2.Controls.Add(Me.btnLanguage)
        Me.grbFrom2.Controls.Add(Me.gbrMinMaxMode)
        Me.grbFrom2.Controls.Add(Me.Label5)
        Me.grbFrom2.Controls.Add(Me.GroupBox4)
        Me.grbFrom2.Controls.Add(Me.cboBaudRate)
        Me.grbFrom2.Controls.Add(Me.grbShow)
        Me.grbFrom2.Controls.Add(Me.pnlData)
        Me.grbFrom2.Controls.Add(Me.btnConnect)
        Me.grbFrom2.Controls.Add(Me.lblComPort)
        Me.grbFrom2.Controls.Add(Me.cboComPort)
        Me.grbFrom2.Location = New System.Drawing.Point(7, 8)
        Me.grbFrom2.Name = "grbFrom2"
        Me.grbFrom2.Size = New System.Drawing.Size(1010, 299)
        Me.grbFrom2.TabIndex = 1
        Me.grbFrom2.TabStop = False
        '
        'btnLanguage
        '
        Me.btnLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnLanguage.Location = New System.Drawing.Point(291, 10)
        Me.btnLanguage.Name = "btnLanguage"
        Me.btnLanguage.Size = New System.Drawing.Size(75, 20)
        Me.btnLanguage.TabIndex = 78
        Me.btnLanguage.Text = "English"
        Me.btnLanguage.UseVisualStyleBackColor = True
        '
        'gbrMinMaxMode
        '
        Me.gbrMinMaxMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.gbrMinMaxMode.Controls.Add(Me.chkSaveLog)
        Me.gbrMinMaxMode.Controls.Add(Me.btnReadPower)
        Me.gbrMinMaxMode.Controls.Add(Me.btnDisptoRef)
        Me.gbrMinMaxMode.Controls.Add(Me.chkRepeate)
        Me.gbrMinMaxMode.Controls.Add(Me.btnZero1)
        Me.gbrMinMaxMode.Controls.Add(Me.btnRef)
        Me.gbrMinMaxMode.Controls.Add(Me.txtRef)
        Me.gbrMinMaxMode.Location = New System.Drawing.Point(268, 52)
        Me.gbrMinMaxMode.Name = "gbrMinMaxMode"
        Me.gbrMinMaxMode.Size = New System.Drawing.Size(133, 224)
        Me.gbrMinMaxMode.TabIndex = 77
        Me.gbrMinMaxMode.TabStop = False
        '
        'chkSaveLog
        '
        Me.chkSaveLog.AutoSize = True
        Me.chkSaveLog.Location = New System.Drawing.Point(7, 96)
        Me.chkSaveLog.Name = "chkSaveLog"
        Me.chkSaveLog.Size = New System.Drawing.Size(48, 16)
        Me.chkSaveLog.TabIndex = 61
        Me.chkSaveLog.Text = "Save"
        Me.chkSaveLog.UseVisualStyleBackColor = True
        '
        'btnReadPower
        '
        Me.btnReadPower.Location = New System.Drawing.Point(6, 17)
        Me.btnReadPower.Name = "btnReadPower"
        Me.btnReadPower.Size = New System.Drawing.Size(111, 48)
        Me.btnReadPower.TabIndex = 52
        Me.btnReadPower.Text = "Read Power"
        Me.btnReadPower.UseVisualStyleBackColor = True
        '
        'btnDisptoRef
        '
        Me.btnDisptoRef.Location = New System.Drawing.Point(6, 149)
        Me.btnDisptoRef.Name = "btnDisptoRef"
        Me.btnDisptoRef.Size = New System.Drawing.Size(121, 33)
        Me.btnDisptoRef.TabIndex = 60
        Me.btnDisptoRef.Text = "DISP to REF"
        Me.btnDisptoRef.UseVisualStyleBackColor = True
        '
        'chkRepeate
        '
        Me.chkRepeate.AutoSize = True
        Me.chkRepeate.Checked = True
        Me.chkRepeate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRepeate.Location = New System.Drawing.Point(7, 74)
        Me.chkRepeate.Name = "chkRepeate"
        Me.chkRepeate.Size = New System.Drawing.Size(120, 16)
        Me.chkRepeate.TabIndex = 55
        Me.chkRepeate.Text = "Repeated reading"
        Me.chkRepeate.UseVisualStyleBackColor = True
        '
        'btnRef
        '
        Me.btnRef.Location = New System.Drawing.Point(98, 119)
        Me.btnRef.Name = "btnRef"
        Me.btnRef.Size = New System.Drawing.Size(32, 23)
        Me.btnRef.TabIndex = 59
        Me.btnRef.Text = "Ref"
        Me.btnRef.UseVisualStyleBackColor = True
        Me.btnRef.Visible = False
        '
        'txtRef
        '
        Me.txtRef.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtRef.ForeColor = System.Drawing.Color.Blue
        Me.txtRef.Location = New System.Drawing.Point(6, 120)
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(82, 21)
        Me.txtRef.TabIndex = 58
        Me.txtRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtRef.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(43, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Baud："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.RESETMINMAX)
        Me.GroupBox4.Controls.Add(Me.MINMAXMODEON)
        Me.GroupBox4.Location = New System.Drawing.Point(15, 55)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(239, 71)
        Me.GroupBox4.TabIndex = 76
        Me.GroupBox4.TabStop = False
        '
        'RESETMINMAX
        '
        Me.RESETMINMAX.Location = New System.Drawing.Point(124, 16)
        Me.RESETMINMAX.Name = "RESETMINMAX"
        Me.RESETMINMAX.Size = New System.Drawing.Size(106, 49)
        Me.RESETMINMAX.TabIndex = 67
        Me.RESETMINMAX.Text = "ReSetMinMax"
        Me.RESETMINMAX.UseVisualStyleBackColor = True
        '
        'MINMAXMODEON
        '
        Me.MINMAXMODEON.Location = New System.Drawing.Point(7, 14)
        Me.MINMAXMODEON.Name = "MINMAXMODEON"
        Me.MINMAXMODEON.Size = New System.Drawing.Size(104, 51)
        Me.MINMAXMODEON.TabIndex = 66
        Me.MINMAXMODEON.Text = "MinMaxModeOn"
        Me.MINMAXMODEON.UseVisualStyleBackColor = True
        '
        'cboBaudRate
        '
        Me.cboBaudRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cboBaudRate.FormattingEnabled = True
        Me.cboBaudRate.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200", "230400"})
        Me.cboBaudRate.Location = New System.Drawing.Point(97, 34)
        Me.cboBaudRate.Name = "cboBaudRate"
        Me.cboBaudRate.Size = New System.Drawing.Size(73, 20)
        Me.cboBaudRate.TabIndex = 62
        '
        'grbShow
        '
        Me.grbShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.grbShow.Controls.Add(Me.grbPMMAXMIN)
        Me.grbShow.Controls.Add(Me.TempPM)
        Me.grbShow.Controls.Add(Me.lab3)
        Me.grbShow.Location = New System.Drawing.Point(407, 10)
        Me.grbShow.Name = "grbShow"
        Me.grbShow.Size = New System.Drawing.Size(597, 266)
        Me.grbShow.TabIndex = 75
        Me.grbShow.TabStop = False
        '
        'grbPMMAXMIN
        '
        Me.grbPMMAXMIN.Controls.Add(Me.Label3)
        Me.grbPMMAXMIN.Controls.Add(Me.PMMax)
        Me.grbPMMAXMIN.Controls.Add(Me.PMMin)
        Me.grbPMMAXMIN.Controls.Add(Me.Label4)
        Me.grbPMMAXMIN.Location = New System.Drawing.Point(6, 179)
        Me.grbPMMAXMIN.Name = "grbPMMAXMIN"
        Me.grbPMMAXMIN.Size = New System.Drawing.Size(585, 83)
        Me.grbPMMAXMIN.TabIndex = 74
        Me.grbPMMAXMIN.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 33)
        Me.Label3.TabIndex = 69
        Me.Label3.Text = "Pmin："
        '
        'PMMax
        '
        Me.PMMax.AutoSize = True
        Me.PMMax.Font = New System.Drawing.Font("宋体", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PMMax.Location = New System.Drawing.Point(147, 46)
        Me.PMMax.Name = "PMMax"
        Me.PMMax.Size = New System.Drawing.Size(32, 33)
        Me.PMMax.TabIndex = 73
        Me.PMMax.Text = "0"
        '
        'PMMin
        '
        Me.PMMin.AutoSize = True
        Me.PMMin.Font = New System.Drawing.Font("宋体", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PMMin.Location = New System.Drawing.Point(146, 8)
        Me.PMMin.Name = "PMMin"
        Me.PMMin.Size = New System.Drawing.Size(32, 33)
        Me.PMMin.TabIndex = 72
        Me.PMMin.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 33)
        Me.Label4.TabIndex = 70
        Me.Label4.Text = "Pmax："
        '
        'TempPM
        '
        Me.TempPM.AutoSize = True
        Me.TempPM.Font = New System.Drawing.Font("Times New Roman", 80.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TempPM.ForeColor = System.Drawing.Color.DarkGreen
        Me.TempPM.Location = New System.Drawing.Point(6, 94)
        Me.TempPM.Name = "TempPM"
        Me.TempPM.Size = New System.Drawing.Size(591, 122)
        Me.TempPM.TabIndex = 71
        Me.TempPM.Text = "-26.365dBm"
        '
        'lab3
        '
        Me.lab3.AutoSize = True
        Me.lab3.Font = New System.Drawing.Font("宋体", 20.0!)
        Me.lab3.Location = New System.Drawing.Point(13, 15)
        Me.lab3.Name = "lab3"
        Me.lab3.Size = New System.Drawing.Size(80, 27)
        Me.lab3.TabIndex = 68
        Me.lab3.Text = "△P："
        '
        'pnlData
        '
        Me.pnlData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlData.Controls.Add(Me.grbSet)
        Me.pnlData.Enabled = False
        Me.pnlData.Location = New System.Drawing.Point(6, 52)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(256, 233)
        Me.pnlData.TabIndex = 0
        '
        'grbSet
        '
        Me.grbSet.Controls.Add(Me.btnSetWL)
        Me.grbSet.Controls.Add(Me.btnSetAVG)
        Me.grbSet.Controls.Add(Me.btnSetPulse)
        Me.grbSet.Controls.Add(Me.btnSetUnit)
        Me.grbSet.Controls.Add(Me.Label10)
        Me.grbSet.Controls.Add(Me.lblComAVG)
        Me.grbSet.Controls.Add(Me.Label2)
        Me.grbSet.Controls.Add(Me.txtAvg)
        Me.grbSet.Controls.Add(Me.txtLaserWL)
        Me.grbSet.Controls.Add(Me.CboPulse)
        Me.grbSet.Controls.Add(Me.lblComWL)
        Me.grbSet.Controls.Add(Me.cboUnit)
        Me.grbSet.Location = New System.Drawing.Point(9, 83)
        Me.grbSet.Name = "grbSet"
        Me.grbSet.Size = New System.Drawing.Size(239, 141)
        Me.grbSet.TabIndex = 75
        Me.grbSet.TabStop = False
        '
        'btnSetWL
        '
        Me.btnSetWL.Location = New System.Drawing.Point(159, 47)
        Me.btnSetWL.Name = "btnSetWL"
        Me.btnSetWL.Size = New System.Drawing.Size(57, 20)
        Me.btnSetWL.TabIndex = 67
        Me.btnSetWL.Text = "SetWave"
        Me.btnSetWL.UseVisualStyleBackColor = True
        '
        'btnSetAVG
        '
        Me.btnSetAVG.Location = New System.Drawing.Point(159, 15)
        Me.btnSetAVG.Name = "btnSetAVG"
        Me.btnSetAVG.Size = New System.Drawing.Size(57, 20)
        Me.btnSetAVG.TabIndex = 66
        Me.btnSetAVG.Text = "SetAVG"
        Me.btnSetAVG.UseVisualStyleBackColor = True
        '
        'btnSetUnit
        '
        Me.btnSetUnit.Location = New System.Drawing.Point(159, 79)
        Me.btnSetUnit.Name = "btnSetUnit"
        Me.btnSetUnit.Size = New System.Drawing.Size(57, 20)
        Me.btnSetUnit.TabIndex = 65
        Me.btnSetUnit.Text = "SetUNIT"
        Me.btnSetUnit.UseVisualStyleBackColor = True
        '
        'lblComAVG
        '
        Me.lblComAVG.AutoSize = True
        Me.lblComAVG.Location = New System.Drawing.Point(20, 19)
        Me.lblComAVG.Name = "lblComAVG"
        Me.lblComAVG.Size = New System.Drawing.Size(59, 12)
        Me.lblComAVG.TabIndex = 56
        Me.lblComAVG.Text = "    AVE："
        Me.lblComAVG.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnZero1
        '
        Me.btnZero1.Location = New System.Drawing.Point(6, 191)
        Me.btnZero1.Name = "btnZero1"
        Me.btnZero1.Size = New System.Drawing.Size(111, 31)
        Me.btnZero1.TabIndex = 62
        Me.btnZero1.Text = "Zero"
        Me.btnZero1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "UNIT："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAvg
        '
        Me.txtAvg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtAvg.ForeColor = System.Drawing.Color.Blue
        Me.txtAvg.Location = New System.Drawing.Point(81, 15)
        Me.txtAvg.Name = "txtAvg"
        Me.txtAvg.Size = New System.Drawing.Size(72, 21)
        Me.txtAvg.TabIndex = 57
        Me.txtAvg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLaserWL
        '
        Me.txtLaserWL.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtLaserWL.ForeColor = System.Drawing.Color.Blue
        Me.txtLaserWL.Location = New System.Drawing.Point(81, 47)
        Me.txtLaserWL.Name = "txtLaserWL"
        Me.txtLaserWL.Size = New System.Drawing.Size(72, 21)
        Me.txtLaserWL.TabIndex = 51
        Me.txtLaserWL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblComWL
        '
        Me.lblComWL.AutoSize = True
        Me.lblComWL.Location = New System.Drawing.Point(8, 51)
        Me.lblComWL.Name = "lblComWL"
        Me.lblComWL.Size = New System.Drawing.Size(71, 12)
        Me.lblComWL.TabIndex = 50
        Me.lblComWL.Text = "  WL (nm)："
        Me.lblComWL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboUnit
        '
        Me.cboUnit.FormattingEnabled = True
        Me.cboUnit.Items.AddRange(New Object() {"dBm", "W", "dB"})
        Me.cboUnit.Location = New System.Drawing.Point(81, 79)
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(72, 20)
        Me.cboUnit.TabIndex = 63
        '
        'btnConnect
        '
        Me.btnConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnConnect.Location = New System.Drawing.Point(176, 10)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 21)
        Me.btnConnect.TabIndex = 48
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'lblComPort
        '
        Me.lblComPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblComPort.AutoSize = True
        Me.lblComPort.Location = New System.Drawing.Point(25, 15)
        Me.lblComPort.Name = "lblComPort"
        Me.lblComPort.Size = New System.Drawing.Size(59, 12)
        Me.lblComPort.TabIndex = 46
        Me.lblComPort.Text = "ComPort："
        Me.lblComPort.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboComPort
        '
        Me.cboComPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cboComPort.FormattingEnabled = True
        Me.cboComPort.Location = New System.Drawing.Point(98, 11)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(72, 20)
        Me.cboComPort.TabIndex = 47
        '
        'grbMode
        '
        Me.grbMode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.grbMode.Controls.Add(Me.GrbGear)
        Me.grbMode.Controls.Add(Me.GroupBox2)
        Me.grbMode.Controls.Add(Me.GroupBox1)
        Me.grbMode.Controls.Add(Me.GroupBox8)
        Me.grbMode.Controls.Add(Me.GroupBox9)
        Me.grbMode.Location = New System.Drawing.Point(12, 638)
        Me.grbMode.Name = "grbMode"
        Me.grbMode.Size = New System.Drawing.Size(1005, 100)
        Me.grbMode.TabIndex = 6
        Me.grbMode.TabStop = False
        '
        'GrbGear
        '
        Me.GrbGear.Controls.Add(Me.btnModeChange)
        Me.GrbGear.Controls.Add(Me.btnScope4)
        Me.GrbGear.Controls.Add(Me.btnScope2)
        Me.GrbGear.Controls.Add(Me.LabGear4)
        Me.GrbGear.Controls.Add(Me.btnScope3)
        Me.GrbGear.Controls.Add(Me.btnScope1)
        Me.GrbGear.Controls.Add(Me.btnMerge)
        Me.GrbGear.Controls.Add(Me.LabGear3)
        Me.GrbGear.Controls.Add(Me.LabGear1)
        Me.GrbGear.Controls.Add(Me.chkGearSweep)
        Me.GrbGear.Controls.Add(Me.LabGear2)
        Me.GrbGear.Location = New System.Drawing.Point(263, 12)
        Me.GrbGear.Name = "GrbGear"
        Me.GrbGear.Size = New System.Drawing.Size(159, 82)
        Me.GrbGear.TabIndex = 9
        Me.GrbGear.TabStop = False
        Me.GrbGear.Text = "范围扫描模式"
        '
        'btnModeChange
        '
        Me.btnModeChange.Location = New System.Drawing.Point(2, 29)
        Me.btnModeChange.Name = "btnModeChange"
        Me.btnModeChange.Size = New System.Drawing.Size(49, 24)
        Me.btnModeChange.TabIndex = 12
        Me.btnModeChange.Text = "触发"
        Me.btnModeChange.UseVisualStyleBackColor = True
        '
        'btnScope4
        '
        Me.btnScope4.Location = New System.Drawing.Point(107, 35)
        Me.btnScope4.Name = "btnScope4"
        Me.btnScope4.Size = New System.Drawing.Size(49, 23)
        Me.btnScope4.TabIndex = 11
        Me.btnScope4.Text = "范围4"
        Me.btnScope4.UseVisualStyleBackColor = True
        '
        'btnScope2
        '
        Me.btnScope2.Location = New System.Drawing.Point(107, 11)
        Me.btnScope2.Name = "btnScope2"
        Me.btnScope2.Size = New System.Drawing.Size(49, 23)
        Me.btnScope2.TabIndex = 10
        Me.btnScope2.Text = "范围2"
        Me.btnScope2.UseVisualStyleBackColor = True
        '
        'LabGear4
        '
        Me.LabGear4.AutoSize = True
        Me.LabGear4.Location = New System.Drawing.Point(129, 61)
        Me.LabGear4.Name = "LabGear4"
        Me.LabGear4.Size = New System.Drawing.Size(17, 12)
        Me.LabGear4.TabIndex = 7
        Me.LabGear4.Text = "●"
        '
        'btnScope3
        '
        Me.btnScope3.Location = New System.Drawing.Point(56, 35)
        Me.btnScope3.Name = "btnScope3"
        Me.btnScope3.Size = New System.Drawing.Size(49, 23)
        Me.btnScope3.TabIndex = 9
        Me.btnScope3.Text = "范围3"
        Me.btnScope3.UseVisualStyleBackColor = True
        '
        'btnScope1
        '
        Me.btnScope1.Location = New System.Drawing.Point(56, 11)
        Me.btnScope1.Name = "btnScope1"
        Me.btnScope1.Size = New System.Drawing.Size(49, 23)
        Me.btnScope1.TabIndex = 3
        Me.btnScope1.Text = "范围1"
        Me.btnScope1.UseVisualStyleBackColor = True
        '
        'btnMerge
        '
        Me.btnMerge.Location = New System.Drawing.Point(2, 54)
        Me.btnMerge.Name = "btnMerge"
        Me.btnMerge.Size = New System.Drawing.Size(49, 24)
        Me.btnMerge.TabIndex = 8
        Me.btnMerge.Text = "合并"
        Me.btnMerge.UseVisualStyleBackColor = True
        '
        'LabGear3
        '
        Me.LabGear3.AutoSize = True
        Me.LabGear3.Location = New System.Drawing.Point(104, 61)
        Me.LabGear3.Name = "LabGear3"
        Me.LabGear3.Size = New System.Drawing.Size(17, 12)
        Me.LabGear3.TabIndex = 6
        Me.LabGear3.Text = "●"
        '
        'LabGear1
        '
        Me.LabGear1.AutoSize = True
        Me.LabGear1.Location = New System.Drawing.Point(58, 61)
        Me.LabGear1.Name = "LabGear1"
        Me.LabGear1.Size = New System.Drawing.Size(17, 12)
        Me.LabGear1.TabIndex = 4
        Me.LabGear1.Text = "●"
        '
        'chkGearSweep
        '
        Me.chkGearSweep.AutoSize = True
        Me.chkGearSweep.Location = New System.Drawing.Point(3, 13)
        Me.chkGearSweep.Name = "chkGearSweep"
        Me.chkGearSweep.Size = New System.Drawing.Size(48, 16)
        Me.chkGearSweep.TabIndex = 0
        Me.chkGearSweep.Text = "选择"
        Me.chkGearSweep.UseVisualStyleBackColor = True
        '
        'LabGear2
        '
        Me.LabGear2.AutoSize = True
        Me.LabGear2.Location = New System.Drawing.Point(81, 61)
        Me.LabGear2.Name = "LabGear2"
        Me.LabGear2.Size = New System.Drawing.Size(17, 12)
        Me.LabGear2.TabIndex = 5
        Me.LabGear2.Text = "●"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnScopeMax)
        Me.GroupBox2.Location = New System.Drawing.Point(907, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(89, 83)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "图像"
        '
        'btnScopeMax
        '
        Me.btnScopeMax.Location = New System.Drawing.Point(9, 19)
        Me.btnScopeMax.Name = "btnScopeMax"
        Me.btnScopeMax.Size = New System.Drawing.Size(74, 50)
        Me.btnScopeMax.TabIndex = 5
        Me.btnScopeMax.Text = "图像最大化"
        Me.btnScopeMax.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox1.Controls.Add(Me.btnOpenFile)
        Me.GroupBox1.Location = New System.Drawing.Point(816, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(86, 83)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "打开文件"
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(6, 21)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(74, 50)
        Me.btnOpenFile.TabIndex = 4
        Me.btnOpenFile.Text = "打开文件"
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox8.Controls.Add(Me.CB5)
        Me.GroupBox8.Controls.Add(Me.CB6)
        Me.GroupBox8.Controls.Add(Me.txtMode2AVG)
        Me.GroupBox8.Controls.Add(Me.btnSave2)
        Me.GroupBox8.Controls.Add(Me.chkSave2)
        Me.GroupBox8.Controls.Add(Me.Label1)
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.txtPoint)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Controls.Add(Me.btnSweep)
        Me.GroupBox8.Location = New System.Drawing.Point(429, 11)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(380, 83)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "软件启动模式"
        '
        'CB5
        '
        Me.CB5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB5.AutoSize = True
        Me.CB5.Location = New System.Drawing.Point(296, 64)
        Me.CB5.Name = "CB5"
        Me.CB5.Size = New System.Drawing.Size(30, 16)
        Me.CB5.TabIndex = 8
        Me.CB5.Text = "5"
        Me.CB5.UseVisualStyleBackColor = True
        '
        'CB6
        '
        Me.CB6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB6.AutoSize = True
        Me.CB6.Location = New System.Drawing.Point(335, 64)
        Me.CB6.Name = "CB6"
        Me.CB6.Size = New System.Drawing.Size(30, 16)
        Me.CB6.TabIndex = 7
        Me.CB6.Text = "6"
        Me.CB6.UseVisualStyleBackColor = True
        '
        'txtMode2AVG
        '
        Me.txtMode2AVG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMode2AVG.Location = New System.Drawing.Point(296, 39)
        Me.txtMode2AVG.Name = "txtMode2AVG"
        Me.txtMode2AVG.Size = New System.Drawing.Size(69, 21)
        Me.txtMode2AVG.TabIndex = 3
        Me.txtMode2AVG.Text = "1ms"
        Me.txtMode2AVG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSave2
        '
        Me.btnSave2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave2.Location = New System.Drawing.Point(97, 45)
        Me.btnSave2.Name = "btnSave2"
        Me.btnSave2.Size = New System.Drawing.Size(75, 23)
        Me.btnSave2.TabIndex = 6
        Me.btnSave2.Text = "保存数据"
        Me.btnSave2.UseVisualStyleBackColor = True
        '
        'chkSave2
        '
        Me.chkSave2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSave2.AutoSize = True
        Me.chkSave2.Location = New System.Drawing.Point(99, 21)
        Me.chkSave2.Name = "chkSave2"
        Me.chkSave2.Size = New System.Drawing.Size(72, 16)
        Me.chkSave2.TabIndex = 5
        Me.chkSave2.Text = "自动保存"
        Me.chkSave2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(302, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "平均时间"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(207, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "1~10000"
        '
        'txtPoint
        '
        Me.txtPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPoint.Location = New System.Drawing.Point(180, 38)
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(100, 21)
        Me.txtPoint.TabIndex = 3
        Me.txtPoint.Text = "100"
        Me.txtPoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(205, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "点数设置"
        '
        'btnSweep
        '
        Me.btnSweep.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSweep.Location = New System.Drawing.Point(8, 21)
        Me.btnSweep.Name = "btnSweep"
        Me.btnSweep.Size = New System.Drawing.Size(75, 51)
        Me.btnSweep.TabIndex = 1
        Me.btnSweep.Text = "开始扫描"
        Me.btnSweep.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Controls.Add(Me.RBstart_Stop)
        Me.GroupBox9.Controls.Add(Me.RBSart)
        Me.GroupBox9.Controls.Add(Me.RBStep)
        Me.GroupBox9.Controls.Add(Me.txtMode1AVG)
        Me.GroupBox9.Controls.Add(Me.Label8)
        Me.GroupBox9.Controls.Add(Me.btnSave1)
        Me.GroupBox9.Controls.Add(Me.btnSweepOut)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(251, 83)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "外触发扫描模式"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 12)
        Me.Label9.TabIndex = 138
        Me.Label9.Text = "触发源:"
        '
        'RBstart_Stop
        '
        Me.RBstart_Stop.AutoSize = True
        Me.RBstart_Stop.Location = New System.Drawing.Point(165, 68)
        Me.RBstart_Stop.Name = "RBstart_Stop"
        Me.RBstart_Stop.Size = New System.Drawing.Size(83, 16)
        Me.RBstart_Stop.TabIndex = 136
        Me.RBstart_Stop.Text = "Start-Stop"
        Me.RBstart_Stop.UseVisualStyleBackColor = True
        '
        'RBSart
        '
        Me.RBSart.AutoSize = True
        Me.RBSart.Location = New System.Drawing.Point(108, 68)
        Me.RBSart.Name = "RBSart"
        Me.RBSart.Size = New System.Drawing.Size(53, 16)
        Me.RBSart.TabIndex = 137
        Me.RBSart.Text = "Start"
        Me.RBSart.UseVisualStyleBackColor = True
        '
        'RBStep
        '
        Me.RBStep.AutoSize = True
        Me.RBStep.Checked = True
        Me.RBStep.Location = New System.Drawing.Point(57, 68)
        Me.RBStep.Name = "RBStep"
        Me.RBStep.Size = New System.Drawing.Size(47, 16)
        Me.RBStep.TabIndex = 9
        Me.RBStep.TabStop = True
        Me.RBStep.Text = "Step"
        Me.RBStep.UseVisualStyleBackColor = True
        '
        'txtMode1AVG
        '
        Me.txtMode1AVG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMode1AVG.Location = New System.Drawing.Point(174, 32)
        Me.txtMode1AVG.Name = "txtMode1AVG"
        Me.txtMode1AVG.Size = New System.Drawing.Size(69, 21)
        Me.txtMode1AVG.TabIndex = 8
        Me.txtMode1AVG.Text = "1ms"
        Me.txtMode1AVG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(182, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "平均时间"
        '
        'btnSave1
        '
        Me.btnSave1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave1.Location = New System.Drawing.Point(87, 36)
        Me.btnSave1.Name = "btnSave1"
        Me.btnSave1.Size = New System.Drawing.Size(75, 23)
        Me.btnSave1.TabIndex = 8
        Me.btnSave1.Text = "保存数据"
        Me.btnSave1.UseVisualStyleBackColor = True
        '
        'btnSweepOut
        '
        Me.btnSweepOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSweepOut.Location = New System.Drawing.Point(4, 18)
        Me.btnSweepOut.Name = "btnSweepOut"
        Me.btnSweepOut.Size = New System.Drawing.Size(75, 41)
        Me.btnSweepOut.TabIndex = 0
        Me.btnSweepOut.Text = "开始扫描"
        Me.btnSweepOut.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 741)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1022, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(134, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'Zedgraphcontrol1
        '
        Me.Zedgraphcontrol1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zedgraphcontrol1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Zedgraphcontrol1.IsShowPointValues = True
        Me.Zedgraphcontrol1.Location = New System.Drawing.Point(7, 306)
        Me.Zedgraphcontrol1.Margin = New System.Windows.Forms.Padding(6)
        Me.Zedgraphcontrol1.Name = "Zedgraphcontrol1"
        Me.Zedgraphcontrol1.ScrollGrace = 0
        Me.Zedgraphcontrol1.ScrollMaxX = 0
        Me.Zedgraphcontrol1.ScrollMaxY = 0
        Me.Zedgraphcontrol1.ScrollMaxY2 = 0
        Me.Zedgraphcontrol1.ScrollMinX = 0
        Me.Zedgraphcontrol1.ScrollMinY = 0
        Me.Zedgraphcontrol1.ScrollMinY2 = 0
        Me.Zedgraphcontrol1.Size = New System.Drawing.Size(1010, 338)
        Me.Zedgraphcontrol1.TabIndex = 135
        '
        'Zedfresh
        '
        Me.Zedfresh.Interval = 200
        '
        'CboPulse
        '
        Me.CboPulse.FormattingEnabled = True
        Me.CboPulse.Items.AddRange(New Object() {"0", "1"})
        Me.CboPulse.Location = New System.Drawing.Point(81, 108)
        Me.CboPulse.Name = "CboPulse"
        Me.CboPulse.Size = New System.Drawing.Size(72, 20)
        Me.CboPulse.TabIndex = 63
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(2, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 64
        Me.Label10.Text = "PulseLevel："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnSetPulse
        '
        Me.btnSetPulse.Location = New System.Drawing.Point(159, 108)
        Me.btnSetPulse.Name = "btnSetPulse"
        Me.btnSetPulse.Size = New System.Drawing.Size(57, 20)
        Me.btnSetPulse.TabIndex = 65
        Me.btnSetPulse.Text = "SetPulseLevel"
        Me.btnSetPulse.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 763)
        Me.Controls.Add(Me.Zedgraphcontrol1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.grbFrom2)
        Me.Controls.Add(Me.grbMode)
        Me.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1030, 660)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.grbFrom2.ResumeLayout(False)
        Me.grbFrom2.PerformLayout()
        Me.gbrMinMaxMode.ResumeLayout(False)
        Me.gbrMinMaxMode.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.grbShow.ResumeLayout(False)
        Me.grbShow.PerformLayout()
        Me.grbPMMAXMIN.ResumeLayout(False)
        Me.grbPMMAXMIN.PerformLayout()
        Me.pnlData.ResumeLayout(False)
        Me.grbSet.ResumeLayout(False)
        Me.grbSet.PerformLayout()
        Me.grbMode.ResumeLayout(False)
        Me.GrbGear.ResumeLayout(False)
        Me.GrbGear.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
