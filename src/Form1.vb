' Declares the designer half of Form1: buttons, check boxes, radio buttons, labels, a combo box, a
' status strip, a timer and a ZedGraph chart control, plus chart state held on the form. That
' state is a GraphPane, a legend, forty LineItem slots with forty separate PointPairList buffers,
' a point counter and two timestamps. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before the base form is
' disposed.
Imports ZedGraph

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls with Handles clauses, so renaming a
    ''' field also breaks every handler that names it.
    ''' </summary>
    Friend WithEvents btnScopeMax As System.Windows.Forms.Button
    Friend WithEvents btnLanguage As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GrbGear As System.Windows.Forms.GroupBox
    Friend WithEvents btnScope1 As System.Windows.Forms.Button
    Friend WithEvents chkGearSweep As System.Windows.Forms.CheckBox
    Friend WithEvents LabGear1 As System.Windows.Forms.Label
    Friend WithEvents btnMerge As System.Windows.Forms.Button
    Friend WithEvents LabGear4 As System.Windows.Forms.Label
    Friend WithEvents LabGear3 As System.Windows.Forms.Label
    Friend WithEvents LabGear2 As System.Windows.Forms.Label
    Friend WithEvents btnScope4 As System.Windows.Forms.Button
    Friend WithEvents btnScope2 As System.Windows.Forms.Button
    Friend WithEvents btnScope3 As System.Windows.Forms.Button
    Friend WithEvents btnModeChange As System.Windows.Forms.Button
    Friend WithEvents chkSaveLog As System.Windows.Forms.CheckBox
    Friend WithEvents Zedgraphcontrol1 As ZedGraph.ZedGraphControl
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the chart and
    ''' controls directly.
    ''' </summary>
    Friend WithEvents Zedfresh As System.Windows.Forms.Timer
    Friend WithEvents CB5 As System.Windows.Forms.CheckBox
    Friend WithEvents CB6 As System.Windows.Forms.CheckBox
    Friend WithEvents RBSart As System.Windows.Forms.RadioButton
    Friend WithEvents RBStep As System.Windows.Forms.RadioButton
    Friend WithEvents RBstart_Stop As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSetPulse As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboPulse As System.Windows.Forms.ComboBox

    Dim cSize As Size

    Dim intZero As Integer = 1
    Dim itN As Integer = 1
    Dim dStart As DateTime

    '定义曲线对象
    Dim myPane As GraphPane
    ''' <summary>
    ''' VB array bounds are inclusive, so myLine(39) holds 40 slots, indices 0 to 39, one for each
    ''' of the forty point lists below.
    ''' </summary>
    Dim myLine(39) As LineItem
    Dim LGD As Legend
    '定义曲线上的点
    Dim v1List As New PointPairList()
    Dim v2List As New PointPairList()
    Dim v3list As New PointPairList()
    Dim v4List As New PointPairList()
    Dim v5List As New PointPairList()
    Dim v6List As New PointPairList()
    Dim v7list As New PointPairList()
    Dim v8list As New PointPairList()
    Dim v9list As New PointPairList()
    Dim v10list As New PointPairList()
    Dim v11List As New PointPairList()
    Dim v12List As New PointPairList()
    Dim v13list As New PointPairList()
    Dim v14List As New PointPairList()
    Dim v15List As New PointPairList()
    Dim v16List As New PointPairList()
    Dim v17list As New PointPairList()
    Dim v18list As New PointPairList()
    Dim v19list As New PointPairList()
    Dim v20list As New PointPairList()
    Dim v21List As New PointPairList()
    Dim v22List As New PointPairList()
    Dim v23list As New PointPairList()
    Dim v24List As New PointPairList()
    Dim v25List As New PointPairList()
    Dim v26List As New PointPairList()
    Dim v27list As New PointPairList()
    Dim v28list As New PointPairList()
    Dim v29list As New PointPairList()
    Dim v30list As New PointPairList()
    Dim v31List As New PointPairList()
    Dim v32List As New PointPairList()
    Dim v33list As New PointPairList()
    Dim v34List As New PointPairList()
    Dim v35List As New PointPairList()
    Dim v36List As New PointPairList()
    Dim v37list As New PointPairList()
    Dim v38list As New PointPairList()
    Dim v39list As New PointPairList()
    Dim v40list As New PointPairList()
    ''' <summary>
    ''' Starts at zero for a freshly built form.
    ''' </summary>
    Dim PointZedN As Integer = 0
    ''' <summary>
    ''' Field initializers run when the form instance is created, before the constructor body, so
    ''' this holds the construction time until reassigned.
    ''' </summary>
    Dim zedfreshdate As DateTime = Now

    ''' <summary>
    ''' InitializeComponent must run before any code uses the control fields, which stay Nothing
    ''' until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base form's disposal still runs even if disposing the container
        ' throws.
        Try
            ' components stays Nothing when the designer created no container-owned components,
            ' and disposing is False on the finalizer path, where managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
