' Form that shows serial traffic and lets the user type commands. It subscribes to the shared
' port's TerminalData event when built and unsubscribes when closing. Text raised from the receive
' thread is passed to the UI thread before being appended. Pressing Enter sends the command line
' with a CR through WriteReadLine and appends the reply directly.
Imports System.IO.Ports

Public Class serial_terminal
    Delegate Sub UpdateTerminal(ByVal Text As String)
    Dim port As SharedSerialClass
    Dim TextTermainal As String = ""
    ''' <summary>
    ''' Private, so outside code can only create the form with a port.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByRef port As SharedSerialClass)
        Me.New()
        Me.port = port
        AddHandler port.TerminalData, AddressOf SerialCallbackTerminal
    End Sub

    Private Sub serial_terminal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detaching keeps the port from calling into this form after it closes.
        RemoveHandler port.TerminalData, AddressOf SerialCallbackTerminal
    End Sub
    Private Sub UpdateTerminal_Callback(ByVal Text As String)
        TerminalBox.AppendText(Text)
    End Sub

    Private Sub SerialCallbackText(ByVal sneder As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        Dim Text As String = ""

        Text = port.ReadMutex
        Text = Text.Replace(vbCr, vbCrLf)
        TextTermainal += Text
    End Sub
    Private Sub SerialCallbackTerminal(ByVal sender As Object, ByRef Text As String)
        If (Not TerminalBox Is Nothing) Then
            ' TerminalData is raised on the port's receive thread, so the append goes through
            ' Invoke to the UI thread; an exception from Invoke, such as when the form's handle is
            ' gone, is only printed.
            If TerminalBox.InvokeRequired Then
                Dim MyUpdate As UpdateTerminal = New UpdateTerminal(AddressOf UpdateTerminal_Callback)
                Try
                    Me.Invoke(MyUpdate, New Object() {Text})
                Catch ex As Exception
                    Debug.Print("SerialCallbackTerminal: " & ex.Message)
                End Try
            Else
                UpdateTerminal_Callback(Text)
            End If
        Else
            MsgBox("TextBox2 not defined!")
        End If
    End Sub

    Private Sub TerminalCommand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TerminalCommand.KeyPress
        If e.KeyChar = vbCr Then
            Dim SweepUpDuration_ms As Integer
            Dim SweepStartTime As DateTime
            Dim SweepEndTime As TimeSpan
            Try
                If Not IsNothing(port) Then
                    If port.isOpen = True Then
                        SweepStartTime = Now
                        ' The reply arrives already stripped of CR and LF, so a line break is
                        ' added; if the port is missing or closed, Enter sends nothing.
                        TerminalBox.AppendText(port.WriteReadLine(TerminalCommand.Text & vbCr) & vbCrLf)
                        SweepEndTime = Now - SweepStartTime
                        SweepUpDuration_ms = CInt(SweepEndTime.TotalMilliseconds)
                        Debug.Print("SweepLaser ms: " & SweepUpDuration_ms.ToString)
                    End If
                End If
                ' Marking the key handled stops the Enter character from being processed further
                ' by the command box.
                e.Handled = True
            Catch ex As Exception
                e.Handled = True
                MsgBox("TerminalCommand_KeyPress:" & ex.Message)
            End Try
        End If
    End Sub

    Private Sub CopyOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyOutput.Click
        ' Under Mono, SelectAll selects nothing once the output ends in a line break.
        TerminalBox.Select(0, TerminalBox.TextLength)
        TerminalBox.Copy()
    End Sub

    Private Sub ClearTermButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearTermButton.Click
        TerminalBox.Clear()
    End Sub

    Private Sub TerminalCommand_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminalCommand.TextChanged

    End Sub
End Class
