<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form 特别替代了 Dispose 以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.cboCommand = New System.Windows.Forms.ComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpComInterface = New System.Windows.Forms.TabPage
        Me.txtComRead = New System.Windows.Forms.TextBox
        Me.tpProDatas = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.txtPSweep1 = New System.Windows.Forms.TextBox
        Me.txtPSweep2 = New System.Windows.Forms.TextBox
        Me.lblCommand = New System.Windows.Forms.Label
        Me.chkDisplayComWin = New System.Windows.Forms.CheckBox
        Me.pnlCommand = New System.Windows.Forms.Panel
        Me.btnClear = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tpComInterface.SuspendLayout()
        Me.tpProDatas.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboCommand
        '
        Me.cboCommand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCommand.FormattingEnabled = True
        Me.cboCommand.Items.AddRange(New Object() {"*IDN?", _
                    "SOURCE:STATE ?", _
                    "SOURCE:STATE ON", _
                    "SOURCE:STATE OFF", _
                    "SOURCE:WAVELENGTH ?", _
                    "SOURCE:WAVELENGTH ?MAX", _
                    "SOURCE:WAVELENGTH ?MIN", _
                    "SWEEP:WAVE:START ?", _
                    "SWEEP:WAVE:STOP ?", _
                    "SWEEP:WAVE:STEP ?", _
                    "SENCE:POW ?", _
                    "SENCE:AVE ?", _
                    "SWEEP:SYNCH DELAY ?", _
                    "SWEEP:DWELL ?", _
                    "SWEEP:INITIATE", _
                    "SWEEP:ABORT"})
        Me.cboCommand.Location = New System.Drawing.Point(74, 4)
        Me.cboCommand.Name = "cboCommand"
        Me.cboCommand.Size = New System.Drawing.Size(722, 20)
        Me.cboCommand.TabIndex = 20
        Me.cboCommand.Text = "*IDN?"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpComInterface)
        Me.TabControl1.Controls.Add(Me.tpProDatas)
        Me.TabControl1.Location = New System.Drawing.Point(1, 30)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1010, 38)
        Me.TabControl1.TabIndex = 1
        '
        'tpComInterface
        '
        Me.tpComInterface.Controls.Add(Me.txtComRead)
        Me.tpComInterface.Location = New System.Drawing.Point(4, 21)
        Me.tpComInterface.Name = "tpComInterface"
        Me.tpComInterface.Padding = New System.Windows.Forms.Padding(3)
        Me.tpComInterface.Size = New System.Drawing.Size(1002, 13)
        Me.tpComInterface.TabIndex = 0
        Me.tpComInterface.Text = " Command Interface "
        Me.tpComInterface.UseVisualStyleBackColor = True
        '
        'txtComRead
        '
        Me.txtComRead.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComRead.Location = New System.Drawing.Point(4, 5)
        Me.txtComRead.Multiline = True
        Me.txtComRead.Name = "txtComRead"
        Me.txtComRead.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComRead.Size = New System.Drawing.Size(970, 13)
        Me.txtComRead.TabIndex = 0
        '
        'tpProDatas
        '
        Me.tpProDatas.Controls.Add(Me.SplitContainer1)
        Me.tpProDatas.Location = New System.Drawing.Point(4, 21)
        Me.tpProDatas.Name = "tpProDatas"
        Me.tpProDatas.Padding = New System.Windows.Forms.Padding(3)
        Me.tpProDatas.Size = New System.Drawing.Size(1002, 13)
        Me.tpProDatas.TabIndex = 1
        Me.tpProDatas.Text = " Sweep Operation "
        Me.tpProDatas.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtPSweep1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtPSweep2)
        Me.SplitContainer1.Size = New System.Drawing.Size(996, 7)
        Me.SplitContainer1.SplitterDistance = 493
        Me.SplitContainer1.TabIndex = 0
        '
        'txtPSweep1
        '
        Me.txtPSweep1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPSweep1.Location = New System.Drawing.Point(0, 0)
        Me.txtPSweep1.Multiline = True
        Me.txtPSweep1.Name = "txtPSweep1"
        Me.txtPSweep1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPSweep1.Size = New System.Drawing.Size(493, 7)
        Me.txtPSweep1.TabIndex = 0
        '
        'txtPSweep2
        '
        Me.txtPSweep2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPSweep2.Location = New System.Drawing.Point(0, 0)
        Me.txtPSweep2.Multiline = True
        Me.txtPSweep2.Name = "txtPSweep2"
        Me.txtPSweep2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPSweep2.Size = New System.Drawing.Size(499, 7)
        Me.txtPSweep2.TabIndex = 1
        '
        'lblCommand
        '
        Me.lblCommand.AutoSize = True
        Me.lblCommand.Location = New System.Drawing.Point(9, 7)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(59, 12)
        Me.lblCommand.TabIndex = 21
        Me.lblCommand.Text = "Command："
        Me.lblCommand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDisplayComWin
        '
        Me.chkDisplayComWin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkDisplayComWin.AutoSize = True
        Me.chkDisplayComWin.Location = New System.Drawing.Point(347, -96)
        Me.chkDisplayComWin.Name = "chkDisplayComWin"
        Me.chkDisplayComWin.Size = New System.Drawing.Size(156, 16)
        Me.chkDisplayComWin.TabIndex = 61
        Me.chkDisplayComWin.Text = "Display Command Window"
        Me.chkDisplayComWin.UseVisualStyleBackColor = True
        Me.chkDisplayComWin.Visible = False
        '
        'pnlCommand
        '
        Me.pnlCommand.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCommand.Controls.Add(Me.chkDisplayComWin)
        Me.pnlCommand.Controls.Add(Me.btnClear)
        Me.pnlCommand.Controls.Add(Me.lblCommand)
        Me.pnlCommand.Controls.Add(Me.TabControl1)
        Me.pnlCommand.Controls.Add(Me.cboCommand)
        Me.pnlCommand.Location = New System.Drawing.Point(5, 689)
        Me.pnlCommand.Name = "pnlCommand"
        Me.pnlCommand.Size = New System.Drawing.Size(1010, 48)
        Me.pnlCommand.TabIndex = 0
        Me.pnlCommand.Visible = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(827, 3)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 21)
        Me.btnClear.TabIndex = 49
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 739)
        Me.Controls.Add(Me.pnlCommand)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System set up"
        Me.TabControl1.ResumeLayout(False)
        Me.tpComInterface.ResumeLayout(False)
        Me.tpComInterface.PerformLayout()
        Me.tpProDatas.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlCommand.ResumeLayout(False)
        Me.pnlCommand.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboCommand As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpComInterface As System.Windows.Forms.TabPage
    Friend WithEvents txtComRead As System.Windows.Forms.TextBox
    Friend WithEvents tpProDatas As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtPSweep1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPSweep2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents chkDisplayComWin As System.Windows.Forms.CheckBox
    Friend WithEvents pnlCommand As System.Windows.Forms.Panel
    Friend WithEvents btnClear As System.Windows.Forms.Button
End Class
