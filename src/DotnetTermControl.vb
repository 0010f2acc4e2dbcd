' Drives a serial-attached board from a Windows form. On load it lists the machine's serial port
' names and opens a timestamp-named ASCII log file, which is closed when the form closes. The
' open/close button sets up the shared port field from the chosen name, handshake and bit rate,
' then opens a terminal window that gets the same port object. The address buttons run fixed
' command exchanges through SendString: select board 0 with BD0, check that the V? reply matches
' the expected version text, then write or read the address with WE0 or RE0.
Imports System.IO
Imports System.IO.Ports

Public Class DotnetTermControl

    Dim ASCII_Lookup As String(,) = { _
                                    {"RE0", "RE0", ""}, _
                                    {"RE1", "RE1", ""}, _
                                    {"RE2", "RE2", ""}, _
                                    {"RE3", "RE3", ""}, _
                                    {"RE4", "RE4", ""}, _
                                    {"RE5", "RE5", ""}, _
                                    {"RE6", "RE6", ""}, _
                                    {"RE7", "RE7", ""}, _
                                    {"RE8", "RE8", ""}, _
                                    {"RE9", "RE9", ""}, _
                                    {"RE10", "RE10", ""}, _
                                    {"RE11", "RE11", ""}, _
                                    {"RE12", "RE12", ""}, _
                                    {"RE13", "RE13", ""}, _
                                    {"RE14", "RE14", ""}, _
                                    {"RE15", "RE15", ""}, _
                                    {"RE16", "RE16", ""}, _
                                    {"RE17", "RE17", ""}, _
                                    {"RE18", "RE18", ""}, _
                                    {"RE19", "RE19", ""}, _
                                    {"RE20", "RE20", ""}
                                    }

    Dim BIN_Lookup As String(,) = { _
                                    {"RE0", "RE0", ""}, _
                                    {"RE1", "RE1", ""} _
                                    }

    ''' <summary>
    ''' Length counts every element of the two-dimensional array, so 21 rows of 3 give 63. Then 63 /
    ''' 3 = 21 and minus 1 gives 20, the last index, so each label array holds 21 entries.
    ''' </summary>
    Dim ASCII_MAX As Integer = (ASCII_Lookup.Length / 3) - 1
    Dim ASCII_Name(ASCII_MAX) As Label
    Dim ASCII_Value(ASCII_MAX) As Label

    Dim SerialTermainalForm As serial_terminal
    ''' <summary>
    ''' Created with the form, so port starts non-Nothing. The open button still rebuilds it if it
    ''' is Nothing.
    ''' </summary>
    Private WithEvents port As SharedSerialClass = New SharedSerialClass

    Dim sw_ascii_log As StreamWriter

    ''' <summary>
    ''' Replies are compared to this by plain string equality, so case, spaces and any extra
    ''' characters all count.
    ''' </summary>
    Dim VersionStringGood As String = "STP100 V2.3"


    Private Function timestamp_filename()
        Return Now.ToString("yyyy-MM-dd-hh-mm-ss")
    End Function

    ''' <summary>
    ''' The third field is seconds since midnight with milliseconds as a fraction. At 14:05:30.250
    ''' it is 14*3600 + 5*60 + 30 + 0.25 = 50730.25, while the 12-hour "hh" field shows 02:05:30.
    ''' </summary>
    Private Function timestamp()
        Dim myTime As Date = Now
        Dim mySeconds As Double = _
                (myTime.Hour * 3600) + _
                (myTime.Minute * 60) + _
                myTime.Second + _
                (myTime.Millisecond / 1000)
        Return myTime.ToString("MM/dd/yyyy") & vbTab & myTime.ToString("hh:mm:ss") & vbTab & mySeconds.ToString()
    End Function

    Private Sub DotnetTermControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        sw_ascii_log.WriteLine("")
        sw_ascii_log.WriteLine("")
        ' Close also flushes whatever the writer still has buffered.
        sw_ascii_log.Close()
    End Sub

    Private Sub DotnetTermControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' False means an existing file of the same name is overwritten. The header names the three
        ' tab-separated fields that timestamp produces.
        sw_ascii_log = New System.IO.StreamWriter(timestamp_filename() + "-ascii_log.txt", False)
        sw_ascii_log.Write("Date" & vbTab & "Time" & vbTab & "ms")

        For Each sp As String In System.IO.Ports.SerialPort.GetPortNames()

            CommPortComboBox.Items.Add(sp)

        Next


        ' Setting SelectedIndex 0 on an empty list would throw, so it is set only when a port
        ' exists.
        If (CommPortComboBox.Items.Count > 0) Then

            CommPortComboBox.SelectedIndex = 0

        End If

    End Sub

    Private Sub PortOpenCloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortOpenCloseButton.Click
        Try
            ' The Exit Sub inside Try skips the Terminal_Click call below, so closing a port does
            ' not reopen the terminal.
            If Not IsNothing(port) Then
                If port.isOpen() Then
                    port.Close()
                    PortOpenCloseButton.Text = "Open"
                    Exit Sub
                End If
            Else
                port = New SharedSerialClass
            End If

            port.PortName = CommPortComboBox.SelectedItem
            ' If no radio button is checked, the handshake keeps its previous value.
            If RadioButton1.Checked Then port.Handshake = System.IO.Ports.Handshake.None
            If RadioButton2.Checked Then port.Handshake = System.IO.Ports.Handshake.RequestToSend
            If RadioButton3.Checked Then port.Handshake = System.IO.Ports.Handshake.XOnXOff
            If RadioButton4.Checked Then port.Handshake = System.IO.Ports.Handshake.RequestToSendXOnXOff

            ' Int32.Parse throws on empty or non-numeric text, and the Catch reports it before
            ' Open is reached.
            port.BaudRate = Int32.Parse(BitRateComboBox.Text)

            port.Open()

            PortOpenCloseButton.Text = "Close"

        Catch ex As Exception

            MsgBox("PortOpenCloseButton_Click: " & ex.Message())
        End Try
        ' This runs even when opening failed, so the terminal is rebuilt around the port whatever
        ' its state.
        Terminal_Click(sender, e)

    End Sub

    Private Sub Terminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Terminal.Click

        ' An existing terminal is closed and replaced, not reused, so it always holds the current
        ' port object. It is placed just under this form, at this form's Y plus its height.
        If IsNothing(SerialTermainalForm) Then

            SerialTermainalForm = New serial_terminal(port)
        Else
            SerialTermainalForm.Close()
            SerialTermainalForm = New serial_terminal(port)
        End If

        SerialTermainalForm.Show()
        SerialTermainalForm.Location = New System.Drawing.Point(Me.Location.X, Me.Height + Me.Location.Y)


    End Sub

    Private Sub btnWE0_Click(sender As Object, e As EventArgs) Handles btnWE0.Click

        Dim newAddr As Integer
        Dim trueAddr As String
        Dim VersionString As String


        ' SendString returns an empty string on a closed port, so without this check the user
        ' would see only a failed version check.
        If Not port.isOpen Then
            MsgBox("Port must be Open First")
            Exit Sub
        End If


        If Integer.TryParse(tbNewNumber.Text, newAddr) Then
            ' Both ends are allowed: 1 and 255 pass, while 0 and 256 are rejected.
            If (newAddr > 255) Or (newAddr < 1) Then
                MsgBox("Invalid number. Valid range 1-255")
                Exit Sub
            End If
            SendString("BD0", cbWantNewLine.Checked)
            VersionString = SendString("V?", cbWantNewLine.Checked)
            If VersionString <> VersionStringGood Then
                MsgBox("Could not verify presence of Board")
                Exit Sub
            End If
            ' newAddr, not the typed text, is sent and compared, so leading zeros and spaces drop.
            SendString("WE0 " & newAddr.ToString(), cbWantNewLine.Checked)
            trueAddr = SendString("RE0", cbWantNewLine.Checked)
            ' The check compares text, so a reply of "7" matches newAddr 7. Only then is the board
            ' selected at its new address and asked for V? again.
            If trueAddr = newAddr.ToString() Then
                SendString("BD" & newAddr.ToString(), cbWantNewLine.Checked)
                VersionString = SendString("V?", cbWantNewLine.Checked)
                If VersionString = VersionStringGood Then
                    MsgBox("New Address set and verified.")
                Else
                    MsgBox("New Address did not set correctly." & vbCrLf & "Board did not respond correctly when selected.")
                End If
            Else
                MsgBox("New Address did not set correctly." & vbCrLf & "Board returned Address of: """ & trueAddr & """")
            End If
        Else
            MsgBox("Entry must be a number in the range 1-255")
        End If


    End Sub

    Private Sub btnRE0_Click(sender As Object, e As EventArgs) Handles btnRE0.Click
        Dim VersionString As String
        If Not port.isOpen Then
            MsgBox("Port must be Open First")
            Exit Sub
        End If
        SendString("BD0", cbWantNewLine.Checked)
        VersionString = SendString("V?", cbWantNewLine.Checked)
        If VersionString <> VersionStringGood Then
            MsgBox("Could not verify presence of Board")
            Exit Sub
        End If
        ' The reply is shown inside quotes, so an empty or padded reply is visible.
        MsgBox("Board reports its Address as """ & SendString("RE0", cbWantNewLine.Checked) & """")

    End Sub

    ''' <summary>
    ''' The checkbox decides whether CR alone or CR LF ends the command. The return value is
    ''' whatever port.WriteReadLine gives back.
    ''' </summary>
    Private Function SendString(ByVal input As String, Optional ByVal addnewline As Boolean = False) As String
        If port.isOpen() Then

            If addnewline Then
                Return port.WriteReadLine(input & vbCrLf)
            Else
                Return port.WriteReadLine(input & vbCr)
            End If

        Else
            Return ""
        End If

    End Function
End Class
