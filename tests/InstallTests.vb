Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class InstallTests
    Private ReadOnly folder As New TestFolder()
    ''' <summary>
    ''' This field must come after folder, because field initialisers run in declaration order and
    ''' MakeGame needs the folder.
    ''' </summary>
    Private ReadOnly game As String = folder.MakeGame()

    Private Function InstalledMods() As String()
        Dim mods = GamePaths.ModsDirectory(game)
        ' Gives an empty array until some install creates the mods folder.
        Return If(Directory.Exists(mods), Directory.GetFiles(mods).Select(AddressOf Path.GetFileName).ToArray(), {})
    End Function

    <Fact>
    Public Sub TheMainWindowStartsFromConfig()
        Dim plainWidth As Integer
        ' The width is measured before the configuration below is saved, to give the unscaled
        ' baseline.
        Using plain As New CoHModderMainForm()
            plain.Show()
            plainWidth = plain.ClientSize.Width
        End Using
        ' visualStyle 1 is Dark, which gives Gainsboro text. A uiScale of 1.5 is the top of the
        ' accepted range.
        ApplicationConfiguration.Save(New Dictionary(Of String, Object) From {{"gamepath", game}, {"uiScale", 1.5}, {"visualStyle", 1}})
        folder.WriteFile(Path.Combine(GamePaths.ModsDirectory(game), "old.pigg"))

        Using main As New CoHModderMainForm()
            main.Show()
            Assert.Equal(game, main.gamePath)
            Assert.Equal({"old.pigg"}, main.ModListBox.Items.Cast(Of String))
            ' Two pixels are allowed either way for rounding: a plain width of 300 must become 448
            ' to 452.
            Assert.InRange(main.ClientSize.Width, plainWidth * 1.5 - 2, plainWidth * 1.5 + 2)
            Assert.Equal(Color.Gainsboro, main.ModListBox.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub ASecondLaunchInstallsItsPiggArgument()
        ApplicationConfiguration.SetValue("gamepath", game)
        Dim pigg = folder.BuildPigg("first", "texture_library/gui/icon.texture")
        Dim app = Global.CoHModdingTool.My.MyProject.Application
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

        Using main As New CoHModderMainForm(), answerer As New DialogAnswerer()
            main.Show()
            ' The application's MainForm is set to this window by reflection, so the next-instance
            ' handler has a form to reach.
            GetType(WindowsFormsApplicationBase).GetProperty("MainForm", flags).SetValue(app, main)
            ' Simulates a second launch with the arguments "-x" and the pigg path. The assertions
            ' below show that only the pigg is installed.
            GetType(WindowsFormsApplicationBase).GetMethod("OnStartupNextInstance", flags).Invoke(app, {New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({"-x", pigg}), False)})
            Assert.Equal({"first.pigg"}, InstalledMods())
            Assert.Equal({"first.pigg"}, main.ModListBox.Items.Cast(Of String))
            ' A single confirmation message shows that no conflict dialog came up for a clean
            ' install.
            Assert.Equal({"first.pigg is installed."}, answerer.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSavesWhatItsControlsHold()
        Using settings As New Settings(), answerer As New DialogAnswerer()
            settings.Show()
            settings.TextBox1.Text = game
            settings.CheckBox2.Checked = True
            settings.ComboBox1.SelectedIndex = 2
            settings.Button1.PerformClick()

            Dim config = ApplicationConfiguration.Load()
            Assert.Equal(game, config("gamepath"))
            Assert.Equal(True, config("dontCheckforData"))
            ' The combo index 2 is stored as a number and read back as a Long.
            Assert.Equal(2L, config("visualStyle"))
            ' Applying the settings also pushes the path into the default main-form instance.
            Assert.Equal(game, Global.CoHModdingTool.My.MyProject.Forms.CoHModderMainForm.gamePath)
            Assert.Empty(answerer.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsRefusesAFolderUnderTheInstall()
        Using settings As New Settings(), answerer As New DialogAnswerer()
            settings.Show()
            ' This folder holds the executable itself, which is the case IsExecutableSubdirectory
            ' detects.
            settings.TextBox1.Text = Path.Combine(game, "bin", "win64", "live")
            settings.Button1.PerformClick()

            Assert.False(ApplicationConfiguration.Load().ContainsKey("gamepath"))
            ' Two messages appear, and gamepath is never saved.
            Assert.Equal(2, answerer.Messages.Count)
            Assert.StartsWith("Please use the *BASE* install directory", answerer.Messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub NothingIsInstalledWithoutAGameOrFromAFileThatIsNotAPigg()
        Dim pigg = folder.BuildPigg("first", "a.texture")
        Dim notPigg = folder.WriteFile(Path.Combine(folder.Root, "text.pigg"))

        Using main As New CoHModderMainForm(), answerer As New DialogAnswerer()
            main.Show()
            ' With gamePath still empty, the first install stops at the game-path check. Once the
            ' path is set, the second file fails as not a pigg.
            main.NewArgumentsReceived({pigg})
            main.gamePath = game
            main.NewArgumentsReceived({notPigg})

            Assert.Empty(InstalledMods())
            Assert.Contains("Tools -> Settings", answerer.Messages(0))
            Assert.Contains("not a pigg archive", answerer.Messages(1))
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ALooseDataFileIsDeletedOrTheInstallIsCancelled(deleteAndContinue As Boolean)
        ApplicationConfiguration.SetValue("gamepath", game)
        Dim pigg = folder.BuildPigg("first", "texture_library/gui/icon.texture", "menu.bin")
        Dim loose = folder.WriteFile(Path.Combine(game, "data", "texture_library", "gui", "icon.texture"))
        Dim listed As String() = Nothing

        Using main As New CoHModderMainForm(), answerer As New DialogAnswerer(
            Sub(form)
                Dim dialog = DirectCast(form, ConflictDialog)
                listed = dialog.ConflictListBox.Items.Cast(Of String).ToArray()
                ' btnDelete deletes the listed loose file and lets the install go on. btnCancel
                ' leaves both the loose file and the mods folder untouched.
                Call If(deleteAndContinue, dialog.btnDelete, dialog.btnCancel).PerformClick()
            End Sub)
            main.Show()
            main.NewArgumentsReceived({pigg})
        End Using

        ' Only the archive name that also exists as a loose file is listed, as a full path;
        ' menu.bin has no loose copy.
        Assert.Equal({loose}, listed)
        Assert.Equal(Not deleteAndContinue, File.Exists(loose))
        Assert.Equal(If(deleteAndContinue, {"first.pigg"}, {}), InstalledMods())
    End Sub

    <Fact>
    Public Sub LooseDataFilesAreLeftAloneWhenSettingsSaySo()
        ApplicationConfiguration.Save(New Dictionary(Of String, Object) From {{"gamepath", game}, {"dontCheckforData", True}})
        Dim pigg = folder.BuildPigg("first", "menu.bin")
        ' Because dontCheckforData is true, this loose copy is neither listed nor deleted.
        Dim loose = folder.WriteFile(Path.Combine(game, "data", "menu.bin"))

        Using main As New CoHModderMainForm(), answerer As New DialogAnswerer()
            main.Show()
            main.NewArgumentsReceived({pigg})
        End Using

        Assert.True(File.Exists(loose))
        Assert.Equal({"first.pigg"}, InstalledMods())
    End Sub

    <Fact>
    Public Sub AModSharingFilesWithAnInstalledModInstallsAnyway()
        ApplicationConfiguration.SetValue("gamepath", game)
        Dim first = folder.BuildPigg("first", "sound/ogg/click.ogg", "menu.bin")
        Dim second = folder.BuildPigg("second", "sound/ogg/click.ogg", "other.bin")
        Dim dialogText As String = Nothing
        Dim listed As String() = Nothing

        Using main As New CoHModderMainForm(), answerer As New DialogAnswerer(
            Sub(form)
                Dim dialog = DirectCast(form, ConflictDialog)
                dialogText = dialog.Text
                listed = dialog.ConflictListBox.Items.Cast(Of String).ToArray()
                dialog.btnDelete.PerformClick()
            End Sub)
            main.Show()
            ' first installs cleanly. second shares click.ogg with first.pigg and raises the Mod
            ' Conflict warning, which lists only that shared name; btnDelete confirms it there.
            main.NewArgumentsReceived({first, second})
        End Using

        Assert.Equal("Mod Conflict", dialogText)
        Assert.Equal({"sound/ogg/click.ogg"}, listed)
        Assert.Equal({"first.pigg", "second.pigg"}, InstalledMods().OrderBy(Function(name) name))
    End Sub
End Class
