''' <summary>
''' Parses a launcher JSON with QuickType.Homecoming and writes it back. localsrc's null and
''' launcher's installed value are dropped from the output, and the literal null parses to Nothing.
''' </summary>
Public Class LauncherSettingsTests
    <Fact>
    Public Sub LauncherSettingsRoundTripWithoutNulls()
        Dim json = "{""autoexit"":false,""localsrc"":null,""packages"":{""launcher"":{""installed"":true,""root"":""bin""}},""profiles"":{""live"":{""pkgrtime"":""2024-01-02T03:04:05Z"",""console"":true}}}"

        Dim settings = QuickType.Homecoming.FromJson(json)

        Assert.False(settings.Autoexit)
        Assert.Null(settings.Localsrc)
        Assert.Equal("2024-01-02T03:04:05Z", settings.Profiles.Live.Pkgrtime)
        Assert.Equal("{""autoexit"":false,""packages"":{""launcher"":{""root"":""bin""}},""profiles"":{""live"":{""pkgrtime"":""2024-01-02T03:04:05Z"",""console"":true}}}", QuickType.ToJson(settings))
        Assert.Null(QuickType.Homecoming.FromJson("null"))
    End Sub
End Class
