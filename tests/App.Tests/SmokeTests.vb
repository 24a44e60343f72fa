Public Class SmokeTests
    <Fact>
    Public Sub ConvTextMinute_FormatsHours()
        Assert.Equal("002:05", Conv_Text_Minute(125, False, 3))
    End Sub
End Class
