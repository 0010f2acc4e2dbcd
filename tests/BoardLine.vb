<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A virtual serial line for one test, with the board stand-in on its far end when a version text
''' is given, and a fresh current folder for the control window's log file.
''' </summary>
Public Class BoardLine
    Implements IDisposable

    Public Const PortName As String = "/dev/ttyUSB8"
    Public Const GoodVersion As String = "STP100 V2.3"
    Private Const FarEnd As String = "/tmp/board-test"
    Private ReadOnly line As Process
    Private ReadOnly board As Process

    Public Sub New(Optional ByVal version As String = Nothing)
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        line = Process.Start("socat", "pty,raw,echo=0,link=" & PortName & " pty,raw,echo=0,link=" & FarEnd)
        WaitFor(Function() File.Exists(PortName) And File.Exists(FarEnd))
        If version IsNot Nothing Then
            Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Board.exe") & """ " & FarEnd & " """ & version & """")
            start.UseShellExecute = False
            start.RedirectStandardOutput = True
            board = Process.Start(start)
            board.StandardOutput.ReadLine()
        End If
    End Sub

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(30)
        Do Until condition()
            If Now > deadline Then Throw New TimeoutException()
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Clicks the button and returns the text of the message box it shows, closing it.</summary>
    Public Shared Function ClickForMessage(ByVal button As Button) As String
        Dim message As String = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box.Modal Then
                        message = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                        timer.Stop()
                        box.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
        Return message
    End Function

    ''' <summary>Shows a control window with this line's port picked in its list.</summary>
    Public Shared Function ShowControl() As DotnetTermControl
        Dim control As New DotnetTermControl
        control.Show()
        control.CommPortComboBox.SelectedItem = PortName
        Return control
    End Function

    ''' <summary>Shows a control window and opens its port on this line, as a user would.</summary>
    Public Shared Function OpenControl() As DotnetTermControl
        Dim control As DotnetTermControl = ShowControl()
        control.PortOpenCloseButton.PerformClick()
        Return control
    End Function

    Public Shared Function OpenTerminal() As serial_terminal
        Return Application.OpenForms.OfType(Of serial_terminal)().Single()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Close()
        Next
        Process.Start("kill", line.Id.ToString()).WaitForExit()
        line.WaitForExit()
        If board IsNot Nothing Then board.WaitForExit()
        Dim folder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(folder, True)
    End Sub

End Class
