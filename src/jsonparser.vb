''' <summary>
''' Describes per-channel profile settings read from JSON: a root holding one Profiles object, which
''' holds six channel classes with overlapping but different key sets. Unlike the QuickType classes,
''' no property here sets NullValueHandling. As a result, a missing key leaves a Boolean or Long at
''' False or 0, and a JSON null for one of those value types makes deserialization throw.
''' </summary>
Public Class jsonparser
    ''' <summary>
    ''' The only top-level property.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("profiles")>
    Public Property Profiles As Profiles
End Class

''' <summary>
''' Each channel has its own class because the keys differ between channels: only Cryptic, Dev and
''' Paragon carry "auth", only Live carries "console", and Live lacks "installed" while Dev and Live
''' lack "pkgrtime". A channel that is missing from the JSON leaves its property Nothing.
''' </summary>
Public Class Profiles
    <Newtonsoft.Json.JsonProperty("beta")>
    Public Property Beta As Beta

    <Newtonsoft.Json.JsonProperty("cryptic")>
    Public Property Cryptic As Cryptic

    <Newtonsoft.Json.JsonProperty("dev")>
    Public Property Dev As Dev

    <Newtonsoft.Json.JsonProperty("live")>
    Public Property Live As Live

    <Newtonsoft.Json.JsonProperty("paragon")>
    Public Property Paragon As Paragon

    <Newtonsoft.Json.JsonProperty("pre")>
    Public Property Pre As Pre
End Class

Public Class Beta
    <Newtonsoft.Json.JsonProperty("autoupdate")>
    Public Property Autoupdate As Boolean

    <Newtonsoft.Json.JsonProperty("installed")>
    Public Property Installed As Boolean

    <Newtonsoft.Json.JsonProperty("launchargs")>
    Public Property Launchargs As String

    ''' <summary>
    ''' This is kept as a String rather than a Uri, so any text is accepted without a parse failure.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("origurl")>
    Public Property Origurl As String

    ''' <summary>
    ''' Long holds 64-bit integers, so a value beyond the Int32 range, such as 3000000000, is read
    ''' without overflow.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("pkgrtime")>
    Public Property Pkgrtime As Long
End Class

Public Class Cryptic
    <Newtonsoft.Json.JsonProperty("auth")>
    Public Property Auth As Boolean

    <Newtonsoft.Json.JsonProperty("autoupdate")>
    Public Property Autoupdate As Boolean

    <Newtonsoft.Json.JsonProperty("installed")>
    Public Property Installed As Boolean

    <Newtonsoft.Json.JsonProperty("launchargs")>
    Public Property Launchargs As String

    <Newtonsoft.Json.JsonProperty("origurl")>
    Public Property Origurl As String

    <Newtonsoft.Json.JsonProperty("pkgrtime")>
    Public Property Pkgrtime As Long
End Class

Public Class Dev
    <Newtonsoft.Json.JsonProperty("auth")>
    Public Property Auth As Boolean

    <Newtonsoft.Json.JsonProperty("autoupdate")>
    Public Property Autoupdate As Boolean

    <Newtonsoft.Json.JsonProperty("installed")>
    Public Property Installed As Boolean

    <Newtonsoft.Json.JsonProperty("launchargs")>
    Public Property Launchargs As String

    <Newtonsoft.Json.JsonProperty("origurl")>
    Public Property Origurl As String
End Class

Public Class Live
    <Newtonsoft.Json.JsonProperty("autoupdate")>
    Public Property Autoupdate As Boolean

    ''' <summary>
    ''' This reads False both when "console" is false and when the key is absent, so callers cannot
    ''' tell those two cases apart.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("console")>
    Public Property Console As Boolean

    <Newtonsoft.Json.JsonProperty("launchargs")>
    Public Property Launchargs As String

    <Newtonsoft.Json.JsonProperty("origurl")>
    Public Property Origurl As String
End Class

Public Class Paragon
    <Newtonsoft.Json.JsonProperty("auth")>
    Public Property Auth As Boolean

    <Newtonsoft.Json.JsonProperty("autoupdate")>
    Public Property Autoupdate As Boolean

    <Newtonsoft.Json.JsonProperty("installed")>
    Public Property Installed As Boolean

    <Newtonsoft.Json.JsonProperty("launchargs")>
    Public Property Launchargs As String

    <Newtonsoft.Json.JsonProperty("origurl")>
    Public Property Origurl As String

    <Newtonsoft.Json.JsonProperty("pkgrtime")>
    Public Property Pkgrtime As Long
End Class

Public Class Pre
    <Newtonsoft.Json.JsonProperty("autoupdate")>
    Public Property Autoupdate As Boolean

    <Newtonsoft.Json.JsonProperty("installed")>
    Public Property Installed As Boolean

    <Newtonsoft.Json.JsonProperty("launchargs")>
    Public Property Launchargs As String

    <Newtonsoft.Json.JsonProperty("origurl")>
    Public Property Origurl As String

    <Newtonsoft.Json.JsonProperty("pkgrtime")>
    Public Property Pkgrtime As Long
End Class
