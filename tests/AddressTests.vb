Public Class AddressTests

    <Fact>
    Public Sub ReadBoardAddressShowsTheAddressOnlyFromAVerifiedBoard()
        Using line As New BoardLine(BoardLine.GoodVersion)
            Dim control As DotnetTermControl = line.OpenControl()
            Assert.Equal("Board reports its Address as ""0""", BoardLine.ClickForMessage(control.btnRE0))
            control.PortOpenCloseButton.PerformClick()
            Assert.Equal("Port must be Open First", BoardLine.ClickForMessage(control.btnRE0))
        End Using
        Using line As New BoardLine("STP100 V2.2")
            Assert.Equal("Could not verify presence of Board", BoardLine.ClickForMessage(line.OpenControl().btnRE0))
        End Using
    End Sub

    <Fact>
    Public Sub WriteBoardAddressSetsAndVerifiesANumberFrom1To255()
        Using line As New BoardLine(BoardLine.GoodVersion)
            Dim control As DotnetTermControl = line.OpenControl()
            control.tbNewNumber.Text = "7"
            Assert.Equal("New Address set and verified.", BoardLine.ClickForMessage(control.btnWE0))
            Assert.Equal("Board reports its Address as ""7""", BoardLine.ClickForMessage(control.btnRE0))

            control.tbNewNumber.Text = "abc"
            Assert.Equal("Entry must be a number in the range 1-255", BoardLine.ClickForMessage(control.btnWE0))
            For Each outside As String In {"0", "256"}
                control.tbNewNumber.Text = outside
                Assert.Equal("Invalid number. Valid range 1-255", BoardLine.ClickForMessage(control.btnWE0))
            Next
        End Using
    End Sub

End Class
