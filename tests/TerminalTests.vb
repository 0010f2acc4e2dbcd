''' <summary>
''' Tests the terminal window that opening the port shows. Opening takes the bit rate and handshake
''' from the control window, and a bit rate that is not a number leaves the port closed. The Enter
''' key sends the typed command, and the reply appears in the box. Copy, clear and reopening the
''' terminal each get a check, and text raised by the port reaches the box. The port is read from
''' the control's private _port field. Enter is simulated by calling the protected OnKeyPress.
''' </summary>
Public Class TerminalTests

    Private Shared Function PortOf(ByVal control As DotnetTermControl) As SharedSerialClass
        ' Reflection gives the test the port the control opened.
        Return GetType(DotnetTermControl).GetField("_port", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(control)
    End Function

    Private Shared Sub PressEnter(ByVal terminal As serial_terminal, ByVal command As String)
        terminal.TerminalCommand.Text = command
        Dim press As New KeyPressEventArgs(ChrW(13))
        ' OnKeyPress is protected, so it is invoked by reflection to raise KeyPress as a typed
        ' Enter would.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(terminal.TerminalCommand, New Object() {press})
        ' Handled shows the terminal consumed the Enter.
        Assert.True(press.Handled)
    End Sub

    <Fact>
    Public Sub OpenSetsUpThePortAndShowsATerminalBelowAndCloseClosesIt()
        Using New BoardLine()
            Dim control As DotnetTermControl = BoardLine.ShowControl()
            control.BitRateComboBox.Text = "19200"
            control.RadioButton3.Checked = True
            control.PortOpenCloseButton.PerformClick()
            Dim port As SharedSerialClass = PortOf(control)
            Assert.True(port.isOpen())
            Assert.Equal(BoardLine.PortName, port.PortName)
            Assert.Equal(19200, port.BaudRate)
            Assert.Equal(Handshake.XOnXOff, port.Handshake)
            Assert.Equal("Close", control.PortOpenCloseButton.Text)
            ' The terminal sits directly below the control window's bottom edge.
            Assert.Equal(New Drawing.Point(control.Left, control.Top + control.Height), BoardLine.OpenTerminal().Location)

            control.PortOpenCloseButton.PerformClick()
            Assert.False(port.isOpen())
            Assert.Equal("Open", control.PortOpenCloseButton.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ABitRateThatIsNotANumberIsReportedAndThePortStaysClosed()
        Using New BoardLine()
            Dim control As DotnetTermControl = BoardLine.ShowControl()
            control.BitRateComboBox.Text = "fast"
            ' The failure is shown as a message starting with the handler's name, and the port
            ' does not open.
            Assert.StartsWith("PortOpenCloseButton_Click: ", BoardLine.ClickForMessage(control.PortOpenCloseButton))
            Assert.False(PortOf(control).isOpen())
            Assert.Equal("Open", control.PortOpenCloseButton.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EnterSendsTheCommandAndShowsTheReplyAndClearCopyAndTerminalWork()
        Using New BoardLine(BoardLine.GoodVersion)
            Dim control As DotnetTermControl = BoardLine.OpenControl()
            Dim terminal As serial_terminal = BoardLine.OpenTerminal()
            PressEnter(terminal, "V?")
            Assert.Equal(BoardLine.GoodVersion & vbCrLf, terminal.TerminalBox.Text)

            terminal.CopyOutput.PerformClick()
            Assert.Equal(terminal.TerminalBox.Text, terminal.TerminalBox.SelectedText)
            ' Copy selects all the text and puts it on the clipboard.
            Assert.Equal(terminal.TerminalBox.Text, Clipboard.GetText())
            terminal.ClearTermButton.PerformClick()
            Assert.Equal("", terminal.TerminalBox.Text)

            ' The Terminal button disposes the old terminal and opens a new one; OpenTerminal's
            ' Single would throw if both stayed open.
            control.Terminal.PerformClick()
            Dim another As serial_terminal = BoardLine.OpenTerminal()
            Assert.NotSame(terminal, another)
            Assert.True(terminal.IsDisposed)
            PressEnter(another, "RE0")
            Assert.Equal("0" & vbCrLf, another.TerminalBox.Text)

            ' After the port closes, Enter must leave the box as it was.
            control.PortOpenCloseButton.PerformClick()
            PressEnter(another, "V?")
            Assert.Equal("0" & vbCrLf, another.TerminalBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TextRaisedByThePortShowsInTheTerminal()
        ' No port is opened; SendTextToTerminal alone must reach the terminal built with this
        ' port.
        Dim port As New SharedSerialClass
        Using terminal As New serial_terminal(port)
            terminal.Show()
            port.SendTextToTerminal("hello")
            Assert.Equal("hello", terminal.TerminalBox.Text)
        End Using
    End Sub

End Class
