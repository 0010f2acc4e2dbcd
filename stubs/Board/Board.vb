''' <summary>
''' Stand-in for the board, a device these machines lack. It opens the far end of a virtual serial
''' line and answers the commands that dotnet term sends. A command ends with CR (an LF after it is
''' ignored) and every reply ends with CR.
''' BD&lt;n&gt; selects the board when n is 0 or its address and deselects it otherwise; a deselected
''' board answers nothing. V? answers the version text. WE&lt;n&gt; &lt;value&gt; stores the value in
''' location n and RE&lt;n&gt; answers it; location 0 is the address. Other commands get no answer.
''' Usage: Board.exe &lt;port&gt; &lt;version text&gt;
''' </summary>
Module Board

    Sub Main(ByVal args As String())
        Dim line As New SerialPort(args(0))
        Dim version As String = args(1)
        Dim locations As New Dictionary(Of String, String) From {{"0", "0"}}
        Dim selected As Boolean = True
        Dim command As String = ""

        line.Open()
        Console.WriteLine("Board ready on " & args(0))
        Do
            Dim received As Integer = line.ReadByte()
            ' -1 means the virtual line has ended.
            If received < 0 Then Exit Do
            If received = 13 Then
                Dim reply As String = Nothing
                If command.StartsWith("BD") Then
                    Dim number As String = command.Substring(2)
                    selected = (number = "0") Or (number = locations("0"))
                ElseIf Not selected Then
                    ' A deselected board answers nothing.
                ElseIf command = "V?" Then
                    reply = version
                ElseIf command.StartsWith("WE") Then
                    Dim parts As String() = command.Substring(2).Split(New Char() {" "c}, 2)
                    If parts.Length = 2 Then locations(parts(0)) = parts(1)
                ElseIf command.StartsWith("RE") Then
                    If Not locations.TryGetValue(command.Substring(2), reply) Then reply = ""
                End If
                If reply IsNot Nothing Then line.Write(reply & vbCr)
                command = ""
            ElseIf received <> 10 Then
                command &= ChrW(received)
            End If
        Loop
    End Sub

End Module
