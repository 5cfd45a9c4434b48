' Maps a JSON object keyed by profile name onto Profiles, with each profile that is present
' becoming a ProfileData. Every property uses NullValueHandling.Ignore. When writing, a property
' that is Nothing is left out of the JSON. When reading, a null value leaves the property at
' Nothing.
Namespace QuickType

    ''' <summary>
    ''' The JsonProperty strings, not the VB property names, must match the JSON keys. A key with no
    ''' matching property here is skipped on read.
    ''' </summary>
    Public Class Profiles

        <Newtonsoft.Json.JsonProperty("beta", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Beta As ProfileData

        <Newtonsoft.Json.JsonProperty("cryptic", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Cryptic As ProfileData

        <Newtonsoft.Json.JsonProperty("dev", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Dev As ProfileData

        <Newtonsoft.Json.JsonProperty("live", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Live As ProfileData


        <Newtonsoft.Json.JsonProperty("paragon", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Paragon As ProfileData

        <Newtonsoft.Json.JsonProperty("pre", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Pre As ProfileData

    End Class

    Public Class ProfileData

        ''' <summary>
        ''' The flags are Boolean? so a missing key stays Nothing and can be told apart from an
        ''' explicit false. Callers need HasValue or If(x, default) before using them.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("autoupdate", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Autoupdate As Boolean?

        <Newtonsoft.Json.JsonProperty("installed", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Installed As Boolean?

        <Newtonsoft.Json.JsonProperty("launchargs", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Launchargs As String

        ''' <summary>
        ''' Read from a JSON string and written back as the Uri's string form.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("origurl", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Origurl As Uri

        <Newtonsoft.Json.JsonProperty("pkgrtime", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Pkgrtime As String


        <Newtonsoft.Json.JsonProperty("auth", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Auth As Boolean?

        <Newtonsoft.Json.JsonProperty("console", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Console As Boolean?

    End Class

End Namespace
