Imports System.IO.Compression

''' <summary>
''' Each test owns a fresh temp folder through TestFolder, so bundles and games never collide
''' between tests.
''' </summary>
Public Class SupportBundleTests
    Private ReadOnly folder As New TestFolder()

    ''' <summary>
    ''' Writes a bundle for the given game path, then reads every zip entry fully into text keyed by
    ''' its entry name, before the archive is closed.
    ''' </summary>
    Private Function ReadBundle(gamePath As String) As Dictionary(Of String, String)
        Dim zip = Path.Combine(folder.Root, "bundle.zip")
        Using main As New CoHModderMainForm()
            main.gamePath = gamePath
            main.WriteSupportBundle(zip)
        End Using
        Using archive As New ZipArchive(File.OpenRead(zip))
            Return archive.Entries.ToDictionary(Function(entry) entry.FullName, Function(entry) New StreamReader(entry.Open()).ReadToEnd())
        End Using
    End Function

    <Fact>
    Public Sub ABundleHoldsPermissionsAndTheDataAndModsListings()
        Dim game = folder.MakeGame()
        Dim dataFile = folder.WriteFile(Path.Combine(game, "data", "texture_library", "icon.texture"))
        Dim modFile = folder.WriteFile(Path.Combine(GamePaths.ModsDirectory(game), "first.pigg"))
        Dim permissions As String
        ' The expected text comes from the same permissions call; if it throws, the bundle is
        ' expected to hold the exception message instead.
        Try
            permissions = New SupportBundle().GetFolderPermissions(game)
        Catch ex As Exception
            permissions = ex.Message
        End Try

        Dim bundle = ReadBundle(game)

        ' Order is checked too: entries must appear in exactly this sequence.
        Assert.Equal({"permissions.csv", "data.txt", "mods.txt"}, bundle.Keys)
        Assert.Equal(permissions, bundle("permissions.csv"))
        ' WriteFile stores each file's own path as its content, so each listing must name exactly
        ' that one file.
        Assert.Equal(dataFile, bundle("data.txt"))
        Assert.Equal(modFile, bundle("mods.txt"))
    End Sub

    <Fact>
    Public Sub ABundleOfAMissingGameFolderSaysWhatItCouldNotRead()
        Dim bundle = ReadBundle(Path.Combine(folder.Root, "missing"))

        Assert.StartsWith("Folder not found:", bundle("permissions.csv"))
        Assert.StartsWith("Unable to enumerate directory", bundle("data.txt"))
        Assert.StartsWith("Unable to enumerate directory", bundle("mods.txt"))
    End Sub
End Class
