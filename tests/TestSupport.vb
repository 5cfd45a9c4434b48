Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers every modal window that the program opens, so that no test waits on one: message
''' boxes are closed and their text kept, other dialogs go to the test's own answer.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answered As New HashSet(Of Form)
    Private ReadOnly answer As Action(Of Form)
    Private ReadOnly poller As Threading.Timer

    Public Sub New(Optional answer As Action(Of Form) = Nothing)
        Me.answer = answer
        poller = New Threading.Timer(AddressOf Poll, Nothing, 100, 100)
    End Sub

    Private Sub Poll(state As Object)
        Dim forms As Form()
        Try
            forms = Application.OpenForms.Cast(Of Form).Where(Function(form) form.Modal AndAlso form.Visible).ToArray()
        Catch ex As InvalidOperationException
            Return
        End Try

        For Each form In forms
            SyncLock answered
                If Not answered.Add(form) Then Continue For
            End SyncLock
            Dim text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                SyncLock Messages
                    Messages.Add(CStr(text.GetValue(form)))
                End SyncLock
                form.BeginInvoke(New Action(AddressOf form.Close))
            Else
                form.BeginInvoke(answer, form)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        poller.Dispose()
    End Sub
End Class

''' <summary>
''' A game folder, mod folders and config.json of a test's own, in a new temp folder.
''' </summary>
Public Class TestFolder
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "cohmod-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Root)
        ApplicationConfiguration.Save(New Dictionary(Of String, Object))
        GlobalScaling.ScaleFactor = 1.0F
    End Sub

    Public Function MakeGame() As String
        Dim game = Path.Combine(Root, "game")
        WriteFile(Path.Combine(game, "bin", "win64", "live", "CityOfHeroes.exe"))
        Return game
    End Function

    Public Function WriteFile(filePath As String) As String
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        File.WriteAllText(filePath, filePath)
        Return filePath
    End Function

    ''' <summary>
    ''' Builds a .pigg of the given files with the pig tool that the program embeds.
    ''' </summary>
    Public Function BuildPigg(name As String, ParamArray files As String()) As String
        Dim data = Path.Combine(Root, name, "data")
        For Each file In files
            WriteFile(Path.Combine(data, file))
        Next
        Dim pigTool = Path.Combine(Root, "pig.exe")
        IO.File.WriteAllBytes(pigTool, Global.CoHModdingTool.My.Resources.pig)
        Dim archive = Path.Combine(Root, name, name & ".pigg")
        Using pig = Process.Start(New ProcessStartInfo(pigTool, String.Format("-c ""{0}"" ""{1}""", archive, data)) With {.UseShellExecute = False})
            pig.WaitForExit()
        End Using
        Return archive
    End Function
End Class
