' Wraps a serial port so a form and a terminal window can share it: reads, the open check and
' close all take one lock, so a query and its reply are not split by the background receive
' handler. By default each DataReceived event drains the buffer through ReadMutex, turns CR into
' CRLF and raises TerminalData. WriteReadLine sends a query and polls for a CR-terminated reply
' within the timeout set by ProtocolTimeout.
Imports System.IO.Ports

Public Class SharedSerialClass
    Inherits System.IO.Ports.SerialPort
    ' This class is intended to wrap the serial port in some protection so that it
    '  can be used from winforms without a mess and also used for terminal
    '  indicating when the terminal gets a signal

    Private Const DefaultTimeout As Long = 200
    ''' <summary>
    ''' Reply timeout in milliseconds for WriteReadLineCr and the one-argument WriteReadLine; it
    ''' starts at 200 and stays until changed.
    ''' </summary>
    Private Timeout As Long = DefaultTimeout

    Public Event TerminalData(ByVal sender As Object, ByRef Text As String)

    ''' <summary>
    ''' Lock shared by WriteReadLine, ReadMutex, Close and isOpen, so reads from the UI thread and
    ''' the receive thread do not interleave.
    ''' </summary>
    Private mutex_bit As New Object
    Public Sub New()
        DataReceivedHandeled()
    End Sub

    Public Sub DataReceivedHandeled()            'default option
        AddHandler Me.DataReceived, AddressOf SerialCallbackTerminal
    End Sub
    Public Sub DataReceivedNotHandeled()
        RemoveHandler Me.DataReceived, AddressOf SerialCallbackTerminal
    End Sub


    Private Sub SerialCallbackTerminal(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        Dim Text As String = ""

        ' This blocks while WriteReadLine holds the lock; if that call took the reply, only bytes
        ' left after its CR reach the terminal, and an empty string is raised when nothing
        ' remains.
        Text = ReadMutex()
        Text = Text.Replace(vbCr, vbCrLf)
        RaiseEvent TerminalData(Me, Text)
    End Sub
    Public Sub SendTextToTerminal(ByRef Text As String)
        RaiseEvent TerminalData(Me, Text)
    End Sub


    Public Sub Close()
        ' Closing an already closed port does nothing; the nested isOpen takes the same lock
        ' again, which Monitor allows on the same thread.
        SyncLock mutex_bit
            If isOpen() Then
                MyBase.Close()
            End If
        End SyncLock
    End Sub
    Public Function isOpen()
        SyncLock mutex_bit
            Return MyBase.IsOpen
        End SyncLock
    End Function


    Public Sub ProtocolTimeoutDefault()
        Timeout = DefaultTimeout
    End Sub
    Public Sub ProtocolTimeout(ByVal timeout_ms As Long)
        ' Set time to wait for serial data
        Timeout = timeout_ms
    End Sub

    Public Sub WriteCr(ByVal Query As String)
        ' Dropping unread input keeps a later read from starting with an old reply; unlike
        ' WriteReadLine, this neither locks nor waits.
        Me.DiscardInBuffer()
        Me.Write(Query & vbCr)
    End Sub
    Public Function WriteReadLineCr(ByVal Query As String) As String
        Return WriteReadLine(Query & vbCr, Timeout)
    End Function
    Public Function WriteReadLine(ByVal Query As String) As String
        Return WriteReadLine(Query, Timeout)
    End Function
    Public Function WriteReadLine(ByVal Query As String, ByVal SleepTime_ms As Integer) As String
        ' Send query to the serial port and wait for return string from DMM
        SyncLock mutex_bit
            Dim Text As String
            Dim SweepEndTime As TimeSpan
            Dim SweepStartTime As DateTime
            Dim SweepUpDuration_ms As Integer

            Me.DiscardInBuffer()
            Me.Write(Query)
            Const DebugPrint As Boolean = True
            If DebugPrint Then
                Debug.Print("=>" & Query.Replace(vbCr, "<") & "=")
            End If

            Text = ""
            SweepStartTime = Now
            SweepEndTime = Now - SweepStartTime
            ' Runs at least once: the inner loop reads byte by byte until the buffer is empty or a
            ' CR arrives, and the outer loop polls until a CR is seen or SleepTime_ms has passed.
            ' With 200 ms and no reply, it busy-waits about 200 ms and returns an empty string;
            ' bytes after the CR stay buffered.
            Do
                ' wait for end of string
                Do While (Me.BytesToRead > 0) And (Not Text.Contains(vbCr))
                    Text = Text + Chr(ReadByte())
                Loop
                SweepEndTime = Now - SweepStartTime
                SweepUpDuration_ms = CInt(SweepEndTime.TotalMilliseconds)
                If DebugPrint Then
                    Debug.Print(SweepUpDuration_ms.ToString)
                End If
            Loop While (SweepUpDuration_ms < SleepTime_ms) And (Not Text.Contains(vbCr))
            ' Every CR and LF is stripped, so a reply "12.5" followed by CR comes back as "12.5".
            Text = Text.Replace(vbCr, "")
            Text = Text.Replace(vbLf, "")
            If DebugPrint Then
                Debug.Print("<=" & Text & "=>")
            End If
            If DebugPrint Then Debug.Print("")
            Return Text
        End SyncLock  'Set debug print to true to see the queries to the serial port and the responses
    End Function


    Public Function ReadMutex() As String
        Dim Text As String = ""
        SyncLock mutex_bit
            ' ReadExisting does not wait, so an empty string comes back when nothing has arrived.
            If Me.BytesToRead > 0 Then
                Text += Me.ReadExisting()
            End If
            Const DebugPrint As Boolean = False  'Set debug print to true to see the responses from the serial port
            If DebugPrint Then
                Debug.Print("<=" + Text + "=>")
            End If
            If DebugPrint Then
                Debug.Print("")
            End If
        End SyncLock
        Return Text
    End Function
    Public Shared Function MakeWhiteSpaceVisable(ByRef WhiteString As String) As String
        Dim ReturnString As String = ""
        Dim character As Char
        For Each character In WhiteString
            ' Characters below space become their code in angle brackets, so "OK" followed by CR
            ' LF becomes "OK<13><10>".
            If character < " " Then
                ReturnString += "<" & AscW(character) & ">"
            Else
                ReturnString += character
            End If
        Next
        Return ReturnString
    End Function

    Private Function ConvertBytesToUInt32(ByRef hexArray() As Byte, ByVal position As Integer) As UInt32
        Try
            Dim i As Integer = 0
            Dim y As Integer = 0
            Dim tempArray(3) As Byte
            ' A position fewer than four bytes from the end throws here, and the error is rethrown
            ' as FormatException.
            For i = position To position + 3
                tempArray(y) = hexArray(i)
                y += 1
            Next

            ' Reversing reads the bytes as big-endian on a little-endian machine: 00 00 01 02
            ' becomes 02 01 00 00, which BitConverter reads as 258.
            Array.Reverse(tempArray)
            Return BitConverter.ToUInt32(tempArray, 0)
        Catch ex As Exception
            Throw New FormatException("The supplied hex value is either empty or in an incorrect format. Use the following format: 00000000", ex)
        End Try
    End Function


End Class
