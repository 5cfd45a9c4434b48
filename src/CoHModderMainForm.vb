Imports System.IO
Imports System.IO.Compression

''' <summary>
''' The main window: the installed mods, File → Install Mod… and the Tools menu.
''' </summary>
Public Class CoHModderMainForm

    ''' <summary>
    ''' Read from config.json on Load; Settings sets it when a new path is applied.
    ''' </summary>
    Public gamePath As String = ""

    ''' <summary>
    ''' Reads gamePath and the UI scale from the configuration, then scales, colours and fills the
    ''' list. The list comes last because RefreshModList finds the mods folder from gamePath.
    ''' </summary>
    Private Sub CoHModderMainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim config = ApplicationConfiguration.Load()
        Dim value As Object = Nothing
        Dim scale As Single

        ' A missing gamepath key leaves gamePath as "", which IsValidInstall refuses, so installs
        ' are blocked until Settings sets a path.
        If config.TryGetValue("gamepath", value) Then
            gamePath = Convert.ToString(value)
        End If

        ' A stored 1.25 parses and lies within 1.0–1.5, so it becomes the factor. A value of 2, or
        ' text that does not parse, leaves ScaleFactor as it already was.
        If config.TryGetValue("uiScale", value) AndAlso Single.TryParse(Convert.ToString(value), scale) AndAlso scale >= 1.0F AndAlso scale <= 1.5F Then
            GlobalScaling.ScaleFactor = scale
        End If

        ' ScaleForm scales by the ratio of ScaleFactor to the factor already applied to this form,
        ' so this call is correct even if the form was scaled before.
        GlobalScaling.ScaleForm(Me)
        ApplyDarkModeColors(Me)
        RefreshModList()
    End Sub

    ''' <summary>
    ''' Arguments are handled on Shown rather than Load, so any message box from an install appears
    ''' over a visible window. CommandLineArgs holds the arguments without the program's own path.
    ''' </summary>
    Private Sub CoHModderMainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        NewArgumentsReceived(My.Application.CommandLineArgs.ToArray())
    End Sub

    ''' <summary>
    ''' visualStyle 0 (System Default) leaves the system colours, 1 is Dark and 2 is Light.
    ''' </summary>
    Public Shared Sub ApplyDarkModeColors(form As Form)
        ' The configuration is read again on each call, so a style that Settings has just saved
        ' applies to the next form passed in.
        Dim value As Object = Nothing
        ApplicationConfiguration.Load().TryGetValue("visualStyle", value)

        ' Convert.ToString turns a stored number 1 and a stored string "1" alike into "1". A
        ' missing key matches neither case, so the form keeps its system colours.
        Select Case Convert.ToString(value)
            Case "1"
                SetColors(form, Color.FromArgb(45, 45, 48), Color.Gainsboro)
            Case "2"
                SetColors(form, Color.WhiteSmoke, Color.Black)
        End Select
    End Sub

    ''' <summary>
    ''' The method recurses into every nested control, so panels and their children all get the same
    ''' colour pair. Controls added after the call keep their own colours.
    ''' </summary>
    Private Shared Sub SetColors(control As Control, backColor As Color, foreColor As Color)
        control.BackColor = backColor
        control.ForeColor = foreColor
        For Each child As Control In control.Controls
            SetColors(child, backColor, foreColor)
        Next
    End Sub

    ''' <summary>
    ''' Refuses a blank name and any character that a Windows file name refuses, on every platform.
    ''' </summary>
    Public Shared Function FilenameIsOK(fileName As String) As Boolean
        ' Char.IsControl also catches tab and other control characters, so "a" & vbTab & "b" fails
        ' while "MyMod-2" passes. A name of only spaces fails the first test.
        Return Not String.IsNullOrWhiteSpace(fileName) AndAlso
               Not fileName.Any(Function(c) Char.IsControl(c) OrElse "\/:*?""<>|".Contains(c))
    End Function

    ''' <summary>
    ''' Installs each argument that names a .pigg file: the first launch's own arguments and those
    ''' that a later launch hands over.
    ''' </summary>
    Public Sub NewArgumentsReceived(args As String())
        For Each arg In args
            ' Other arguments, such as a "-x" switch or a path that does not exist, are skipped
            ' without a message. Each matching file runs the full install, with its own dialogs.
            If arg.EndsWith(".pigg", StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(arg) Then
                InstallMod(arg)
            End If
        Next
    End Sub

    Private Sub InstallModMenuItem_Click(sender As Object, e As EventArgs) Handles InstallModToolStripMenuItem.Click
        Using dialog As New OpenFileDialog With {.Filter = "Mod archives (*.pigg)|*.pigg"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                InstallMod(dialog.FileName)
            End If
        End Using
    End Sub

    Private Sub InstallMod(piggPath As String)
        If Not GamePaths.IsValidInstall(gamePath) Then
            MsgBox("Set a valid game path in Tools -> Settings before installing a mod.")
            Return
        End If

        Dim modFiles As List(Of String)
        Try
            ' Only InvalidDataException is caught. ReadFileNames also turns a file that ends too
            ' early into that exception, while other I/O errors propagate.
            modFiles = PiggArchive.ReadFileNames(piggPath)
        Catch ex As InvalidDataException
            MsgBox(Path.GetFileName(piggPath) & " is not a pigg archive. Nothing was installed.")
            Return
        End Try

        Dim value As Object = Nothing
        ' Unless dontCheckforData is stored as true, each archive name is mapped from "/"
        ' separators onto the game's data folder. For example, "texture_library/gui/icon.texture"
        ' becomes <game>/data/texture_library/gui/icon.texture.
        If Not (ApplicationConfiguration.Load().TryGetValue("dontCheckforData", value) AndAlso CBool(value)) Then
            ' Loose files under the game's data folder override the same files in a mod.
            Dim overridingFiles = modFiles.Select(Function(name) Path.Combine(gamePath, "data", name.Replace("/"c, Path.DirectorySeparatorChar))).Where(AddressOf File.Exists).ToList()
            If overridingFiles.Count > 0 Then
                Using dialog As New ConflictDialog(overridingFiles)
                    ' Any result other than OK cancels the whole install before anything is
                    ' copied. On OK, only the files the dialog reports as selected are deleted.
                    If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
                    dialog.SelectedFilesToDelete.ForEach(AddressOf File.Delete)
                End Using
            End If
        End If

        Dim modsDirectory As String = GamePaths.ModsDirectory(gamePath)
        Dim modName As String = Path.GetFileName(piggPath)
        Directory.CreateDirectory(modsDirectory)

        ' The new mod is compared with every other .pigg in the mods folder. A file with the same
        ' name is skipped, because the copy below replaces it.
        For Each installedMod In Directory.GetFiles(modsDirectory, "*.pigg")
            If Path.GetFileName(installedMod).Equals(modName, StringComparison.OrdinalIgnoreCase) Then Continue For

            ' Names are compared without regard to case. Each conflicting mod opens its own
            ' warning: cancelling any one of them stops the install, while OK moves on and lets
            ' the mods share files.
            Dim sharedFiles = PiggArchive.ReadFileNames(installedMod).Intersect(modFiles, StringComparer.OrdinalIgnoreCase).ToList()
            If sharedFiles.Count > 0 Then
                Using dialog As New ConflictDialog(sharedFiles, ConflictDialog.ConflictDialogMode.ModConflictWarning, modName, Path.GetFileName(installedMod))
                    If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
                End Using
            End If
        Next

        ' Overwrite is true, so reinstalling a mod with the same file name replaces the earlier
        ' copy.
        File.Copy(piggPath, Path.Combine(modsDirectory, modName), True)
        RefreshModList()
        MsgBox(modName & " is installed.")
    End Sub

    Private Sub RefreshModList()
        ModListBox.Items.Clear()
        ' When the mods folder does not exist yet, the list is simply left empty.
        If Directory.Exists(GamePaths.ModsDirectory(gamePath)) Then
            ModListBox.Items.AddRange(Directory.GetFiles(GamePaths.ModsDirectory(gamePath), "*.pigg").Select(AddressOf Path.GetFileName).ToArray())
        End If
    End Sub

    ''' <summary>
    ''' The list is refreshed however Settings closed, so it follows any new gamePath that Settings
    ''' applied.
    ''' </summary>
    Private Sub SettingsMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Using form As New Settings()
            form.ShowDialog(Me)
        End Using
        RefreshModList()
    End Sub

    Private Sub CreateModMenuItem_Click(sender As Object, e As EventArgs) Handles CreateModToolStripMenuItem.Click
        Using form As New createmod()
            form.ShowDialog(Me)
        End Using
    End Sub

    Private Sub SupportBundleMenuItem_Click(sender As Object, e As EventArgs) Handles SupportBundleToolStripMenuItem.Click
        Using dialog As New SaveFileDialog With {.Filter = "Zip archives (*.zip)|*.zip", .FileName = "SupportBundle.zip"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                WriteSupportBundle(dialog.FileName)
                MsgBox("The Support Bundle is saved at " & dialog.FileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Writes the game folder's permissions and the data and mods listings into one .zip. Where
    ''' the permissions can't be read, permissions.csv holds the reason.
    ''' </summary>
    Public Sub WriteSupportBundle(zipPath As String)
        ' All three parts are gathered before the zip is created. Only the permissions read is
        ' guarded, so a failure in either listing propagates before any zip file exists.
        Dim bundle As New SupportBundle()
        Dim permissions As String
        Try
            permissions = bundle.GetFolderPermissions(gamePath)
        Catch ex As Exception
            permissions = ex.Message
        End Try

        Dim parts As New Dictionary(Of String, String) From {
            {"permissions.csv", permissions},
            {"data.txt", bundle.GetDataDirectoryContents(gamePath)},
            {"mods.txt", bundle.GetModDirectoryContents(gamePath)}
        }
        ' File.Create overwrites an existing zip. Disposing the ZipArchive also closes the file
        ' stream it was given.
        Using archive As New ZipArchive(File.Create(zipPath), ZipArchiveMode.Create)
            For Each part In parts
                ' Each entry's writer is disposed before the next entry is created, because a
                ' ZipArchive in Create mode allows only one open entry at a time.
                Using writer As New StreamWriter(archive.CreateEntry(part.Key).Open())
                    writer.Write(part.Value)
                End Using
            Next
        End Using
    End Sub
End Class
