''' <summary>
''' Starts the program in its own mono process and also shows a control window inside the test, with
''' only the virtual line and no board. Each test judges the window by the log file it writes into
''' the fresh current folder that BoardLine sets.
''' </summary>
Public Class ControlWindowTests

    <Fact>
    Public Sub StartOpensTheControlWindow()
        Using New BoardLine()
            Dim program As Process = Process.Start("mono", """" & GetType(DotnetTermControl).Assembly.Location & """")
            Try
                ' The window's log file appearing shows that starting the program opened the
                ' control window.
                BoardLine.WaitFor(Function() Directory.GetFiles(".", "*-ascii_log.txt").Length = 1)
            Finally
                ' The process is killed even when the wait times out.
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LoadListsThePortsAndCloseEndsTheLog()
        Using New BoardLine()
            Dim control As New DotnetTermControl
            control.Show()
            Assert.Equal(SerialPort.GetPortNames(), control.CommPortComboBox.Items.Cast(Of String)())
            ' The first port in the list is selected on load.
            Assert.Equal(0, control.CommPortComboBox.SelectedIndex)
            control.Close()
            Dim log As String = Directory.GetFiles(".", "*-ascii_log.txt").Single()
            ' The log name is the time stamp down to the second.
            Assert.Matches("^\./\d{4}-\d\d-\d\d-\d\d-\d\d-\d\d-ascii_log\.txt$", log)
            ' With no traffic, the log holds only its header and a blank line.
            Assert.Equal("Date" & vbTab & "Time" & vbTab & "ms" & Environment.NewLine & Environment.NewLine, File.ReadAllText(log))
        End Using
    End Sub

End Class
