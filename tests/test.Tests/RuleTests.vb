''' <summary>
''' Tests helpers that need no connection. Time turns milliseconds, given as a number or a string,
''' into m:ss.hh and cuts rather than rounds: 83456 gives 1:23.45. FullTrackName maps short codes,
''' and Clean drops ^digit colour codes and unescapes the ^-letter codes.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub TimeShowsMinutesSecondsAndHundredths()
        Assert.Equal("1:23.45", receive.Time(83456))
        Assert.Equal("1:23.00", receive.Time(83005))
        Assert.Equal("0:05.07", receive.Time("5070"))
    End Sub

    <Fact>
    Public Sub FullTrackNameLooksUpTheShortCode()
        Assert.Equal("Blackwood", FullTrackName("BL1"))
        Assert.Equal("Aston Grand Prix Rev", FullTrackName("AS5R"))
        Assert.Null(FullTrackName("XX9"))
        Assert.Equal("", FullTrackName(Nothing))
    End Sub

    <Fact>
    Public Sub CleanDropsColourCodesAndUnescapes()
        Assert.Equal("Max Speed", Clean("^1Max^7 Speed"))
        Assert.Equal("a:b\c<d>e/f|g*h""", Clean("a^cb^dc^ld^re^sf^vg^ah^t"))
    End Sub
End Class
