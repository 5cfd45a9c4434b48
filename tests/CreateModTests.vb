Imports System.Reflection

Public Class CreateModTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test works in its own TestFolder.
    ''' </summary>
    Private ReadOnly folder As New TestFolder()

    ''' <summary>
    ''' Picks the folder in the window's folder browser, as a user would.
    ''' </summary>
    Private Shared Sub PickFolder(form As createmod, folderPath As String)
        ' Sets where the browser's dialog starts, so confirming that dialog unchanged picks
        ' folderPath.
        form.BetterFolderBrowser1.RootFolder = folderPath
        form.Button1.PerformClick()
    End Sub

    Private Shared Sub ClickOK(dialog As Form)
        ' Only one level is searched: each top-level control and its direct children. An OK button
        ' nested deeper is not found.
        Dim controls = dialog.Controls.Cast(Of Control).SelectMany(Function(control) control.Controls.Cast(Of Control).Concat({control}))
        ' First throws when no control's text is exactly "OK", and DirectCast fails if the
        ' matching control is not a Button.
        DirectCast(controls.First(Function(control) control.Text = "OK"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ABuiltModInstalls()
        Dim game = folder.MakeGame()
        ApplicationConfiguration.SetValue("gamepath", game)
        Dim data = Path.Combine(folder.Root, "mod", "data")
        folder.WriteFile(Path.Combine(data, "sound", "ogg", "click.ogg"))
        folder.WriteFile(Path.Combine(data, "texture_library", "gui", "icon.texture"))

        Using form As New createmod(), answerer As New DialogAnswerer(AddressOf ClickOK)
            form.Show()
            form.TextBox1.Text = "MyMod"
            PickFolder(form, data)
            form.Button2.PerformClick()
            ' The first message relays the pig tool's output. It shows that the archive is written
            ' beside the data folder, in its parent "mod" folder.
            Assert.Equal({"Output: Wrote 2 files to " & Path.Combine(folder.Root, "mod", "MyMod.pigg"), "Done! Check the folder containing your data folder for your .pigg file."}, answerer.Messages)
        End Using

        Dim pigg = Path.Combine(folder.Root, "mod", "MyMod.pigg")
        ' Names are stored relative to the data folder with "/" separators on every platform.
        Assert.Equal({"sound/ogg/click.ogg", "texture_library/gui/icon.texture"}, PiggArchive.ReadFileNames(pigg).OrderBy(Function(name) name))
        Using main As New CoHModderMainForm(), answerer As New DialogAnswerer()
            main.Show()
            main.NewArgumentsReceived({pigg})
        End Using
        ' The archive lands in the mods folder under its own file name.
        Assert.True(File.Exists(Path.Combine(GamePaths.ModsDirectory(game), "MyMod.pigg")))
    End Sub

    <Fact>
    Public Sub TheWindowRefusesTheGamesDataAFolderNotNamedDataAndAPathWithSpaces()
        Dim game = folder.MakeGame()
        ' The game path is put on the default main-form instance rather than into the
        ' configuration.
        Global.CoHModdingTool.My.MyProject.Forms.CoHModderMainForm.gamePath = game
        Dim gameData = Path.GetDirectoryName(folder.WriteFile(Path.Combine(game, "data", "menu.bin")))
        Dim notData = Path.GetDirectoryName(folder.WriteFile(Path.Combine(folder.Root, "mod", "data", "texture_library", "icon.texture")))
        Dim spaced = Path.GetDirectoryName(folder.WriteFile(Path.Combine(folder.Root, "my mod", "data", "menu.bin")))

        Using form As New createmod(), answerer As New DialogAnswerer(AddressOf ClickOK)
            form.Show()
            form.TextBox1.Text = "MyMod"
            PickFolder(form, gameData)
            ' Button2 stays disabled after each refused pick.
            Assert.False(form.Button2.Enabled)
            PickFolder(form, notData)
            Assert.False(form.Button2.Enabled)
            PickFolder(form, spaced)
            form.Button2.PerformClick()

            ' Messages arrive in order: one for each refused pick, then the refusal of the spaced
            ' path when Button2 is clicked.
            Assert.StartsWith("Do not select your game's data directory.", answerer.Messages(0))
            Assert.StartsWith("Select the data directory, not one of its subdirectories.", answerer.Messages(1))
            Assert.Equal("Please use a path with no spaces.", answerer.Messages(2))
        End Using
        Assert.False(File.Exists(Path.Combine(folder.Root, "my mod", "MyMod.pigg")))
    End Sub

    <Fact>
    Public Sub ABuildStopsAtOggFilesOutsideSoundOggAndFailsOnAnEmptyFolder()
        Dim data = Path.Combine(folder.Root, "mod", "data")
        folder.WriteFile(Path.Combine(data, "menu.bin"))
        Dim misplaced = folder.WriteFile(Path.Combine(data, "music", "theme.ogg"))

        Using form As New createmod(), answerer As New DialogAnswerer(AddressOf ClickOK)
            form.Show()
            form.TextBox1.Text = "MyMod"
            PickFolder(form, data)
            form.Button2.PerformClick()
            ' The first build stops at the misplaced .ogg, and its message ends with that file's
            ' path.
            Assert.EndsWith(Path.Combine("music", "theme.ogg"), answerer.Messages(0))

            File.Delete(misplaced)
            ' Deleting the only file leaves music empty. The second build then reaches the pig
            ' tool, whose empty-folder error is relayed with an "Error: " prefix.
            form.Button2.PerformClick()
            Assert.Equal("Error: Empty folder: " & Path.Combine(data, "music"), answerer.Messages(1))
            Assert.Equal("Make sure there are no empty directories in your data directory.", answerer.Messages(2))
        End Using
        Assert.False(File.Exists(Path.Combine(folder.Root, "mod", "MyMod.pigg")))
    End Sub

    <Fact>
    Public Sub OnlyOggFilesUnderSoundOggAreValid()
        Dim data = Path.Combine(folder.Root, "data")
        ' Only a.ogg, directly under sound/ogg, passes. b.ogg sits in sound/ogg2, and c.OGG is
        ' caught despite its upper case. d.wav is not reported.
        For Each file In {"sound/ogg/a.ogg", "sound/ogg2/b.ogg", "c.OGG", "sound/d.wav"}
            folder.WriteFile(Path.Combine(data, file))
        Next

        Using form As New createmod()
            ' The private method is called by reflection with the data folder and returns the bad
            ' paths relative to it.
            Dim invalid = GetType(createmod).GetMethod("FindInvalidSoundFiles", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {data})
            Assert.Equal({"c.OGG", Path.Combine("sound", "ogg2", "b.ogg")}, DirectCast(invalid, List(Of String)).OrderBy(Function(name) name))
        End Using
    End Sub

    <Theory>
    <InlineData(Keys.A, False)>
    <InlineData(Keys.OemMinus, False)>
    <InlineData(Keys.Space, True)>
    Public Sub AModNameTakesOnlyLettersDigitsAndMinus(key As Keys, suppressed As Boolean)
        Using form As New createmod()
            Dim e As New KeyEventArgs(key)
            ' The private key handler is called directly, with the TextBox as sender. Its verdict
            ' shows in SuppressKeyPress: A and minus pass, while Space is suppressed.
            GetType(createmod).GetMethod("ModNameKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form.TextBox1, e})
            Assert.Equal(suppressed, e.SuppressKeyPress)
        End Using
    End Sub
End Class
