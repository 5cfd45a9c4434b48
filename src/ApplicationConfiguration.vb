Imports Newtonsoft.Json
Imports System.IO

Public Module ApplicationConfiguration
    Private Const ConfigFileName As String = "config.json"

    ''' <summary>
    '''     JSON File Path.
    ''' </summary>
    Public ReadOnly Property FilePath As String
        Get
            ' Kept beside the executable, so saving needs write access to that folder.
            Return Path.Combine(My.Application.Info.DirectoryPath, ConfigFileName)
        End Get
    End Property


    ''' <summary>
    '''     Loads data from a JSON file and returns it as a dictionary.
    ''' </summary>
    ''' <returns>
    '''     A dictionary where the key is a string and the value is an object
    '''     loaded from the JSON file, or an empty dictionary if the file does not exist.
    ''' </returns>
    Public Function Load() As Dictionary(Of String, Object)
        If Not File.Exists(FilePath) Then
            Return New Dictionary(Of String, Object)()
        End If

        ' DeserializeObject returns Nothing for an empty file or a bare null, so both load as an
        ' empty dictionary; malformed JSON still throws. Nested values come back as Newtonsoft
        ' tokens.
        Return If(JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(File.ReadAllText(FilePath)),
                  New Dictionary(Of String, Object)())
    End Function

    ''' <summary>
    '''     Writes the given dictionary to a JSON file.
    ''' </summary>
    ''' <param name="values">A dictionary to be serialized and written to the JSON file.</param>
    Public Sub Save(values As Dictionary(Of String, Object))
        Dim json As String = JsonConvert.SerializeObject(values, Formatting.Indented)
        File.WriteAllText(FilePath, json)
    End Sub

    ''' <summary>
    '''     Sets a new value for the given key in the config file.
    ''' </summary>
    ''' <param name="key">The key to be updated in the config file.</param>
    ''' <param name="value">The new value to be set for the given key.</param>
    Public Sub SetValue(key As String, value As Object)
        ' Each call rereads and rewrites the whole file, so other stored keys are kept.
        Dim config As Dictionary(Of String, Object) = Load()
        config(key) = value
        Save(config)
    End Sub
End Module
