' Maps a JSON settings document onto typed classes with Newtonsoft.Json, with Homecoming as the
' root and FromJson as the single call that fills the whole tree. Every property carries
' NullValueHandling.Ignore, so a property that is Nothing is left out when writing, and a JSON
' null leaves the property at its default when reading. Nested objects such as auth.user and eula
' get their own classes, and profiles reuses the Profiles type from the jsonparser file.
Imports Newtonsoft.Json
Namespace QuickType
    Public Class Homecoming
        <Newtonsoft.Json.JsonProperty("auth", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Auth As Auth

        <Newtonsoft.Json.JsonProperty("autoexit", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Autoexit As Boolean?

        <Newtonsoft.Json.JsonProperty("autoinstall", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Autoinstall As Autoinstall

        <Newtonsoft.Json.JsonProperty("eula", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Eula As Eula

        <Newtonsoft.Json.JsonProperty("install", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Install As Install

        <Newtonsoft.Json.JsonProperty("localsrc", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Localsrc As List(Of String)

        <Newtonsoft.Json.JsonProperty("multibox", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Multibox As Boolean?

        <Newtonsoft.Json.JsonProperty("nohwaccel", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Nohwaccel As Boolean?

        <Newtonsoft.Json.JsonProperty("packages", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Packages As Packages

        <Newtonsoft.Json.JsonProperty("profiles", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Profiles As Profiles
        Public Shared Function FromJson(json As String) As Homecoming
            ' A JSON input of the literal null yields Nothing instead of an instance.
            Return JsonConvert.DeserializeObject(Of Homecoming)(json, Converter.Settings)
        End Function
    End Class


    Public Class Auth
        <Newtonsoft.Json.JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Id As String

        <Newtonsoft.Json.JsonProperty("key", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Key As String

        <Newtonsoft.Json.JsonProperty("secret", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Secret As String

        <Newtonsoft.Json.JsonProperty("user", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property User As User
    End Class

    Public Class User
        <Newtonsoft.Json.JsonProperty("name", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Name As String

        <Newtonsoft.Json.JsonProperty("picture", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Picture As Uri

        <Newtonsoft.Json.JsonProperty("profile", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Profile As Uri
    End Class

    ''' <summary>
    ''' This class declares no properties, so none of the contents of the "autoinstall" object are
    ''' kept, and only a non-Nothing instance shows that the key was present.
    ''' </summary>
    Public Class Autoinstall

    End Class

    Public Class Eula
        <Newtonsoft.Json.JsonProperty("accepted", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Accepted As String
    End Class

    Public Class Install
        <Newtonsoft.Json.JsonProperty("donehandoff", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Donehandoff As Boolean?
    End Class
End Namespace
