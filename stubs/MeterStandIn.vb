' Stand-in for the optical power meter, a device this machine lacks. It speaks the meter's
' commands on its standard input and output, which socat joins to a pseudo-terminal (see
' meter.sh), and prints each command it receives on its standard error. It keeps its state and
' answers from it. The light at the head comes from METER_LIGHT_DBM, a comma-separated list of
' dBm values that successive readings and sweep records step through.
Imports System.Globalization
Imports System.IO
Imports System.Threading

Module MeterStandIn

    Private stmOut As Stream = Console.OpenStandardOutput()
    Private objOut As New Object
    Private inv As CultureInfo = CultureInfo.InvariantCulture

    Private strUnit As String = "DBM"                 'DBM, W or DB
    Private dblWave As Double = 1550
    Private dblRef As Double = 0
    Private intPulse As Integer = 0
    Private intPoints As Integer = 100
    Private intRange As Integer = 0
    Private blnAutoRange As Boolean = True
    Private intScanMode As Integer = 0
    Private intRun As Integer = 0                     'Each run has its number; a new one ends the old
    Private dictAve As New Dictionary(Of Integer, String) From {{0, "100ms"}, {1, "1ms"}, {2, "10ms"}}
    Private thAfter As Thread                         'Sends its records once the reply is out
    Private dblLight() As Double
    Private intLight As Integer = 0

    ' Longest first, so that a header is not taken for the start of a longer one
    Private strHeaders() As String = {"METER:POW1:RANGE:AUTO", "METER:POW1:RANGE", "METER:POW1:WAVE", "METER:POW1:UNIT",
        "METER:POW1:ZERO", "METER:POW1:REF", "METER:SCANMODE", "METER:SCANPOINT", "METER:SCANSTART", "METER:SCANSTOP",
        "METER:POW", "METER:AVE", "SYS:PULSELEVEL", "*IDN"}

    Sub Main()
        Dim strLight As String = Environment.GetEnvironmentVariable("METER_LIGHT_DBM")
        If String.IsNullOrEmpty(strLight) Then strLight = "-12.345"
        dblLight = Array.ConvertAll(strLight.Split(","c), Function(s) Double.Parse(s.Trim(), inv))
        Dim stmIn As Stream = Console.OpenStandardInput()
        Dim lstLine As New List(Of Byte)
        Dim intByte As Integer = stmIn.ReadByte()
        While intByte >= 0
            If intByte = 10 Then
                Dim strLine As String = Text.Encoding.ASCII.GetString(lstLine.ToArray()).Replace(vbCr, "")
                lstLine.Clear()
                If strLine.Trim() <> "" Then
                    Console.Error.WriteLine(strLine)
                    Send(Text.Encoding.ASCII.GetBytes(Answer(strLine) & vbCrLf & ">"))
                    If thAfter IsNot Nothing Then thAfter.Start()
                    thAfter = Nothing
                End If
            Else
                lstLine.Add(CByte(intByte))
            End If
            intByte = stmIn.ReadByte()
        End While
    End Sub

    ''' <summary>
    ''' The reply to one command, without its line end and prompt.
    ''' </summary>
    Function Answer(ByVal strCommand As String) As String
        Dim strPlain As String = strCommand.Replace(" ", "")
        Dim strHeader As String = Array.Find(strHeaders, Function(h) strPlain.ToUpperInvariant().StartsWith(h))
        If strHeader Is Nothing Then Return "Unknown command"
        Dim strArg As String = strPlain.Substring(strHeader.Length)
        Dim blnAsk As Boolean = (strArg = "?")
        Select Case strHeader
            Case "*IDN"
                Return "Stand-in Optical Power Meter,OPM-SIM,0001,1.0"
            Case "SYS:PULSELEVEL"
                If blnAsk Then Return intPulse.ToString()
                intPulse = Integer.Parse(strArg)
            Case "METER:POW1:WAVE"
                If blnAsk Then Return dblWave.ToString(inv)
                dblWave = Double.Parse(strArg, inv)
            Case "METER:POW1:UNIT"
                If blnAsk Then Return If(strUnit = "W", "mW", If(strUnit = "DB", "dB", "dBm"))
                If Array.IndexOf({"DBM", "W", "DB"}, strArg.ToUpperInvariant()) < 0 Then Return "Error"
                strUnit = strArg.ToUpperInvariant()
            Case "METER:POW1:REF"
                If blnAsk Then Return dblRef.ToString("0.000", inv)
                ' A bare REF takes the current reading as the reference
                dblRef = If(strArg = "", Measure(), Double.Parse(strArg, inv))
            Case "METER:AVE"
                If blnAsk Then Return If(dictAve.ContainsKey(intScanMode), dictAve(intScanMode), "1ms")
                dictAve(intScanMode) = strArg
            Case "METER:SCANPOINT"
                If blnAsk Then Return intPoints.ToString()
                intPoints = Integer.Parse(strArg)
            Case "METER:POW1:RANGE:AUTO"
                If blnAsk Then Return If(blnAutoRange, "1", "0")
                blnAutoRange = (strArg = "1")
            Case "METER:POW1:RANGE"
                If blnAsk Then Return intRange.ToString()
                intRange = Integer.Parse(strArg)
            Case "METER:POW1:ZERO"
            Case "METER:POW"
                Return Reading(Measure())
            Case "METER:SCANMODE"
                If blnAsk Then Return intScanMode.ToString()
                intScanMode = Integer.Parse(strArg)
                Dim intThis As Integer = Interlocked.Increment(intRun)
                If intScanMode = 1 Or intScanMode = 5 Or intScanMode = 6 Then
                    Dim intMode As Integer = intScanMode
                    thAfter = New Thread(Sub() Trigger(intThis, intMode))
                    thAfter.IsBackground = True
                End If
            Case "METER:SCANSTART"
                Dim intThis As Integer = Interlocked.Increment(intRun)
                If intScanMode = 2 Then
                    Dim intCount As Integer = intPoints
                    thAfter = New Thread(Sub() Records(intThis, intCount))
                    thAfter.IsBackground = True
                End If
            Case "METER:SCANSTOP"
                Interlocked.Increment(intRun)
        End Select
        Return "OK!"
    End Function

    ''' <summary>
    ''' The next light value in dBm; with auto range off it is held within the range's window.
    ''' </summary>
    Function Measure() As Double
        Dim dbl As Double
        SyncLock dblLight
            dbl = dblLight(intLight Mod dblLight.Length)
            intLight += 1
        End SyncLock
        If Not blnAutoRange Then
            Select Case intRange
                Case 0 : dbl = Math.Min(Math.Max(dbl, -17), 3)
                Case 1 : dbl = Math.Min(Math.Max(dbl, -37), -15)
                Case 2 : dbl = Math.Min(Math.Max(dbl, -57), -35)
                Case Else : dbl = Math.Min(dbl, -55)
            End Select
        End If
        Return dbl
    End Function

    ''' <summary>
    ''' A reading in the current unit: -12.345dBm, 1.234mW (or uW, nW, pW), or 3.000dB against the
    ''' reference.
    ''' </summary>
    Function Reading(ByVal dblDbm As Double) As String
        If strUnit = "DB" Then Return (dblDbm - dblRef).ToString("0.000", inv) & "dB"
        If strUnit = "DBM" Then Return dblDbm.ToString("0.000", inv) & "dBm"
        Dim dblW As Double = Math.Pow(10, dblDbm / 10)       'mW
        For Each strPrefix As String In {"m", "u", "n"}
            If dblW >= 1 Then Return dblW.ToString("0.000", inv) & strPrefix & "W"
            dblW *= 1000
        Next
        Return dblW.ToString("0.000", inv) & "pW"
    End Function

    ''' <summary>
    ''' Sends intCount records of 5 bytes (a little-endian Single in dBm and a spare byte) while
    ''' run intThis is the current one.
    ''' </summary>
    Sub Records(ByVal intThis As Integer, ByVal intCount As Integer)
        For i As Integer = 1 To intCount
            If intRun <> intThis Then Exit Sub
            Dim bytRecord(4) As Byte
            Dim bytValue() As Byte = BitConverter.GetBytes(CSng(Measure()))
            If Not BitConverter.IsLittleEndian Then Array.Reverse(bytValue)
            bytValue.CopyTo(bytRecord, 0)
            Send(bytRecord)
        Next
    End Sub

    ''' <summary>
    ''' Own trigger pulses for the external-trigger modes: the first about half a second after the
    ''' mode is set, then every 30 ms. Mode 1 sends one record a pulse, mode 5 SCAN POINT records
    ''' after the first pulse, mode 6 records until stopped.
    ''' </summary>
    Sub Trigger(ByVal intThis As Integer, ByVal intMode As Integer)
        Thread.Sleep(500)
        While intRun = intThis
            If intMode = 5 Then
                Records(intThis, intPoints)
                Exit Sub
            End If
            Records(intThis, 1)
            Thread.Sleep(30)
        End While
    End Sub

    Sub Send(ByVal bytData() As Byte)
        SyncLock objOut
            stmOut.Write(bytData, 0, bytData.Length)
            stmOut.Flush()
        End SyncLock
    End Sub

End Module
