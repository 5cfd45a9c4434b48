' Packs a user-chosen mod "data" folder into a .pigg archive by running a bundled pig.exe, which
' is written to the temp folder on load and deleted on close. Browsing checks the folder and sets
' hasValidDataDirectory. UpdateBuildButton combines that flag with the mod name to enable Build.
' Build rejects paths with spaces and misplaced OGG files, then runs "pig -c <pigg> <data>" and
' waits. Any line the tool writes to stderr sets buildFailed, and the result message is chosen
' from that flag once the tool exits.
Imports System.IO
Public Class createmod
    Inherits Form

    Private modDataLocation As String
    Private hasValidDataDirectory As Boolean
    Private buildFailed As Boolean
    ''' <summary>
    ''' Load writes to this one fixed temp location, the build runs from it, and close removes it.
    ''' </summary>
    Private ReadOnly Property PigToolPath As String
        Get
            Return Path.Combine(Path.GetTempPath, "pig.exe")
        End Get
    End Property

    Private Sub RichTextBox1_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        Process.Start(e.LinkText)
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim selectedFolder As String = Helpers.SelectFolder(BetterFolderBrowser1, modDataLocation, "Select the data directory for your mod")

        ' An empty result leaves the previous choice and button state untouched.
        If Not String.IsNullOrEmpty(selectedFolder) Then
            If IsInsideGameDirectory(selectedFolder) Then
                RejectDataDirectory("Do not select your game's data directory. Select a separate data directory specifically for your mod.")
                Return
            End If
            ' Matching ignores case, so "C:\mod\Data" is accepted, while
            ' "C:\mod\data\texture_library" fails because its last segment is not "data".
            If Not New DirectoryInfo(selectedFolder).Name.Equals("data", StringComparison.OrdinalIgnoreCase) Then
                RejectDataDirectory("Select the data directory, not one of its subdirectories. For example, select ""C:\mod\data"" rather than ""C:\mod\data\texture_library"".")
                Return
            End If

            modDataLocation = selectedFolder
            hasValidDataDirectory = True
            Label3.Text = "Path: " + selectedFolder
            Label3.Visible = True
            UpdateBuildButton()
        End If
    End Sub

    Private Function IsInsideGameDirectory(candidatePath As String) As Boolean
        If String.IsNullOrWhiteSpace(CoHModderMainForm.gamePath) Then
            Return False
        End If

        ' A separator is appended to both paths so the prefix test respects folder boundaries.
        ' With game path C:\Game, "C:\GameMods\" does not start with "C:\Game\" and passes, but
        ' "C:\Game\" itself matches and is rejected.
        Dim normalizedGamePath As String = Path.GetFullPath(CoHModderMainForm.gamePath).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar
        Dim normalizedCandidatePath As String = Path.GetFullPath(candidatePath).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar
        Return normalizedCandidatePath.StartsWith(normalizedGamePath, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub RejectDataDirectory(message As String)
        MsgBox(message)
        ' Clearing the state disables Build until a valid folder is chosen again.
        modDataLocation = Nothing
        hasValidDataDirectory = False
        Label3.Text = "Path: "
        Label3.Visible = False
        UpdateBuildButton()
    End Sub

    Private Sub ModNameChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        UpdateBuildButton()
    End Sub

    Private Sub UpdateBuildButton()
        Button2.Enabled = hasValidDataDirectory AndAlso CoHModderMainForm.FilenameIsOK(TextBox1.Text)
    End Sub

    Private Function FindInvalidSoundFiles(dataDirectory As String) As List(Of String)
        Dim invalidFiles As New List(Of String)
        ' Holds the relative prefix "sound\ogg\", which is compared against paths relative to the
        ' data folder.
        Dim oggRoot As String = Path.Combine("sound", "ogg") + Path.DirectorySeparatorChar

        For Each file As String In Directory.GetFiles(dataDirectory, "*", SearchOption.AllDirectories)
            If Not Path.GetExtension(file).Equals(".ogg", StringComparison.OrdinalIgnoreCase) Then Continue For

            ' GetFiles returns paths that begin with dataDirectory, so cutting its length leaves
            ' the relative part. With data C:\mod\data, "C:\mod\data\sound\ogg\a.ogg" gives
            ' "sound\ogg\a.ogg" and is kept, while "C:\mod\data\sfx\b.ogg" gives "sfx\b.ogg" and
            ' is reported.
            Dim relativePath As String = file.Substring(dataDirectory.Length).TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            If Not relativePath.StartsWith(oggRoot, StringComparison.OrdinalIgnoreCase) Then
                invalidFiles.Add(relativePath)
            End If
        Next

        Return invalidFiles
    End Function

    Private Sub CreateMod_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call GlobalScaling.ScaleForm(Me)
        Call CoHModderMainForm.ApplyDarkModeColors(Me)
        ' With append set to False, any file already at the temp path is replaced.
        My.Computer.FileSystem.WriteAllBytes(PigToolPath, My.Resources.pig, False)
    End Sub

    Private Sub BuildButton_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Build is enabled only after a folder passes validation, so modDataLocation is set by the
        ' time this check runs.
        If modDataLocation.Contains(" ") Then
            MsgBox("Please use a path with no spaces.")
            Return
        End If

        buildFailed = False
        ' The archive is placed beside the data folder: data C:\mod\data with name "mymod" gives
        ' C:\mod\mymod.pigg.
        Dim moddedPiggLocation As String = Path.Combine(Directory.GetParent(modDataLocation).FullName, TextBox1.Text + ".pigg")
        Dim modDataFolder As String = New DirectoryInfo(modDataLocation).FullName

        Dim invalidSoundFiles As List(Of String) = FindInvalidSoundFiles(modDataFolder)
        If invalidSoundFiles.Count > 0 Then
            ' At most ten paths are listed. With 13 misplaced files, ten are shown followed by
            ' "...and 3 more."
            Dim message As String = "OGG sound files must be under data\sound\ogg. Move these files before building:" + Environment.NewLine + String.Join(Environment.NewLine, invalidSoundFiles.Take(10))
            If invalidSoundFiles.Count > 10 Then
                message = message + Environment.NewLine + String.Format("...and {0} more.", invalidSoundFiles.Count - 10)
            End If
            MsgBox(message)
            Return
        End If

        ' The flag is reset before the run because the error handler only ever sets it to True.
        Using pigToolProcess As New Process()
            pigToolProcess.StartInfo.FileName = PigToolPath
            pigToolProcess.StartInfo.Arguments = String.Format("-c ""{0}"" ""{1}""", moddedPiggLocation, modDataFolder)
            pigToolProcess.StartInfo.UseShellExecute = False
            pigToolProcess.StartInfo.RedirectStandardOutput = True
            pigToolProcess.StartInfo.RedirectStandardError = True
            pigToolProcess.StartInfo.CreateNoWindow = False
            AddHandler pigToolProcess.OutputDataReceived, AddressOf ProcessOutputReceived
            AddHandler pigToolProcess.ErrorDataReceived, AddressOf ProcessErrorReceived
            pigToolProcess.Start()
            ' Asynchronous reading can begin only after Start. Each line then reaches the handlers
            ' below on a background thread.
            pigToolProcess.BeginOutputReadLine()
            pigToolProcess.BeginErrorReadLine()
            ' The parameterless wait also waits for the redirected streams to finish, so
            ' buildFailed is final when it is checked below.
            pigToolProcess.WaitForExit()
        End Using

        ' Only stderr output decides success; the tool's exit code is not consulted.
        If buildFailed Then
            MsgBox("Make sure there are no empty directories in your data directory.")
        Else
            MsgBox("Done! Check the folder containing your data folder for your .pigg file.")
        End If
    End Sub

    Private Sub ProcessOutputReceived(sender As Object, args As DataReceivedEventArgs)
        If Not String.IsNullOrEmpty(args.Data) Then
            ' Every non-empty stdout line opens its own message box.
            MsgBox("Output: " & args.Data)
        End If
    End Sub

    Private Sub ProcessErrorReceived(sender As Object, args As DataReceivedEventArgs)
        If Not String.IsNullOrEmpty(args.Data) Then
            ' A single non-empty stderr line marks the whole build as failed.
            buildFailed = True
            MsgBox("Error: " & args.Data)
        End If
    End Sub

    Private Sub CreateMod_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Removes the tool extracted on load.
        If File.Exists(PigToolPath) Then
            File.Delete(PigToolPath)
        End If
    End Sub

    Private Sub ModNameKeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        ' Allow only A-Z, 0-9, -, Backspace, Left, Right, Delete for the mod name
        Select Case e.KeyCode
            ' Only KeyCode is checked, so Shift combinations of these keys also pass. The name can
            ' change without key presses, and Build still rechecks the text through FilenameIsOK.
            Case Keys.D0 To Keys.D9, Keys.A To Keys.Z, Keys.NumPad0 To Keys.NumPad9, Keys.OemMinus, Keys.Left, Keys.Right, Keys.Back, Keys.Delete
                ' Do nothing
            Case Else
                ' Block everything else
                e.SuppressKeyPress = True
        End Select
    End Sub
End Class
