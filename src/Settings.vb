' Lets the user pick and validate the game install folder, set two options, choose a visual style
' and set a UI scale, then stores them through ApplicationConfiguration. Load copies stored values
' into the controls and applies the saved scale to this form. Once the form has been shown, the
' spinner rescales every open form live. Apply validates the path again before writing all five
' settings and pushing the path to the main form. Browsing only fills the text box, so nothing is
' stored until Apply.
Imports System.IO

Public Class Settings

    ''' <summary>
    ''' Stays False until Shown fires, so the spinner change made while Load restores the saved
    ''' scale does not rescale every open form.
    ''' </summary>
    Private isFormInitialized As Boolean

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim result = Helpers.SelectFolder(BetterFolderBrowser1, TextBox1.Text, "Select your City of Heroes install folder")

        If Not String.IsNullOrEmpty(result) Then
            ' Makes the path end in a separator, e.g. C:\Games becomes C:\Games\; a path already
            ' ending in \ or / is left as is.
            If Not (result.EndsWith(Path.DirectorySeparatorChar) OrElse result.EndsWith(Path.AltDirectorySeparatorChar)) Then
                result += Path.DirectorySeparatorChar
            End If

            TextBox1.Text = result

            MsgBox("Click Apply to save the new Game Path." & vbNewLine & vbNewLine & "The change will take effect immediately; you do not need to restart City Mod Installer.")

            ' Validation here only warns; the chosen path stays in the box either way and is not
            ' saved until Apply.
            If Not ValidateInstall() Then
                MsgBox("This doesn't appear to be a valid install location, I can't find ""CityOfHeroes.exe"" in the usual locations." & vbNewLine & "Please double check the supplied path. If using the Homecoming Launcher, click the Gear icon and confirm the 'Install Location'.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A path inside the game's executable subdirectory is rejected with its own message before the
    ''' general install check, so callers then show their own warning after that one.
    ''' </summary>
    Private Function ValidateInstall() As Boolean
        If GamePaths.IsExecutableSubdirectory(TextBox1.Text) Then
            MsgBox("Please use the *BASE* install directory for the game, no subdirectories." & vbNewLine & "By default this is ""C:\Games\Homecoming"" but may be different if you installed to a non standard location")
            Return False
        End If

        Return GamePaths.IsValidInstall(TextBox1.Text)
    End Function

    Private Sub Settings_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        isFormInitialized = True
    End Sub

    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CoHModderMainForm.ApplyDarkModeColors(Me)
        Dim config = ApplicationConfiguration.Load()
        Dim value As Object = Nothing

        ' The same value variable is reused for every key; a missing key leaves its control at its
        ' designer default.
        If config.TryGetValue("gamepath", value) Then
            TextBox1.Text = Convert.ToString(value)
        End If

        If config.TryGetValue("autoupdate", value) Then
            CheckBox1.Checked = CBool(value)
        End If

        If config.TryGetValue("dontCheckforData", value) Then
            CheckBox2.Checked = CBool(value)
        End If

        If config.TryGetValue("visualStyle", value) Then
            Dim index As Integer
            ' A stored style that does not parse as an integer selects the first entry.
            ComboBox1.SelectedIndex = If(Integer.TryParse(Convert.ToString(value), index), index, 0)
        Else
            ComboBox1.SelectedIndex = 0
        End If

        Dim scale As Single
        ' An unparseable value or one outside 1.0 to 1.5 falls back to 1.0, which keeps it within
        ' the spinner's 100% to 150%. For example, 1.25 shows as 125.
        If config.TryGetValue("uiScale", value) AndAlso Single.TryParse(Convert.ToString(value), scale) AndAlso scale >= 1.0F AndAlso scale <= 1.5F Then
            GlobalScaling.ScaleFactor = scale
        Else
            GlobalScaling.ScaleFactor = 1.0F
        End If

        NumericUpDown1.Value = CInt(GlobalScaling.ScaleFactor * 100.0F)

        ' Only this form is scaled here; at 1.0 it keeps its designed size.
        If GlobalScaling.ScaleFactor <> 1.0F Then
            GlobalScaling.ScaleForm(Me)
        End If
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The path is checked again at save time, so an invalid path in the box blocks saving
        ' every setting, not just the path.
        If Not ValidateInstall() Then
            MsgBox("Fatal Error somehow the gamePath value is invalid! Please submit a Support Bundle via Tools -> Support Bundle and let Talveto know via the Forums or Discord.")
            Return
        End If

        ApplicationConfiguration.SetValue("autoupdate", CheckBox1.Checked)
        ApplicationConfiguration.SetValue("gamepath", TextBox1.Text)
        ApplicationConfiguration.SetValue("dontCheckforData", CheckBox2.Checked)
        ApplicationConfiguration.SetValue("visualStyle", ComboBox1.SelectedIndex)
        ' The scale is already live from the spinner, so this only stores it.
        ApplicationConfiguration.SetValue("uiScale", GlobalScaling.ScaleFactor)
        ' Updating the main form's field is what lets the new path apply without a restart.
        CoHModderMainForm.gamePath = TextBox1.Text

        Close()
    End Sub

    Private Sub ScaleValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If Not isFormInitialized Then Return

        ' The spinner shows percent, so 130 becomes 1.3.
        Dim newValue As Single = Convert.ToSingle(NumericUpDown1.Value) / 100.0F

        If newValue <> GlobalScaling.ScaleFactor Then
            GlobalScaling.ScaleFactor = newValue

            ' Every open form, including this one and the main window, is rescaled to the new
            ' factor.
            For Each openForm As Form In Application.OpenForms
                GlobalScaling.ScaleForm(openForm)
            Next
        End If
    End Sub

End Class
