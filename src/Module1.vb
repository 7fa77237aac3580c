Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' State shared by Form1 and the serial-port class: flags, meter replies, sweep data and file
''' places.
''' </summary>
Module Module1

    '状态 State
    Public intLanguage As Integer = 0                 '0 English, 1 中文
    Public blnPlayTheBox As Boolean = False
    Public blnOK As Boolean = False
    Public blnOpen As Boolean = False
    Public blnJudge As Boolean = False
    Public blnReSetMinMax As Boolean = False
    Public blnScanningSign As Boolean = False
    Public blnFirstSweep As Boolean = True
    Public blnSave1 As Boolean = False
    Public blnSave2 As Boolean = False
    Public intRepeate As Integer = 0
    Public intGetPowerBusy As Integer = 0             '0 free, 1 a tick is reading
    Public intPnlCommand As Integer = 0
    Public intPath As Integer = 1
    Public intNOne(1) As Integer
    Public intXNum As Integer = 0
    Public intN As Integer = 0
    Public intPoints As Integer = 0
    Public intTsslCount As Integer = 1
    Public strComPort As String = ""
    Public regKey As RegistryKey
    Public strIDN As String = ""
    Public strResult As String = ""
    Public strAvg As String = ""
    Public strPoint As String = ""
    Public strPowerAll As String = ""
    Public strPower(1) As String
    Public strPowerS() As String
    Public dblWave As Double = 0

    '扫描数据 Sweep data
    Public byteArray(0) As Byte                       'Receive buffer that rsPort fills
    Public byteAll() As Byte
    Public byteTemp(3) As Byte
    Public dblXPoints(0) As Double
    Public dblYPoints(0) As Double
    Public dblYPointGear1() As Double
    Public dblYPointGear2() As Double
    Public dblYPointGear3() As Double
    Public dblYPointGear4() As Double

    '文件 Files
    Public strPathDatas As String = ""
    Public strPathDataStartup As String = ""
    Public strPathDataTrigger As String = ""
    Public strPathDataPower As String = ""
    Public strFData As String = ""
    Public fsData As FileStream
    Public swData As StreamWriter
    Public fsPower As FileStream
    Public swPower As StreamWriter

    Public rsPort As New clsRsPort

    ''' <summary>
    ''' Datas under the program's folder, with Startup and Trigger below it; the repeated-reading
    ''' log is named from Datas\Power, so each save lands in one of the folders the code creates.
    ''' </summary>
    Public Sub InitDirectoryAndFileNames()
        strPathDatas = Path.Combine(My.Application.Info.DirectoryPath, "Datas") & Path.DirectorySeparatorChar
        strPathDataStartup = strPathDatas & "Startup" & Path.DirectorySeparatorChar
        strPathDataTrigger = strPathDatas & "Trigger" & Path.DirectorySeparatorChar
        strPathDataPower = strPathDatas & "Power"
    End Sub

    ''' <summary>
    ''' Waits intMs milliseconds while the window keeps handling its events.
    ''' </summary>
    Public Sub bwait(ByVal intMs As Integer)
        Dim dtEnd As DateTime = Now.AddMilliseconds(intMs)
        While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        End While
    End Sub

End Module
