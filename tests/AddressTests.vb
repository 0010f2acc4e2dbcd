Public Class AddressTests

    <Fact>
    Public Sub ReadBoardAddressShowsTheAddressOnlyFromAVerifiedBoard()
        Using New BoardLine(BoardLine.GoodVersion)
            Dim control As DotnetTermControl = BoardLine.OpenControl()
            Assert.Equal("Board reports its Address as ""0""", BoardLine.ClickForMessage(control.btnRE0))
            ' A second click on the open/close button closes the port.
            control.PortOpenCloseButton.PerformClick()
            Assert.Equal("Port must be Open First", BoardLine.ClickForMessage(control.btnRE0))
        End Using
        ' Any version text other than GoodVersion fails the presence check.
        Using New BoardLine("STP100 V2.2")
            Assert.Equal("Could not verify presence of Board", BoardLine.ClickForMessage(BoardLine.OpenControl().btnRE0))
        End Using
    End Sub

    <Fact>
    Public Sub WriteBoardAddressSetsAndVerifiesANumberFrom1To255()
        Using New BoardLine(BoardLine.GoodVersion)
            Dim control As DotnetTermControl = BoardLine.OpenControl()
            control.tbNewNumber.Text = "7"
            Assert.Equal("New Address set and verified.", BoardLine.ClickForMessage(control.btnWE0))
            Assert.Equal("Board reports its Address as ""7""", BoardLine.ClickForMessage(control.btnRE0))

            ' Text that is not a number gets a different message from a number outside the range.
            control.tbNewNumber.Text = "abc"
            Assert.Equal("Entry must be a number in the range 1-255", BoardLine.ClickForMessage(control.btnWE0))
            ' 0 and 256 lie just outside each end of 1-255.
            For Each outside As String In {"0", "256"}
                control.tbNewNumber.Text = outside
                Assert.Equal("Invalid number. Valid range 1-255", BoardLine.ClickForMessage(control.btnWE0))
            Next
        End Using
    End Sub

End Class
