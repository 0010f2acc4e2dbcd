Public Class SharedSerialClassTests

    <Fact>
    Public Sub QueriesOnTheOpenLine()
        Using New BoardLine(BoardLine.GoodVersion)
            Dim port As New SharedSerialClass With {.PortName = BoardLine.PortName}
            port.Open()
            Assert.Equal(BoardLine.GoodVersion, port.WriteReadLineCr("V?"))

            port.ProtocolTimeout(50)
            Assert.Equal("", port.WriteReadLineCr("XX"))

            ' A timeout of a minute or more still ends when no CR comes.
            port.ProtocolTimeout(60000)
            ' Running the query on a task lets the test limit the wait to 90 seconds rather than
            ' block.
            Dim query As Task(Of String) = Task.Run(Function() port.WriteReadLineCr("XX"))
            Assert.True(query.Wait(TimeSpan.FromSeconds(90)))
            Assert.Equal("", query.Result)

            port.WriteCr("RE0")
            Dim reply As String = ""
            BoardLine.WaitFor(Function()
                                  ' Pieces are joined because the reply can arrive over several
                                  ' reads.
                                  reply &= port.ReadMutex()
                                  Return reply.EndsWith(vbCr)
                              End Function)
            ' Unlike WriteReadLineCr, ReadMutex keeps the CR.
            Assert.Equal("0" & vbCr, reply)

            port.Close()
            ' A second Close on a closed port must not throw.
            port.Close()
            Assert.False(port.isOpen())
        End Using
    End Sub

    <Fact>
    Public Sub MakeWhiteSpaceVisableShowsControlCharactersByCode()
        ' CR and LF appear as their codes, 13 and 10.
        Assert.Equal("a<13><10>", SharedSerialClass.MakeWhiteSpaceVisable("a" & vbCrLf))
    End Sub

End Class
