Public Class TextTests
    <Fact>
    Public Sub StandardDateAndTimeArePadded()
        Dim d As New Date(2024, 3, 7, 5, 4, 9)
        Assert.Equal("2024/03/07", StandardDate(d))
        Assert.Equal("05:04:09", StandardTime(d))
        Assert.Equal("2024/03/07 05:04:09", StandardDateTime(d))
        Assert.Matches("^\d{8}$", GetNowYYYYMMDD())
        Assert.Matches("^\d{6}$", GetNowHHMMSS())
    End Sub
End Class
