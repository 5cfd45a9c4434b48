' Turns an object into JSON text using the shared Converter settings.
Namespace QuickType

    Public Module Serialize

        ''' <summary>
        ''' It has no Extension attribute, so call it as ToJson(value).
        ''' </summary>
        Public Function ToJson(ByVal self As Homecoming) As String

            Return Newtonsoft.Json.JsonConvert.SerializeObject(self, Converter.Settings)

        End Function

    End Module

    Friend Module Converter

        ''' <summary>
        ''' One instance is shared by every call, so changing it affects all output.
        ''' </summary>
        Public ReadOnly Settings As Newtonsoft.Json.JsonSerializerSettings = New Newtonsoft.Json.JsonSerializerSettings With {
            .MetadataPropertyHandling = Newtonsoft.Json.MetadataPropertyHandling.Ignore,
            .DateParseHandling = Newtonsoft.Json.DateParseHandling.None
        }

    End Module

End Namespace
