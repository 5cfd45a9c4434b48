''' <summary>
''' Checks the shared rules without the main window: which folders count as a game install, how
''' GlobalScaling rescales from a form's applied factor, which mod names pass, and that the pigg
''' reader lists what pig wrote while refusing other files.
''' </summary>
Public Class RuleTests
    Private ReadOnly folder As New TestFolder()

    <Fact>
    Public Sub AnInstallIsValidOnlyWithTheGameInItsUsualPlaces()
        Dim game = folder.MakeGame()
        Dim win32 = Path.GetDirectoryName(folder.WriteFile(Path.Combine(folder.Root, "old", "bin", "win32", "live", "CityOfHeroes.exe")))
        Dim loose = Path.GetDirectoryName(folder.WriteFile(Path.Combine(folder.Root, "loose", "CityOfHeroes.exe")))

        Assert.True(GamePaths.IsValidInstall(game))
        ' A win32 layout counts as an install as well as win64. A folder that holds the executable
        ' directly does not.
        Assert.True(GamePaths.IsValidInstall(Path.Combine(folder.Root, "old")))
        Assert.False(GamePaths.IsValidInstall(loose))
        Assert.False(GamePaths.IsValidInstall(""))
        Assert.False(GamePaths.IsValidInstall(Path.Combine(folder.Root, "missing")))
        Assert.True(GamePaths.IsExecutableSubdirectory(win32))
        ' The base folder is not an executable subdirectory, since the executable sits three
        ' levels below it.
        Assert.False(GamePaths.IsExecutableSubdirectory(game))
    End Sub

    <Fact>
    Public Sub ScalingAFormAgainNeverCompounds()
        Using form As New Form With {.ClientSize = New Size(400, 200)}
            ' At factor 1.0 the ratio is 1, so nothing changes.
            GlobalScaling.ScaleForm(form)
            Assert.Equal(New Size(400, 200), form.ClientSize)

            GlobalScaling.ScaleFactor = 1.5F
            GlobalScaling.ScaleForm(form)
            ' The second call finds 1.5 already applied, giving a ratio of 1. So the form stays
            ' 600×300 instead of becoming 900×450.
            GlobalScaling.ScaleForm(form)
            Assert.Equal(New Size(600, 300), form.ClientSize)

            GlobalScaling.ScaleFactor = 1.0F
            ' Back at 1.0, the ratio is 1.0 / 1.5, which shrinks 600×300 back to 400×200.
            GlobalScaling.ScaleForm(form)
            Assert.Equal(New Size(400, 200), form.ClientSize)
        End Using
    End Sub

    <Theory>
    <InlineData("MyMod-2", True)>
    <InlineData("", False)>
    <InlineData("   ", False)>
    <InlineData("a:b", False)>
    <InlineData("a\b", False)>
    <InlineData("a?b", False)>
    <InlineData("a|b", False)>
    <InlineData("a" & vbTab & "b", False)>
    Public Sub FileNamesAreCheckedAsWindowsWould(name As String, expected As Boolean)
        Assert.Equal(expected, CoHModderMainForm.FilenameIsOK(name))
    End Sub

    <Fact>
    Public Sub ThePiggReaderListsTheNamesThatPigWroteAndRefusesOtherFiles()
        Dim pigg = folder.BuildPigg("first", "texture_library/gui/icon.texture", "sound/ogg/click.ogg")
        Dim truncated = Path.Combine(folder.Root, "truncated.pigg")
        ' The first 40 bytes hold the 16-byte header and part of the first 48-byte entry. Seeking
        ' to the second entry at byte 64 therefore runs out of data.
        File.WriteAllBytes(truncated, File.ReadAllBytes(pigg).Take(40).ToArray())

        Assert.Equal({"sound/ogg/click.ogg", "texture_library/gui/icon.texture"}, PiggArchive.ReadFileNames(pigg).OrderBy(Function(name) name))
        Assert.Throws(Of InvalidDataException)(Function() PiggArchive.ReadFileNames(truncated))
        ' A file that is not an archive is refused too, by a marker that does not match or by
        ' running out of bytes.
        Assert.Throws(Of InvalidDataException)(Function() PiggArchive.ReadFileNames(folder.WriteFile(Path.Combine(folder.Root, "text.pigg"))))
    End Sub
End Class
