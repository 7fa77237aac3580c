Imports System.Diagnostics
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The meter stand-in on a pseudo-terminal link, started as stubs/meter.sh starts it, with the
''' light it reads from METER_LIGHT_DBM; Commands lists what it received. A silent one answers
''' nothing.
''' </summary>
Public Class MeterLink
    Implements IDisposable

    Public ReadOnly strLink As String
    Private prc As Process
    Private lstCommands As New List(Of String)

    Public Sub New(ByVal strLink As String, ByVal strLight As String, Optional ByVal blnSilent As Boolean = False)
        Me.strLink = strLink
        Dim strExe As String = Path.Combine(Kit.strRoot, "stubs", "bin", "Debug", "net48", "MeterStandIn.exe")
        Dim psi As New ProcessStartInfo("socat", If(blnSilent, "-u ", "") & "pty,link=" & strLink & ",raw,echo=0 " & If(blnSilent, "OPEN:/dev/null,wronly", "EXEC:""mono " & strExe & """"))
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        psi.EnvironmentVariables("METER_LIGHT_DBM") = strLight
        prc = Process.Start(psi)
        AddHandler prc.ErrorDataReceived, Sub(s, e)
                                              If e.Data IsNot Nothing Then SyncLock lstCommands : lstCommands.Add(e.Data) : End SyncLock
                                          End Sub
        prc.BeginErrorReadLine()
        Kit.WaitFor(Function() File.Exists(strLink), 5000)
    End Sub

    Public Function Commands() As List(Of String)
        SyncLock lstCommands
            Return New List(Of String)(lstCommands)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' TERM lets socat remove its link; the stand-in ends when socat closes its input
        Process.Start("kill", prc.Id.ToString()).WaitForExit()
        prc.WaitForExit()
        Kit.WaitFor(Function() Not File.Exists(strLink), 2000)
    End Sub

End Class

''' <summary>
''' Answers each message box that opens with rResult (and each file dialog with strFile),
''' keeping "caption|text" of the boxes in Boxes.
''' </summary>
Public Class BoxAnswer
    Implements IDisposable

    Public ReadOnly Boxes As New List(Of String)
    Private WithEvents tmr As New Timer With {.Interval = 100, .Enabled = True}
    Private ReadOnly rResult As DialogResult
    Private ReadOnly strFile As String
    Private ReadOnly dlg As OpenFileDialog

    Public Sub New(Optional ByVal rResult As DialogResult = DialogResult.OK, Optional ByVal dlg As OpenFileDialog = Nothing, Optional ByVal strFile As String = "")
        Me.rResult = rResult
        Me.dlg = dlg
        Me.strFile = strFile
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If frm.GetType().Name = "MessageBoxForm" Then
                Boxes.Add(frm.Text & "|" & CStr(Kit.Field(frm, "msgbox_text")))
                frm.DialogResult = rResult
            ElseIf dlg IsNot Nothing AndAlso frm.GetType().Name.Contains("Dialog") AndAlso frm.Visible Then
                Kit.Field(dlg, "fileNameComboBox").Text = strFile
                Kit.Field(dlg, "openSaveButton").PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub

End Class

Public Module Kit

    Public ReadOnly strRoot As String = FindRoot()
    Public Const strPort As String = "/dev/ttyUSB90"

    Private Function FindRoot() As String
        Dim strDir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(strDir, "stubs"))
            strDir = Path.GetDirectoryName(strDir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return strDir
    End Function

    ''' <summary>
    ''' Form1 as the program shows it, with strSavedPort (or none) remembered in the registry.
    ''' </summary>
    Public Function NewForm(Optional ByVal strSavedPort As String = "None") As Form1
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\GalviRix\U_0604")
            key.SetValue("ComPort", strSavedPort)
        End Using
        ' The program's module state as a new start has it
        blnPlayTheBox = False
        blnOpen = False
        blnOK = False
        Dim frm As New Form1
        frm.Show()
        bwait(300)
        Return frm
    End Function

    ''' <summary>
    ''' A new Form1 connected to the stand-in on strPort.
    ''' </summary>
    Public Function Connected() As Form1
        Dim frm As Form1 = NewForm()
        frm.cboComPort.Text = strPort
        frm.btnConnect.PerformClick()
        bwait(200)
        Return frm
    End Function

    Public Function WaitFor(ByVal fnDone As Func(Of Boolean), ByVal intMs As Integer) As Boolean
        Dim dtEnd As DateTime = Now.AddMilliseconds(intMs)
        While Not fnDone()
            If Now > dtEnd Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return True
    End Function

    ''' <summary>
    ''' Raises a control's event as a user would, through its protected On method, e.g.
    ''' Raise(txtLaserWL, "OnKeyDown", New KeyEventArgs(Keys.Enter)); works on hidden controls too.
    ''' </summary>
    Public Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    Public Sub PressEnter(ByVal ctl As Control)
        Raise(ctl, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Runs actDuring after intMs, on this thread, while a handler that loops is still running.
    ''' </summary>
    Public Sub After(ByVal intMs As Integer, ByVal actDuring As Action)
        Dim tmr As New Timer With {.Interval = intMs}
        AddHandler tmr.Tick, Sub()
                                 tmr.Dispose()
                                 actDuring()
                             End Sub
        tmr.Start()
    End Sub

    Public Function Field(ByVal obj As Object, ByVal strName As String) As Object
        Dim t As Type = obj.GetType()
        While t IsNot Nothing
            Dim fi As FieldInfo = t.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(obj)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Closes the form and its port, so that the next test starts afresh.
    ''' </summary>
    Public Sub CloseForm(ByVal frm As Form1)
        If rsPort.IsOpenPort() Then rsPort.ClosePort()
        frm.Close()
        bwait(100)
    End Sub

End Module
