Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The meter's serial port. A command goes out as its text and CR LF, and every reply ends with
''' the prompt ">" after a line end. A background thread polls the port (Mono raises no
''' DataReceived): while a command waits, bytes go to its reply; all other bytes, such as the
''' binary sweep records that follow a reply, go to byteArray, intOffset counting them.
''' </summary>
Public Class clsRsPort

    Public strPortName As String = ""
    Public intOffset As Integer = 0
    Public intLastPlot As Integer = -1

    Private spPort As New SerialPort
    Private thRead As Thread
    Private blnReading As Boolean = False
    Private blnWaitReply As Boolean = False
    Private lstReply As New List(Of Byte)
    Private objLock As New Object

    Public Sub SetPort(ByVal strName As String, ByVal intBaud As Integer)
        strPortName = strName
        spPort.PortName = strName
        spPort.BaudRate = intBaud
    End Sub

    ''' <summary>
    ''' False when the port can't be opened.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            spPort.Open()
            blnReading = True
            thRead = New Thread(AddressOf ReadLoop)
            thRead.IsBackground = True
            thRead.Start()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function IsOpenPort() As Boolean
        Return spPort.IsOpen
    End Function

    Public Sub ClosePort()
        blnReading = False
        If thRead IsNot Nothing Then thRead.Join()
        thRead = Nothing
        spPort.Close()
    End Sub

    ''' <summary>
    ''' Sends strSend and waits up to dblSeconds for its reply, which it returns as it came, or ""
    ''' when no prompt comes. With intReadType 1 the data after the reply fills byteArray from 0.
    ''' </summary>
    Public Function SendAndRead(ByVal strSend As String, Optional ByVal intReadType As Integer = 0, Optional ByVal dblSeconds As Double = 5) As String
        SyncLock objLock
            ' Bytes already here came before the command and are not part of its reply
            ReadWaiting()
            lstReply.Clear()
            blnWaitReply = True
            If intReadType = 1 Then intOffset = 0
        End SyncLock
        spPort.Write(strSend & vbCrLf)
        Dim dtEnd As DateTime = Now.AddSeconds(dblSeconds)
        While blnWaitReply And Now < dtEnd
            Thread.Sleep(2)
        End While
        SyncLock objLock
            If blnWaitReply Then
                blnWaitReply = False
                Return ""
            End If
            Return spPort.Encoding.GetString(lstReply.ToArray())
        End SyncLock
    End Function

    ''' <summary>
    ''' Makes byteArray hold at least intRecords records of 5 bytes, empty.
    ''' </summary>
    Public Sub SetSize(ByVal intRecords As Integer)
        SyncLock objLock
            byteArray = New Byte(Math.Max(intRecords, 0) * 5 + 5) {}
            intOffset = 0
        End SyncLock
    End Sub

    Public Sub ClearByte()
        SyncLock objLock
            Array.Clear(byteArray, 0, byteArray.Length)
            intOffset = 0
        End SyncLock
    End Sub

    Private Sub ReadLoop()
        While blnReading
            Try
                SyncLock objLock
                    ReadWaiting()
                End SyncLock
            Catch ex As Exception
                ' The port went away; ClosePort ends the loop
            End Try
            Thread.Sleep(2)
        End While
    End Sub

    ''' <summary>
    ''' Takes what the port holds now; called with objLock held.
    ''' </summary>
    Private Sub ReadWaiting()
        Dim intCount As Integer = spPort.BytesToRead
        If intCount <= 0 Then Exit Sub
        Dim bytBuf(intCount - 1) As Byte
        intCount = spPort.Read(bytBuf, 0, intCount)
        For i As Integer = 0 To intCount - 1
            If blnWaitReply Then
                lstReply.Add(bytBuf(i))
                If bytBuf(i) = AscW(">") And lstReply.Count > 1 AndAlso lstReply(lstReply.Count - 2) = 10 Then blnWaitReply = False
            ElseIf intOffset < byteArray.Length Then
                ' A full buffer drops what comes after
                byteArray(intOffset) = bytBuf(i)
                intOffset += 1
            End If
        Next
    End Sub

End Class
