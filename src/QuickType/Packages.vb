' Maps a JSON object keyed by package name onto Packages. Every entry except launcher deserializes
' into the shared class CbBinCrypticWin32, which holds an installed flag, an origin Uri and a root
' string. Launcher has its own class without the installed flag. Any key absent from the JSON
' leaves its property Nothing. Because of NullValueHandling.Ignore, a Nothing property is left out
' when the object is written back, so a round trip keeps only the entries that were present.
Namespace QuickType

    ''' <summary>
    ''' Each property is bound to its key only by the JsonProperty string, so adding a package means
    ''' adding a property with a new key string. JSON keys that match no property are dropped on
    ''' read under the default missing-member handling, and they do not come back when the object is
    ''' written again.
    ''' </summary>
    Public Class Packages

        <Newtonsoft.Json.JsonProperty("cb_bin_cryptic_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbBinCrypticWin32 As CbBinCrypticWin32

        ''' <summary>
        ''' Despite win32 in its type name, this win64 entry reuses CbBinCrypticWin32, as do the
        ''' other entries here apart from launcher. A field added to or removed from that class
        ''' therefore changes every one of these entries at once.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("cb_bin_cryptic_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbBinCrypticWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("cb_bin_paragon_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbBinParagonWin32 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("cb_bin_paragon_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbBinParagonWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("cb_cryptic", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbCryptic As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("cb_data_cryptic", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbDataCryptic As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("cb_data_paragon", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbDataParagon As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("cb_paragon", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property CbParagon As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_beta", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBeta As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_beta_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinBetaWin32 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_beta_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinBetaWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_dev_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinDevWin32 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_dev_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinDevWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_live_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinLiveWin32 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_live_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinLiveWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_pre_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinPreWin32 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_bin_pre_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcBinPreWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_crashhandler_win32", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcCrashhandlerWin32 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_crashhandler_win64", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcCrashhandlerWin64 As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_data_beta", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcDataBeta As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_data_dev", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcDataDev As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_data_live", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcDataLive As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_data_pre", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcDataPre As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_dev", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcDev As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("hc_live", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcLive As CbBinCrypticWin32


        <Newtonsoft.Json.JsonProperty("hc_pre", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property HcPre As CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("i24_piggs", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property I24Piggs As CbBinCrypticWin32

        ''' <summary>
        ''' Launcher is the one entry with a class of its own. If its JSON also carries an installed
        ''' key, that value is dropped on read, because Launcher has no property to hold it.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("launcher", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Launcher As Launcher

    End Class

    ''' <summary>
    ''' Installed is Boolean? so a missing key reads as Nothing rather than False. All three fields
    ''' may be Nothing independently, so check each one before use.
    ''' </summary>
    Public Class CbBinCrypticWin32

        <Newtonsoft.Json.JsonProperty("installed", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Installed As Boolean?

        <Newtonsoft.Json.JsonProperty("origurl", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Origurl As Uri

        ''' <summary>
        ''' Root is kept as raw text, with no path checks or normalizing here.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("root", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Root As String

    End Class

    ''' <summary>
    ''' Launcher uses the same origurl and root keys as CbBinCrypticWin32 but has no installed key,
    ''' so that flag cannot survive a round trip for the launcher entry.
    ''' </summary>
    Public Class Launcher

        <Newtonsoft.Json.JsonProperty("origurl", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Origurl As Uri

        <Newtonsoft.Json.JsonProperty("root", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property Root As String

    End Class

End Namespace
