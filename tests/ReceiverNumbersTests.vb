''' <summary>
''' Checks that ValidateNumber drops spaces, dashes, slashes, backslashes and leading zeros, and
''' returns an empty string for letters, for all-zero input or for Nothing.
''' </summary>
Public Class ReceiverNumbersTests

    <Fact>
    Public Sub ValidateNumberDropsSeparatorsAndLeadingZerosAndRejectsTheRest()
        Assert.Equal("12345678", ReceiverNumbers.ValidateNumber("12 34-56\7/8"))
        Assert.Equal("1203", ReceiverNumbers.ValidateNumber("00 12-03"))
        Assert.Equal("", ReceiverNumbers.ValidateNumber("0 00-0"))
        Assert.Equal("", ReceiverNumbers.ValidateNumber("12ab"))
        Assert.Equal("", ReceiverNumbers.ValidateNumber(Nothing))
    End Sub

End Class
